Imports Xunit

''' <summary>
''' The lookups companies point at (company type, group, state, suburb) and company statuses: each
''' adapter's loads and saves through the factory, the refusals it checks, and its reader.
''' </summary>
Public Class CompanyLookupsTests

    Private Shared Function PutType(ByVal db As FreshDatabase, ByVal desc As String) As Short
        ' Inserts an active type (Inactive 0) and narrows Put's key to Short, the type the
        ' CompanyType key has in the typed set, as FindByCompanyTypeID and the 3S check show.
        Return CShort(Put(db, "CompanyType", "CompanyTypeDesc", desc, "CompanyTypeInactive", 0))
    End Function

    Private Shared Function PutCompany(ByVal db As FreshDatabase, ByVal name As String, ByVal ParamArray keys() As Object) As Integer
        ' Puts the CompanyName pair in front of the caller's column/value pairs, so Put gets one
        ' flat list. For example, PutCompany(db, "Harbour Bakery", "CompanyTypeID", cafe) passes
        ' {"CompanyName", "Harbour Bakery", "CompanyTypeID", cafe}. The refusal tests use it to
        ' make a company that keeps a lookup row in use.
        Dim pairs As New List(Of Object)(New Object() {"CompanyName", name})
        pairs.AddRange(keys)
        Return Put(db, "Company", pairs.ToArray())
    End Function

    <Fact>
    Public Sub CompanyTypeLoads()
        Using db As New FreshDatabase()
            ' The three types are inserted in this order, so Wholesale holds the middle key. That
            ' makes it both the single-key target and the only row at page offset 1.
            PutType(db, "Retail")
            Dim wholesale As Short = PutType(db, "Wholesale")
            PutType(db, "Cafe")
            Dim adapter As ICompanyTypeDataAdapter = New SimpleDataAdapterFactory().GetCompanyTypeDataAdapter()

            Dim all As New CompanyTypeDataSet()
            adapter.Fill(all)
            ' The rows are sorted by key locally, so the order checked is insertion order, not
            ' alphabetical.
            Assert.Equal(New String() {"Retail", "Wholesale", "Cafe"}, all.CompanyType.Select("", "CompanyTypeID").Select(Function(r) CStr(r("CompanyTypeDesc"))).ToArray())
            ' Rows loaded by Fill must carry no pending change.
            Assert.Equal(DataRowState.Unchanged, all.CompanyType(0).RowState)

            Dim one As New CompanyTypeDataSet()
            adapter.Fill(one, wholesale)
            Assert.Equal("Wholesale", one.CompanyType.FindByCompanyTypeID(wholesale).CompanyTypeDesc)
            ' A missing key gives False here, rather than the NotFound exception that Fill with a
            ' key throws.
            Assert.False(adapter.FillByCompanyTypeID(New CompanyTypeDataSet(), 99))

            Dim page As New CompanyTypeDataSet()
            ' Offset 1 with count 1 gives the second row, Wholesale, and nothing else.
            adapter.FillPage(page, 1, 1)
            Assert.Equal("Wholesale", page.CompanyType(0).CompanyTypeDesc)
            Assert.Equal(1, page.CompanyType.Count)
            Assert.Equal(3, adapter.GetRecordCount())
            ' Plain(adapter) must return a set with a CompanyType table holding the same three
            ' rows that GetRecordCount reports.
            Assert.Equal(3, Plain(adapter).Tables("CompanyType").Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub CompanyTypeSaves()
        Using db As New FreshDatabase()
            Dim retail As Short = PutType(db, "Retail")
            PutType(db, "Cafe")
            Dim adapter As ICompanyTypeDataAdapter = New SimpleDataAdapterFactory().GetCompanyTypeDataAdapter()
            Dim types As New CompanyTypeDataSet()
            adapter.Fill(types)

            Dim added As CompanyTypeDataSet.CompanyTypeRow = types.CompanyType.AddCompanyTypeRow("Wholesale", True)
            types.CompanyType.FindByCompanyTypeID(retail).CompanyTypeDesc = "Retailer"
            ' Index 1 is Cafe, because Fill loaded the two types in key order and the added row
            ' went to the end. The delete therefore relies on that load order.
            types.CompanyType(1).Delete()
            adapter.Update(types)

            ' With two seeded keys the insert gets key 3. The literal is Short to match the key's
            ' type.
            Assert.Equal(3S, added.CompanyTypeID)
            Assert.Equal("Retailer|Wholesale", Texts(db, "SELECT [CompanyTypeDesc] FROM [CompanyType] ORDER BY [CompanyTypeID]"))
            ' The inactive flag, added as True, must be stored and read back as True.
            Assert.Equal(True, db.Execute("SELECT [CompanyTypeInactive] FROM [CompanyType] WHERE [CompanyTypeID] = 3"))
            ' After a successful Update nothing is left pending, so a second Update would have no
            ' changes to send.
            Assert.False(types.HasChanges())
        End Using
    End Sub

    <Fact>
    Public Sub CompanyTypeRefusals()
        Using db As New FreshDatabase()
            Dim retail As Short = PutType(db, "Retail")
            Dim cafe As Short = PutType(db, "Cafe")
            ' Harbour Bakery points at Cafe, which makes Cafe's later delete a refusal, while
            ' Retail stays unreferenced.
            PutCompany(db, "Harbour Bakery", "CompanyTypeID", cafe)
            Dim adapter As ICompanyTypeDataAdapter = New SimpleDataAdapterFactory().GetCompanyTypeDataAdapter()
            ' The key is given as 99S because CompanyType keys are Short.
            Assert.Throws(Of CompanyTypeDataAdapter.CompanyTypeNotFoundException)(Function() adapter.Fill(New CompanyTypeDataSet(), 99S))

            Dim types As New CompanyTypeDataSet()
            adapter.Fill(types)
            ' An outside rename of Retail between the load and the save makes the loaded row
            ' stale.
            db.Execute("UPDATE [CompanyType] SET [CompanyTypeDesc] = 'Shop' WHERE [CompanyTypeID] = @p0", retail)
            types.CompanyType.FindByCompanyTypeID(retail).CompanyTypeDesc = "Retailer"
            Assert.Throws(Of CompanyTypeDataAdapter.CompanyTypeDataChangedException)(Function() adapter.Update(types))
            ' The outside value "Shop" survives, so the refused Update did not overwrite it.
            Assert.Equal("Shop", db.Execute("SELECT [CompanyTypeDesc] FROM [CompanyType] WHERE [CompanyTypeID] = @p0", retail))

            types = New CompanyTypeDataSet()
            ' The set is reloaded after the outside rename, so the row is current and only the
            ' lock is left to refuse the save.
            adapter.Fill(types)
            types.CompanyType.FindByCompanyTypeID(retail).CompanyTypeDesc = "Retailer"
            WhileLocked(db, Sub() Assert.Throws(Of CompanyTypeDataAdapter.CompanyTypeDataLockedException)(Function() adapter.Update(types)))

            types = New CompanyTypeDataSet()
            adapter.Fill(types)
            ' Cafe is still used by Harbour Bakery, so the delete is refused with the
            ' company-specific exception and both types remain.
            types.CompanyType.FindByCompanyTypeID(cafe).Delete()
            Assert.Throws(Of CompanyTypeDataAdapter.CompanyInvalidDeleteException)(Function() adapter.Update(types))
            Assert.Equal(2L, db.Execute("SELECT COUNT(*) FROM [CompanyType]"))
        End Using
    End Sub

    <Fact>
    Public Sub CompanyTypeReader()
        Using db As New FreshDatabase()
            PutType(db, "Retail")
            Dim cafe As Short = PutType(db, "Cafe")
            Using reader As New CompanyTypeDataReader()
                ' The reader returns descriptions in key order, and just the one row when opened
                ' by key.
                Assert.Equal(New String() {"Retail", "Cafe"}, Column(reader.Open(), "CompanyTypeDesc"))
            End Using
            Using reader As New CompanyTypeDataReader()
                Assert.Equal(New String() {"Cafe"}, Column(reader.OpenByCompanyTypeID(cafe), "CompanyTypeDesc"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub GroupLoads()
        Using db As New FreshDatabase()
            ' GroupActive is seeded as 0 or 1 and must come back as a Boolean. South is the only
            ' inactive group.
            Put(db, "Group", "GroupName", "North", "GroupActive", 1)
            Dim south As Integer = Put(db, "Group", "GroupName", "South", "GroupActive", 0)
            Put(db, "Group", "GroupName", "West", "GroupActive", 1)
            Dim adapter As IGroupDataAdapter = New SimpleDataAdapterFactory().GetGroupDataAdapter()

            Dim all As New GroupDataSet()
            adapter.Fill(all)
            Assert.Equal(New String() {"North", "South", "West"}, all.Group.Select("", "GroupID").Select(Function(r) CStr(r("GroupName"))).ToArray())

            Dim one As New GroupDataSet()
            adapter.Fill(one, south)
            ' South was seeded with 0, so False shows that the flag is converted, not just that
            ' the row loaded.
            Assert.False(one.Group.FindByGroupID(south).GroupActive)
            Assert.False(adapter.FillByGroupID(New GroupDataSet(), 99))

            Dim page As New GroupDataSet()
            ' Offset 1 with count 2 takes the last two of the three groups: South and West.
            adapter.FillPage(page, 1, 2)
            Assert.Equal(New String() {"South", "West"}, page.Group.Select("", "GroupID").Select(Function(r) CStr(r("GroupName"))).ToArray())
            Assert.Equal(3, adapter.GetRecordCount())
            Assert.Equal(3, Plain(adapter).Tables("Group").Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub GroupSaves()
        Using db As New FreshDatabase()
            Dim north As Integer = Put(db, "Group", "GroupName", "North", "GroupActive", 1)
            Dim south As Integer = Put(db, "Group", "GroupName", "South", "GroupActive", 1)
            Dim adapter As IGroupDataAdapter = New SimpleDataAdapterFactory().GetGroupDataAdapter()
            Dim groups As New GroupDataSet()
            adapter.Fill(groups)

            ' West is added as active, North is switched off and South is deleted, giving one
            ' insert, one update and one delete.
            Dim added As GroupDataSet.GroupRow = groups.Group.AddGroupRow("West", True)
            groups.Group.FindByGroupID(north).GroupActive = False
            groups.Group.FindByGroupID(south).Delete()
            adapter.Update(groups)

            ' The new key is 3, after two seeded groups, and South's deleted key 2 is not reused.
            Assert.Equal(3, added.GroupID)
            ' [Group] needs its brackets because GROUP is an SQL keyword. The flags read back as 1
            ' and 0.
            Assert.Equal("North 0|West 1", Texts(db, "SELECT [GroupName] || ' ' || [GroupActive] FROM [Group] ORDER BY [GroupID]"))
        End Using
    End Sub

    <Fact>
    Public Sub GroupRefusals()
        Using db As New FreshDatabase()
            Dim north As Integer = Put(db, "Group", "GroupName", "North", "GroupActive", 1)
            Dim south As Integer = Put(db, "Group", "GroupName", "South", "GroupActive", 1)
            ' The company's GroupID keeps South in use, so its delete must be refused.
            PutCompany(db, "Harbour Bakery", "GroupID", south)
            Dim adapter As IGroupDataAdapter = New SimpleDataAdapterFactory().GetGroupDataAdapter()
            Assert.Throws(Of GroupDataAdapter.GroupNotFoundException)(Function() adapter.Fill(New GroupDataSet(), 99))

            Dim groups As New GroupDataSet()
            adapter.Fill(groups)
            ' The outside write changes GroupActive while the edit changes GroupName, so a check
            ' limited to the edited columns would miss it.
            db.Execute("UPDATE [Group] SET [GroupActive] = 0 WHERE [GroupID] = @p0", north)
            groups.Group.FindByGroupID(north).GroupName = "Northern"
            Assert.Throws(Of GroupDataAdapter.GroupDataChangedException)(Function() adapter.Update(groups))

            groups = New GroupDataSet()
            adapter.Fill(groups)
            ' The set is freshly loaded and given the same rename, so only the lock can refuse
            ' this save.
            groups.Group.FindByGroupID(north).GroupName = "Northern"
            WhileLocked(db, Sub() Assert.Throws(Of GroupDataAdapter.GroupDataLockedException)(Function() adapter.Update(groups)))

            groups = New GroupDataSet()
            adapter.Fill(groups)
            groups.Group.FindByGroupID(south).Delete()
            Assert.Throws(Of GroupDataAdapter.CompanyInvalidDeleteException)(Function() adapter.Update(groups))
            ' Neither the refused rename to Northern nor the refused delete of South reached the
            ' table.
            Assert.Equal("North|South", Texts(db, "SELECT [GroupName] FROM [Group] ORDER BY [GroupID]"))
        End Using
    End Sub

    <Fact>
    Public Sub GroupReader()
        Using db As New FreshDatabase()
            Put(db, "Group", "GroupName", "North", "GroupActive", 1)
            Dim south As Integer = Put(db, "Group", "GroupName", "South", "GroupActive", 1)
            Using reader As New GroupDataReader()
                Assert.Equal(New String() {"North", "South"}, Column(reader.Open(), "GroupName"))
            End Using
            Using reader As New GroupDataReader()
                Assert.Equal(New String() {"South"}, Column(reader.OpenByGroupID(south), "GroupName"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub StateLoads()
        Using db As New FreshDatabase()
            ' The three states go in insertion order, so key order differs from alphabetical, and
            ' New South Wales holds the middle key.
            Put(db, "State", "StateName", "Victoria")
            Dim nsw As Integer = Put(db, "State", "StateName", "New South Wales")
            Put(db, "State", "StateName", "Queensland")
            Dim adapter As IStateDataAdapter = New SimpleDataAdapterFactory().GetStateDataAdapter()

            Dim all As New StateDataSet()
            adapter.Fill(all)
            Assert.Equal(New String() {"Victoria", "New South Wales", "Queensland"}, all.State.Select("", "StateID").Select(Function(r) CStr(r("StateName"))).ToArray())

            Dim one As New StateDataSet()
            adapter.Fill(one, nsw)
            Assert.Equal("New South Wales", one.State.FindByStateID(nsw).StateName)
            Assert.False(adapter.FillByStateID(New StateDataSet(), 99))

            Dim page As New StateDataSet()
            ' Offset 2 over three rows leaves Queensland alone, even though 5 rows are asked for.
            adapter.FillPage(page, 2, 5)
            Assert.Equal("Queensland", page.State(0).StateName)
            Assert.Equal(1, page.State.Count)
            Assert.Equal(3, adapter.GetRecordCount())
            Assert.Equal(3, Plain(adapter).Tables("State").Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub StateSaves()
        Using db As New FreshDatabase()
            Dim vic As Integer = Put(db, "State", "StateName", "Victoria")
            Dim tas As Integer = Put(db, "State", "StateName", "Tasmania")
            Dim adapter As IStateDataAdapter = New SimpleDataAdapterFactory().GetStateDataAdapter()
            Dim states As New StateDataSet()
            adapter.Fill(states)

            ' AddStateRow takes only the name. The key comes from the database and is written
            ' back, expected as 3.
            Dim added As StateDataSet.StateRow = states.State.AddStateRow("Queensland")
            states.State.FindByStateID(vic).StateName = "VIC"
            states.State.FindByStateID(tas).Delete()
            adapter.Update(states)

            Assert.Equal(3, added.StateID)
            ' The VIC rename was saved, Tasmania is gone, and Queensland comes last by key.
            Assert.Equal("VIC|Queensland", Texts(db, "SELECT [StateName] FROM [State] ORDER BY [StateID]"))
        End Using
    End Sub

    <Fact>
    Public Sub StateRefusals()
        Using db As New FreshDatabase()
            Dim vic As Integer = Put(db, "State", "StateName", "Victoria")
            Dim tas As Integer = Put(db, "State", "StateName", "Tasmania")
            ' Harbour Bakery refers to Tasmania, so Tasmania can't be deleted. Victoria is the row
            ' that gets edited.
            PutCompany(db, "Harbour Bakery", "StateID", tas)
            Dim adapter As IStateDataAdapter = New SimpleDataAdapterFactory().GetStateDataAdapter()
            Assert.Throws(Of StateDataAdapter.StateNotFoundException)(Function() adapter.Fill(New StateDataSet(), 99))

            Dim states As New StateDataSet()
            adapter.Fill(states)
            ' The outside rename to "Vic." makes the loaded Victoria row stale.
            db.Execute("UPDATE [State] SET [StateName] = 'Vic.' WHERE [StateID] = @p0", vic)
            states.State.FindByStateID(vic).StateName = "VIC"
            Assert.Throws(Of StateDataAdapter.StateDataChangedException)(Function() adapter.Update(states))

            states = New StateDataSet()
            adapter.Fill(states)
            states.State.FindByStateID(vic).StateName = "VIC"
            WhileLocked(db, Sub() Assert.Throws(Of StateDataAdapter.StateDataLockedException)(Function() adapter.Update(states)))

            states = New StateDataSet()
            adapter.Fill(states)
            states.State.FindByStateID(tas).Delete()
            Assert.Throws(Of StateDataAdapter.CompanyInvalidDeleteException)(Function() adapter.Update(states))
            ' The outside name "Vic." is still there, not "VIC", and Tasmania survived the refused
            ' delete.
            Assert.Equal("Vic.|Tasmania", Texts(db, "SELECT [StateName] FROM [State] ORDER BY [StateID]"))
        End Using
    End Sub

    <Fact>
    Public Sub StateReader()
        Using db As New FreshDatabase()
            Put(db, "State", "StateName", "Victoria")
            Dim tas As Integer = Put(db, "State", "StateName", "Tasmania")
            Using reader As New StateDataReader()
                Assert.Equal(New String() {"Victoria", "Tasmania"}, Column(reader.Open(), "StateName"))
            End Using
            Using reader As New StateDataReader()
                Assert.Equal(New String() {"Tasmania"}, Column(reader.OpenByStateID(tas), "StateName"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub SuburbLoads()
        Using db As New FreshDatabase()
            Put(db, "Suburb", "SuburbName", "Footscray", "SuburbPostcode", "3011", "SuburbState", "VIC")
            Dim glebe As Integer = Put(db, "Suburb", "SuburbName", "Glebe", "SuburbPostcode", "2037", "SuburbState", "NSW")
            ' Hobart is seeded with no SuburbState, so loads must accept a missing state.
            Put(db, "Suburb", "SuburbName", "Hobart", "SuburbPostcode", "7000")
            Dim adapter As ISuburbDataAdapter = New SimpleDataAdapterFactory().GetSuburbDataAdapter()

            Dim all As New SuburbDataSet()
            adapter.Fill(all)
            Assert.Equal(New String() {"Footscray", "Glebe", "Hobart"}, all.Suburb.Select("", "SuburbID").Select(Function(r) CStr(r("SuburbName"))).ToArray())

            Dim one As New SuburbDataSet()
            adapter.Fill(one, glebe)
            ' Postcodes are text, so "2037" is compared as a string.
            Assert.Equal("2037", one.Suburb.FindBySuburbID(glebe).SuburbPostcode)
            Assert.False(adapter.FillBySuburbID(New SuburbDataSet(), 99))

            Dim page As New SuburbDataSet()
            ' Offset 0 with count 2 takes two of the three suburbs.
            adapter.FillPage(page, 0, 2)
            Assert.Equal(2, page.Suburb.Count)
            Assert.Equal(3, adapter.GetRecordCount())
            Assert.Equal(3, Plain(adapter).Tables("Suburb").Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub SuburbSaves()
        Using db As New FreshDatabase()
            Dim footscray As Integer = Put(db, "Suburb", "SuburbName", "Footscray", "SuburbPostcode", "3011", "SuburbState", "VIC")
            Dim glebe As Integer = Put(db, "Suburb", "SuburbName", "Glebe", "SuburbPostcode", "2037", "SuburbState", "NSW")
            Dim adapter As ISuburbDataAdapter = New SimpleDataAdapterFactory().GetSuburbDataAdapter()
            Dim suburbs As New SuburbDataSet()
            adapter.Fill(suburbs)

            ' The row is filled while detached and then added. Update must give it key 3.
            Dim added As SuburbDataSet.SuburbRow = suburbs.Suburb.NewSuburbRow()
            added.SuburbName = "Hobart"
            added.SuburbPostcode = "7000"
            added.SuburbState = "TAS"
            suburbs.Suburb.AddSuburbRow(added)
            ' Footscray's postcode change and Glebe's delete go out in the same Update.
            suburbs.Suburb.FindBySuburbID(footscray).SuburbPostcode = "3012"
            suburbs.Suburb.FindBySuburbID(glebe).Delete()
            adapter.Update(suburbs)

            Assert.Equal(3, added.SuburbID)
            Assert.Equal("Footscray 3012|Hobart 7000", Texts(db, "SELECT [SuburbName] || ' ' || [SuburbPostcode] FROM [Suburb] ORDER BY [SuburbID]"))
        End Using
    End Sub

    <Fact>
    Public Sub SuburbRefusals()
        Using db As New FreshDatabase()
            Dim footscray As Integer = Put(db, "Suburb", "SuburbName", "Footscray", "SuburbPostcode", "3011", "SuburbState", "VIC")
            Dim glebe As Integer = Put(db, "Suburb", "SuburbName", "Glebe", "SuburbPostcode", "2037", "SuburbState", "NSW")
            ' Glebe is used by Harbour Bakery, which makes it the suburb that can't be deleted.
            PutCompany(db, "Harbour Bakery", "SuburbID", glebe)
            Dim adapter As ISuburbDataAdapter = New SimpleDataAdapterFactory().GetSuburbDataAdapter()
            Assert.Throws(Of SuburbDataAdapter.SuburbNotFoundException)(Function() adapter.Fill(New SuburbDataSet(), 99))

            Dim suburbs As New SuburbDataSet()
            adapter.Fill(suburbs)
            ' The outside write sets SuburbState to NULL. The changed-data check must notice a
            ' value becoming null, not only a change between two values.
            db.Execute("UPDATE [Suburb] SET [SuburbState] = NULL WHERE [SuburbID] = @p0", footscray)
            suburbs.Suburb.FindBySuburbID(footscray).SuburbPostcode = "3012"
            Assert.Throws(Of SuburbDataAdapter.SuburbDataChangedException)(Function() adapter.Update(suburbs))

            suburbs = New SuburbDataSet()
            adapter.Fill(suburbs)
            suburbs.Suburb.FindBySuburbID(footscray).SuburbPostcode = "3012"
            WhileLocked(db, Sub() Assert.Throws(Of SuburbDataAdapter.SuburbDataLockedException)(Function() adapter.Update(suburbs)))

            suburbs = New SuburbDataSet()
            adapter.Fill(suburbs)
            suburbs.Suburb.FindBySuburbID(glebe).Delete()
            Assert.Throws(Of SuburbDataAdapter.CompanyInvalidDeleteException)(Function() adapter.Update(suburbs))
            ' Footscray keeps 3011, so the refused postcode edit was not saved, and Glebe's 2037
            ' shows the refused delete left it in place.
            Assert.Equal("3011|2037", Texts(db, "SELECT [SuburbPostcode] FROM [Suburb] ORDER BY [SuburbID]"))
        End Using
    End Sub

    <Fact>
    Public Sub SuburbReader()
        Using db As New FreshDatabase()
            ' These suburbs are seeded without states, since the reader checks only names.
            Put(db, "Suburb", "SuburbName", "Footscray", "SuburbPostcode", "3011")
            Dim glebe As Integer = Put(db, "Suburb", "SuburbName", "Glebe", "SuburbPostcode", "2037")
            Using reader As New SuburbDataReader()
                Assert.Equal(New String() {"Footscray", "Glebe"}, Column(reader.Open(), "SuburbName"))
            End Using
            Using reader As New SuburbDataReader()
                Assert.Equal(New String() {"Glebe"}, Column(reader.OpenBySuburbID(glebe), "SuburbName"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub CompanyStatusLoadsAndSaves()
        Using db As New FreshDatabase()
            ' On hold is the middle of three statuses, so it is both the single-key target and the
            ' row at page offset 1. Closed is the inactive one.
            Dim open As Integer = Put(db, "CompanyStatus", "CompanyStatusDescription", "Open", "CompanyStatusActive", 1)
            Dim hold As Integer = Put(db, "CompanyStatus", "CompanyStatusDescription", "On hold", "CompanyStatusActive", 1)
            Put(db, "CompanyStatus", "CompanyStatusDescription", "Closed", "CompanyStatusActive", 0)
            Dim adapter As ICompanyStatusDataAdapter = New SimpleDataAdapterFactory().GetCompanyStatusDataAdapter()

            Dim one As New CompanyStatusDataSet()
            adapter.Fill(one, hold)
            Assert.Equal("On hold", one.CompanyStatus.FindByCompanyStatusID(hold).CompanyStatusDescription)
            Assert.False(adapter.FillByCompanyStatusID(New CompanyStatusDataSet(), 99))
            Dim page As New CompanyStatusDataSet()
            adapter.FillPage(page, 1, 1)
            Assert.Equal("On hold", page.CompanyStatus(0).CompanyStatusDescription)
            Assert.Equal(3, adapter.GetRecordCount())
            Assert.Equal(3, Plain(adapter).Tables("CompanyStatus").Rows.Count)

            ' A separate full load is used for the saves, apart from the sets used in the load
            ' checks above.
            Dim statuses As New CompanyStatusDataSet()
            adapter.Fill(statuses)
            Assert.Equal(3, statuses.CompanyStatus.Count)
            Dim added As CompanyStatusDataSet.CompanyStatusRow = statuses.CompanyStatus.NewCompanyStatusRow()
            added.CompanyStatusDescription = "New"
            added.CompanyStatusActive = True
            statuses.CompanyStatus.AddCompanyStatusRow(added)
            statuses.CompanyStatus.FindByCompanyStatusID(open).CompanyStatusActive = False
            ' No company refers to On hold here, so its delete goes through.
            statuses.CompanyStatus.FindByCompanyStatusID(hold).Delete()
            adapter.Update(statuses)

            ' Three keys were seeded, so the insert gets 4.
            Assert.Equal(4, added.CompanyStatusID)
            ' Open is switched to 0, On hold is gone, Closed stays at 0, and New is stored as
            ' active (1).
            Assert.Equal("Open 0|Closed 0|New 1", Texts(db, "SELECT [CompanyStatusDescription] || ' ' || [CompanyStatusActive] FROM [CompanyStatus] ORDER BY [CompanyStatusID]"))
        End Using
    End Sub

    <Fact>
    Public Sub CompanyStatusRefusals()
        Using db As New FreshDatabase()
            ' Only one status exists, so CompanyStatus(0) is Open and the unfiltered UPDATE below
            ' touches only that row.
            Dim open As Integer = Put(db, "CompanyStatus", "CompanyStatusDescription", "Open", "CompanyStatusActive", 1)
            Dim adapter As ICompanyStatusDataAdapter = New SimpleDataAdapterFactory().GetCompanyStatusDataAdapter()
            Assert.Throws(Of CompanyStatusDataAdapter.CompanyStatusNotFoundException)(Function() adapter.Fill(New CompanyStatusDataSet(), 99))

            Dim statuses As New CompanyStatusDataSet()
            adapter.Fill(statuses)
            db.Execute("UPDATE [CompanyStatus] SET [CompanyStatusDescription] = 'Opened'")
            statuses.CompanyStatus(0).CompanyStatusActive = False
            Assert.Throws(Of CompanyStatusDataAdapter.CompanyStatusDataChangedException)(Function() adapter.Update(statuses))

            statuses = New CompanyStatusDataSet()
            ' The set is reloaded after the outside write, so the row is current and only the lock
            ' can refuse the save.
            adapter.Fill(statuses)
            statuses.CompanyStatus(0).CompanyStatusActive = False
            WhileLocked(db, Sub() Assert.Throws(Of CompanyStatusDataAdapter.CompanyStatusDataLockedException)(Function() adapter.Update(statuses)))
            ' The SELECT has no WHERE because the table holds one row. True means neither refused
            ' save set Active to False.
            Assert.Equal(True, db.Execute("SELECT [CompanyStatusActive] FROM [CompanyStatus]"))
        End Using
    End Sub

    <Fact>
    Public Sub CompanyStatusReader()
        Using db As New FreshDatabase()
            Put(db, "CompanyStatus", "CompanyStatusDescription", "Open", "CompanyStatusActive", 1)
            Dim hold As Integer = Put(db, "CompanyStatus", "CompanyStatusDescription", "On hold", "CompanyStatusActive", 1)
            Using reader As New CompanyStatusDataReader()
                ' The reader returns descriptions in key order, and only On hold when opened by
                ' its key.
                Assert.Equal(New String() {"Open", "On hold"}, Column(reader.Open(), "CompanyStatusDescription"))
            End Using
            Using reader As New CompanyStatusDataReader()
                Assert.Equal(New String() {"On hold"}, Column(reader.OpenByCompanyStatusID(hold), "CompanyStatusDescription"))
            End Using
        End Using
    End Sub

End Class
