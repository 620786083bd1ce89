Imports Xunit

''' <summary>
''' Deliveries: the Delivery adapter (deliveries with their order lines) and reader, the delivery
''' views and reports, vehicles and freight companies.
''' </summary>
Public Class DeliveriesTests

    Private Shared ReadOnly Factory As New SimpleDataAdapterFactory()

    ''' <summary>
    ''' Two vans and two drivers; delivery 1 (van A, Ann, 5 March) carries orders 1 and 2, delivery 2
    ''' (van B, Bob, 6 March) order 3, delivery 3 (van A, Bob, 6 March) none.
    ''' </summary>
    Private Class Round
        Public VanA, VanB, Ann, Bob, Order1, Order2, Order3, Delivery1, Delivery2, Delivery3 As Integer

        Public Sub New(ByVal db As FreshDatabase)
            VanA = Put(db, "Vehicle", "CarPlate", "AAA111", "VehicleModel", "Hiace")
            VanB = Put(db, "Vehicle", "CarPlate", "BBB222", "VehicleModel", "Transit")
            Ann = PutEmployee(db, "Ann", "Archer")
            Bob = PutEmployee(db, "Bob", "Baker")
            Order1 = PutOrder(db, Ann, "N1")
            Order2 = PutOrder(db, Ann, "N2")
            Order3 = PutOrder(db, Bob, "N3")
            Delivery1 = Put(db, "Delivery", "VehicleID", VanA, "EmployeeID", Ann, "DeliveryDate", "2024-03-05 00:00:00")
            Delivery2 = Put(db, "Delivery", "VehicleID", VanB, "EmployeeID", Bob, "DeliveryDate", "2024-03-06 00:00:00")
            Delivery3 = Put(db, "Delivery", "VehicleID", VanA, "EmployeeID", Bob, "DeliveryDate", "2024-03-06 00:00:00")
            Put(db, "DeliveryDetails", "DeliveryID", Delivery1, "OrderID", Order2, "DeliveryPriority", 1, "DeliveryInstructions", "Front")
            Put(db, "DeliveryDetails", "DeliveryID", Delivery1, "OrderID", Order1, "DeliveryPriority", 2, "DeliveryInstructions", "Back door")
            Put(db, "DeliveryDetails", "DeliveryID", Delivery2, "OrderID", Order3, "DeliveryPriority", 1, "DeliveryInstructions", "Dock")
        End Sub
    End Class

    Private Shared Function Ids(ByVal deliveries As DeliveryDataSet) As Integer()
        Dim result As New List(Of Integer)
        For Each row As DeliveryDataSet.DeliveryRow In deliveries.Delivery
            result.Add(row.DeliveryID)
        Next
        Return result.ToArray()
    End Function

    <Fact>
    Public Sub FillLoadsEveryDeliveryWithItsLines()
        Using db As New FreshDatabase()
            Dim r As New Round(db)
            Dim ds As New DeliveryDataSet()
            Factory.GetDeliveryDataAdapter().Fill(ds)
            Assert.Equal({r.Delivery1, r.Delivery2, r.Delivery3}, Ids(ds))
            Dim lines As DeliveryDataSet.DeliveryDetailsRow() = ds.Delivery.FindByDeliveryID(r.Delivery1).GetDeliveryDetailsRows()
            Assert.Equal(2, lines.Length)
            Assert.Equal("Back door", ds.DeliveryDetails.FindByDeliveryIDOrderID(r.Delivery1, r.Order1).DeliveryInstructions)
            Assert.Equal(3, ds.DeliveryDetails.Count)
            Assert.Equal(New Date(2024, 3, 6), ds.Delivery.FindByDeliveryID(r.Delivery2).DeliveryDate)
        End Using
    End Sub

    <Fact>
    Public Sub FillByKeyLoadsOneDeliveryAndReportsAMissingOne()
        Using db As New FreshDatabase()
            Dim r As New Round(db)
            Dim adapter As IDeliveryDataAdapter = Factory.GetDeliveryDataAdapter()
            Dim ds As New DeliveryDataSet()
            adapter.Fill(ds, r.Delivery1)
            Assert.Equal({r.Delivery1}, Ids(ds))
            Assert.Equal(2, ds.DeliveryDetails.Count)
            Assert.False(adapter.FillByDeliveryID(New DeliveryDataSet(), 999))
            Assert.Throws(Of DeliveryDataAdapter.DeliveryNotFoundException)(Sub() adapter.Fill(New DeliveryDataSet(), 999))
        End Using
    End Sub

    <Fact>
    Public Sub FillByVehicleAndByEmployeeKeepTheirRows()
        Using db As New FreshDatabase()
            Dim r As New Round(db)
            Dim adapter As IDeliveryDataAdapter = Factory.GetDeliveryDataAdapter()
            Dim byVan As New DeliveryDataSet()
            adapter.FillByVehicleID(byVan, r.VanA)
            Assert.Equal({r.Delivery1, r.Delivery3}, Ids(byVan))
            Assert.Equal(2, byVan.DeliveryDetails.Count)
            Dim byDriver As New DeliveryDataSet()
            adapter.FillByEmployeeID(byDriver, r.Bob)
            Assert.Equal({r.Delivery2, r.Delivery3}, Ids(byDriver))
        End Using
    End Sub

    <Fact>
    Public Sub PagesAndCountsFollowTheKeyOrder()
        Using db As New FreshDatabase()
            Dim r As New Round(db)
            Dim adapter As IDeliveryDataAdapter = Factory.GetDeliveryDataAdapter()
            Dim page As New DeliveryDataSet()
            adapter.FillPage(page, 1, 1)
            Assert.Equal({r.Delivery2}, Ids(page))
            Assert.Equal(3, adapter.GetRecordCount())
            Dim vanPage As New DeliveryDataSet()
            adapter.FillPageByVehicleID(vanPage, r.VanA, 1, 5)
            Assert.Equal({r.Delivery3}, Ids(vanPage))
            Assert.Equal(2, adapter.GetRecordCountByVehicleID(r.VanA))
            Dim driverPage As New DeliveryDataSet()
            adapter.FillPageByEmployeeID(driverPage, r.Bob, 0, 1)
            Assert.Equal({r.Delivery2}, Ids(driverPage))
            Assert.Equal(1, adapter.GetRecordCountByEmployeeID(r.Ann))
        End Using
    End Sub

    <Fact>
    Public Sub UpdateInsertsADeliveryWithItsLines()
        Using db As New FreshDatabase()
            Dim r As New Round(db)
            Dim ds As New DeliveryDataSet()
            Dim delivery As DeliveryDataSet.DeliveryRow = ds.Delivery.NewDeliveryRow()
            delivery.VehicleID = r.VanB
            delivery.EmployeeID = r.Ann
            delivery.DeliveryDate = New Date(2024, 3, 7, 15, 30, 0)
            delivery.DeliveryInactive = False
            ds.Delivery.AddDeliveryRow(delivery)
            For Each order As Integer In {r.Order1, r.Order3}
                Dim line As DeliveryDataSet.DeliveryDetailsRow = ds.DeliveryDetails.NewDeliveryDetailsRow()
                line.DeliveryID = delivery.DeliveryID
                line.OrderID = order
                line.DeliveryPriority = CShort(order)
                line.DeliveryInstructions = "Line " & order
                ds.DeliveryDetails.AddDeliveryDetailsRow(line)
            Next
            Factory.GetDeliveryDataAdapter().Update(ds)

            Assert.True(delivery.DeliveryID > r.Delivery3)
            Assert.Equal(2L, db.Execute("SELECT COUNT(*) FROM [DeliveryDetails] WHERE [DeliveryID] = @p0", delivery.DeliveryID))
            Assert.Equal(New Date(2024, 3, 7), db.Execute("SELECT [DeliveryDate] FROM [Delivery] WHERE [DeliveryID] = @p0", delivery.DeliveryID))
        End Using
    End Sub

    <Fact>
    Public Sub UpdateWritesChangedAndDeletedLines()
        Using db As New FreshDatabase()
            Dim r As New Round(db)
            Dim adapter As IDeliveryDataAdapter = Factory.GetDeliveryDataAdapter()
            Dim ds As New DeliveryDataSet()
            adapter.Fill(ds, r.Delivery1)
            ds.Delivery(0).VehicleID = r.VanB
            ds.DeliveryDetails.FindByDeliveryIDOrderID(r.Delivery1, r.Order1).DeliveryPriority = 7
            ds.DeliveryDetails.FindByDeliveryIDOrderID(r.Delivery1, r.Order2).Delete()
            adapter.Update(ds)

            Assert.Equal(CLng(r.VanB), db.Execute("SELECT [VehicleID] FROM [Delivery] WHERE [DeliveryID] = @p0", r.Delivery1))
            Assert.Equal(7L, db.Execute("SELECT [DeliveryPriority] FROM [DeliveryDetails] WHERE [OrderID] = @p0", r.Order1))
            Assert.Equal(0L, db.Execute("SELECT COUNT(*) FROM [DeliveryDetails] WHERE [OrderID] = @p0", r.Order2))
        End Using
    End Sub

    <Fact>
    Public Sub UpdateDeletesADeliveryWithItsLines()
        Using db As New FreshDatabase()
            Dim r As New Round(db)
            Dim adapter As IDeliveryDataAdapter = Factory.GetDeliveryDataAdapter()
            Dim ds As New DeliveryDataSet()
            adapter.Fill(ds, r.Delivery1)
            ds.Delivery(0).Delete()
            adapter.Update(ds)

            Assert.Equal(2L, db.Execute("SELECT COUNT(*) FROM [Delivery]"))
            Assert.Equal(1L, db.Execute("SELECT COUNT(*) FROM [DeliveryDetails]"))
        End Using
    End Sub

    <Fact>
    Public Sub UpdateRefusesAMissingVehicleOrOrderAndADuplicateLine()
        Using db As New FreshDatabase()
            Dim r As New Round(db)
            Dim adapter As IDeliveryDataAdapter = Factory.GetDeliveryDataAdapter()
            Dim ds As New DeliveryDataSet()
            adapter.Fill(ds, r.Delivery2)
            ds.Delivery(0).VehicleID = 999
            Assert.Throws(Of DeliveryDataAdapter.VehicleForeignKeyNotFoundException)(Sub() adapter.Update(ds))

            ds = New DeliveryDataSet()
            adapter.Fill(ds, r.Delivery2)
            ds.Delivery(0).DeliveryInactive = True
            Dim line As DeliveryDataSet.DeliveryDetailsRow = ds.DeliveryDetails.NewDeliveryDetailsRow()
            line.DeliveryID = r.Delivery2
            line.OrderID = 999
            line.DeliveryPriority = 2
            line.DeliveryInstructions = ""
            ds.DeliveryDetails.AddDeliveryDetailsRow(line)
            Assert.Throws(Of DeliveryDataAdapter.OrdersForeignKeyNotFoundException)(Sub() adapter.Update(ds))

            db.Execute("INSERT INTO [DeliveryDetails] ([DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions]) VALUES (@p0, @p1, 3, '')", r.Delivery2, r.Order1)
            line.OrderID = r.Order1
            Assert.Throws(Of DeliveryDataAdapter.DeliveryDetailsDuplicateKeyException)(Sub() adapter.Update(ds))
            Assert.Equal(CLng(r.VanB), db.Execute("SELECT [VehicleID] FROM [Delivery] WHERE [DeliveryID] = @p0", r.Delivery2))
        End Using
    End Sub

    <Fact>
    Public Sub UpdateRefusesARowChangedOrLockedSinceItWasRead()
        Using db As New FreshDatabase()
            Dim r As New Round(db)
            Dim adapter As IDeliveryDataAdapter = Factory.GetDeliveryDataAdapter()
            Dim ds As New DeliveryDataSet()
            adapter.Fill(ds, r.Delivery1)
            db.Execute("UPDATE [DeliveryDetails] SET [DeliveryInstructions] = 'Side' WHERE [OrderID] = @p0", r.Order1)
            ds.Delivery(0).DeliveryInactive = True
            ds.DeliveryDetails.FindByDeliveryIDOrderID(r.Delivery1, r.Order1).DeliveryPriority = 5
            Assert.Throws(Of DeliveryDataAdapter.DeliveryDetailsDataChangedException)(Sub() adapter.Update(ds))

            db.Execute("UPDATE [Delivery] SET [EmployeeID] = @p0 WHERE [DeliveryID] = @p1", r.Bob, r.Delivery1)
            Assert.Throws(Of DeliveryDataAdapter.DeliveryDataChangedException)(Sub() adapter.Update(ds))

            ds = New DeliveryDataSet()
            adapter.Fill(ds, r.Delivery2)
            ds.Delivery(0).DeliveryInactive = True
            WhileLocked(db, Sub() Assert.Throws(Of DeliveryDataAdapter.DeliveryDataLockedException)(Sub() adapter.Update(ds)))
        End Using
    End Sub

    <Fact>
    Public Sub ReaderOpensAllDeliveriesOrByKeyVehicleOrEmployee()
        Using db As New FreshDatabase()
            Dim r As New Round(db)
            Using reader As New DeliveryDataReader()
                Assert.Equal({CStr(r.Delivery1), CStr(r.Delivery2), CStr(r.Delivery3)}, Column(reader.Open(), "DeliveryID"))
                Assert.Equal({CStr(r.VanB)}, Column(reader.OpenByDeliveryID(r.Delivery2), "VehicleID"))
                Assert.Equal({CStr(r.Delivery1), CStr(r.Delivery3)}, Column(reader.OpenByVehicleID(r.VanA), "DeliveryID"))
                Assert.Equal({CStr(r.Delivery2), CStr(r.Delivery3)}, Column(reader.OpenByEmployeeID(r.Bob), "DeliveryID"))
            End Using
        End Using
    End Sub

End Class
