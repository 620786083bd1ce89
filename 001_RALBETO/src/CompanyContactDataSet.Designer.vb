<Serializable(),  _
 System.ComponentModel.Designer("Deklarit.Designer.BCDesigner, DKDesigner")>  _
Public Class CompanyContactDataSet
    Inherits System.Data.DataSet
    
    Public tableCompanyContact As CompanyContactDataTable
    
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property CompanyContact() As CompanyContactDataTable
        Get
            Return Me.tableCompanyContact
        End Get
    End Property
    
    Public Sub New()
        MyBase.New
        Me.InitClass
    End Sub
    
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream
        Me.WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)
    End Function
    
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)
        Me.Reset
        Dim ds As System.Data.DataSet = New System.Data.DataSet
        ds.ReadXml(reader)
        If (Not (ds.Tables("CompanyContact")) Is Nothing) Then
            Me.Tables.Add(New CompanyContactDataTable(ds.Tables("CompanyContact")))
        End If
        Me.DataSetName = ds.DataSetName
        Me.Prefix = ds.Prefix
        Me.Namespace = ds.Namespace
        Me.Locale = ds.Locale
        Me.CaseSensitive = ds.CaseSensitive
        Me.EnforceConstraints = ds.EnforceConstraints
        Me.Merge(ds, false, System.Data.MissingSchemaAction.Add)
        Me.InitVars
    End Sub
    
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)),String)
        If (Not (strSchema) Is Nothing) Then
            Dim ds As System.Data.DataSet = New System.Data.DataSet
            ds.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("CompanyContact")) Is Nothing) Then
                Me.Tables.Add(New CompanyContactDataTable(ds.Tables("CompanyContact")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, false, System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            Me.InitClass
        End If
        Me.GetSerializationData(info, context)
    End Sub
    
    Private Sub InitClass()
        Me.DataSetName = "CompanyContactDataSet"
        Me.Namespace = "http://www.tempuri.org/CompanyContact"
        Me.tableCompanyContact = New CompanyContactDataTable
        Me.Tables.Add(Me.tableCompanyContact)
        Me.ExtendedProperties.Add("DataAdapterName", "CompanyContactDataAdapter")
        Me.ExtendedProperties.Add("Deklarit.PermissionBaseId", "2022")
        Me.ExtendedProperties.Add("DataSetName", "CompanyContactDataSet")
        Me.ExtendedProperties.Add("DataAdapterInterfaceName", "ICompanyContactDataAdapter")
        Me.ExtendedProperties.Add("ObjectName", "CompanyContact")
        Me.ExtendedProperties.Add("ObjectDescription", "CompanyContact")
        Me.ExtendedProperties.Add("ObjectType", "BusinessComponent")
        Me.ExtendedProperties.Add("ObjectPath", "\BusinessComponents")
        Me.ExtendedProperties.Add("NameSpace", "RALBETO")
        Me.ExtendedProperties.Add("DataChangeFrequency", "PrettyOften")
        Me.ExtendedProperties.Add("CachePriority", "Medium")
        Me.ExtendedProperties.Add("Deklarit.LowCardinality", "false")
    End Sub
    
    Public Overrides Function Clone() As System.Data.DataSet
        Dim cln As CompanyContactDataSet = CType(MyBase.Clone, CompanyContactDataSet)
        cln.InitVars
        Return cln
    End Function
    
    Friend Sub InitVars()
        Me.tableCompanyContact = CType(Me.Tables("CompanyContact"),CompanyContactDataTable)
        If (Not (Me.tableCompanyContact) Is Nothing) Then
            Me.tableCompanyContact.InitVars
        End If
    End Sub
    
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return false
    End Function
    
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return false
    End Function
    
    Private Function ShouldSerializeCompanyContact() As Boolean
        Return false
    End Function
    
    Public Delegate Sub CompanyContactRowChangeEventHandler(ByVal sender As Object, ByVal e As CompanyContactRowChangeEvent)
    
    <Serializable()>  _
    Public Class CompanyContactDataTable
        Inherits System.Data.DataTable
        Implements System.Collections.IEnumerable
        
        Public columnCompanyContactID As System.Data.DataColumn
        
        Public columnCompanyID As System.Data.DataColumn
        
        Public columnCompanyContactFirstName As System.Data.DataColumn
        
        Public columnCompanyContactLastName As System.Data.DataColumn
        
        Public columnCompanyContactNo As System.Data.DataColumn
        
        Public columnCompanyFaxNo As System.Data.DataColumn
        
        Public columnCompanyContactMobile As System.Data.DataColumn
        
        Public columnCompanyEmail As System.Data.DataColumn
        
        Public columnCompanyContactInactive As System.Data.DataColumn
        
        Public columnCompanyContactSunday As System.Data.DataColumn
        
        Public columnCompanyContactMonday As System.Data.DataColumn
        
        Public columnCompanyContactTuesday As System.Data.DataColumn
        
        Public columnCompanyContactWednesday As System.Data.DataColumn
        
        Public columnCompanyContactThursday As System.Data.DataColumn
        
        Public columnCompanyContactFriday As System.Data.DataColumn
        
        Public columnCompanyContactSaturday As System.Data.DataColumn
        
        Public columnCompanyContactCallTime As System.Data.DataColumn
        
        Public columnCompanyContactAnotherCallDateTime As System.Data.DataColumn
        
        Public columnCompanyContactCompleted As System.Data.DataColumn
        
        Friend Sub New()
            MyBase.New("CompanyContact")
            Me.InitClass
        End Sub
        
        Protected Sub New(Byval info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        Friend Sub New(ByVal table As System.Data.DataTable)
            MyBase.New(table.TableName)
            If (Not (table.CaseSensitive = table.DataSet.CaseSensitive)) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
            Me.DisplayExpression = table.DisplayExpression
        End Sub
        
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        Public ReadOnly Property CompanyContactIDColumn() As System.Data.DataColumn
            Get
                Return Me.columnCompanyContactID
            End Get
        End Property
        
        Public ReadOnly Property CompanyIDColumn() As System.Data.DataColumn
            Get
                Return Me.columnCompanyID
            End Get
        End Property
        
        Public ReadOnly Property CompanyContactFirstNameColumn() As System.Data.DataColumn
            Get
                Return Me.columnCompanyContactFirstName
            End Get
        End Property
        
        Public ReadOnly Property CompanyContactLastNameColumn() As System.Data.DataColumn
            Get
                Return Me.columnCompanyContactLastName
            End Get
        End Property
        
        Public ReadOnly Property CompanyContactNoColumn() As System.Data.DataColumn
            Get
                Return Me.columnCompanyContactNo
            End Get
        End Property
        
        Public ReadOnly Property CompanyFaxNoColumn() As System.Data.DataColumn
            Get
                Return Me.columnCompanyFaxNo
            End Get
        End Property
        
        Public ReadOnly Property CompanyContactMobileColumn() As System.Data.DataColumn
            Get
                Return Me.columnCompanyContactMobile
            End Get
        End Property
        
        Public ReadOnly Property CompanyEmailColumn() As System.Data.DataColumn
            Get
                Return Me.columnCompanyEmail
            End Get
        End Property
        
        Public ReadOnly Property CompanyContactInactiveColumn() As System.Data.DataColumn
            Get
                Return Me.columnCompanyContactInactive
            End Get
        End Property
        
        Public ReadOnly Property CompanyContactSundayColumn() As System.Data.DataColumn
            Get
                Return Me.columnCompanyContactSunday
            End Get
        End Property
        
        Public ReadOnly Property CompanyContactMondayColumn() As System.Data.DataColumn
            Get
                Return Me.columnCompanyContactMonday
            End Get
        End Property
        
        Public ReadOnly Property CompanyContactTuesdayColumn() As System.Data.DataColumn
            Get
                Return Me.columnCompanyContactTuesday
            End Get
        End Property
        
        Public ReadOnly Property CompanyContactWednesdayColumn() As System.Data.DataColumn
            Get
                Return Me.columnCompanyContactWednesday
            End Get
        End Property
        
        Public ReadOnly Property CompanyContactThursdayColumn() As System.Data.DataColumn
            Get
                Return Me.columnCompanyContactThursday
            End Get
        End Property
        
        Public ReadOnly Property CompanyContactFridayColumn() As System.Data.DataColumn
            Get
                Return Me.columnCompanyContactFriday
            End Get
        End Property
        
        Public ReadOnly Property CompanyContactSaturdayColumn() As System.Data.DataColumn
            Get
                Return Me.columnCompanyContactSaturday
            End Get
        End Property
        
        Public ReadOnly Property CompanyContactCallTimeColumn() As System.Data.DataColumn
            Get
                Return Me.columnCompanyContactCallTime
            End Get
        End Property
        
        Public ReadOnly Property CompanyContactAnotherCallDateTimeColumn() As System.Data.DataColumn
            Get
                Return Me.columnCompanyContactAnotherCallDateTime
            End Get
        End Property
        
        Public ReadOnly Property CompanyContactCompletedColumn() As System.Data.DataColumn
            Get
                Return Me.columnCompanyContactCompleted
            End Get
        End Property
        
        Public Default ReadOnly Property Item(ByVal index As Integer) As CompanyContactRow
            Get
                Return CType(Me.Rows(index),CompanyContactRow)
            End Get
        End Property
        
        Public Event CompanyContactRowChanged As CompanyContactRowChangeEventHandler
        
        Public Event CompanyContactRowChanging As CompanyContactRowChangeEventHandler
        
        Public Event CompanyContactRowDeleted As CompanyContactRowChangeEventHandler
        
        Public Event CompanyContactRowDeleting As CompanyContactRowChangeEventHandler
        
        Public Overloads Sub AddCompanyContactRow(ByVal row As CompanyContactRow)
            Me.Rows.Add(row)
        End Sub
        
        Public Overloads Function AddCompanyContactRow(ByVal companyID As Integer, ByVal companyContactFirstName As String, ByVal companyContactLastName As String, ByVal companyContactNo As String, ByVal companyFaxNo As String, ByVal companyContactMobile As String, ByVal companyEmail As String, ByVal companyContactInactive As Boolean, ByVal companyContactSunday As Boolean, ByVal companyContactMonday As Boolean, ByVal companyContactTuesday As Boolean, ByVal companyContactWednesday As Boolean, ByVal companyContactThursday As Boolean, ByVal companyContactFriday As Boolean, ByVal companyContactSaturday As Boolean, ByVal companyContactCallTime As String, ByVal companyContactAnotherCallDateTime As Date, ByVal companyContactCompleted As Boolean) As CompanyContactRow
            Dim rowCompanyContactRow As CompanyContactRow = CType(Me.NewRow,CompanyContactRow)
            rowCompanyContactRow.Item("CompanyID") = companyID
            rowCompanyContactRow.Item("CompanyContactFirstName") = companyContactFirstName
            rowCompanyContactRow.Item("CompanyContactLastName") = companyContactLastName
            rowCompanyContactRow.Item("CompanyContactNo") = companyContactNo
            rowCompanyContactRow.Item("CompanyFaxNo") = companyFaxNo
            rowCompanyContactRow.Item("CompanyContactMobile") = companyContactMobile
            rowCompanyContactRow.Item("CompanyEmail") = companyEmail
            rowCompanyContactRow.Item("CompanyContactInactive") = companyContactInactive
            rowCompanyContactRow.Item("CompanyContactSunday") = companyContactSunday
            rowCompanyContactRow.Item("CompanyContactMonday") = companyContactMonday
            rowCompanyContactRow.Item("CompanyContactTuesday") = companyContactTuesday
            rowCompanyContactRow.Item("CompanyContactWednesday") = companyContactWednesday
            rowCompanyContactRow.Item("CompanyContactThursday") = companyContactThursday
            rowCompanyContactRow.Item("CompanyContactFriday") = companyContactFriday
            rowCompanyContactRow.Item("CompanyContactSaturday") = companyContactSaturday
            rowCompanyContactRow.Item("CompanyContactCallTime") = companyContactCallTime
            rowCompanyContactRow.Item("CompanyContactAnotherCallDateTime") = companyContactAnotherCallDateTime
            rowCompanyContactRow.Item("CompanyContactCompleted") = companyContactCompleted
            Me.Rows.Add(rowCompanyContactRow)
            Return rowCompanyContactRow
        End Function
        
        Public Function FindByCompanyContactID(ByVal companyContactID As Integer) As CompanyContactRow
            Return CType(Me.Rows.Find(New Object () {companyContactID}),CompanyContactRow)
        End Function
        
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        Public Overrides Function Clone() As System.Data.DataTable
            Dim cln As CompanyContactDataTable = CType(MyBase.Clone,CompanyContactDataTable)
            cln.InitVars
            Return cln
        End Function
        
        Friend Sub InitVars()
            Me.columnCompanyContactID = Me.Columns("CompanyContactID")
            Me.columnCompanyID = Me.Columns("CompanyID")
            Me.columnCompanyContactFirstName = Me.Columns("CompanyContactFirstName")
            Me.columnCompanyContactLastName = Me.Columns("CompanyContactLastName")
            Me.columnCompanyContactNo = Me.Columns("CompanyContactNo")
            Me.columnCompanyFaxNo = Me.Columns("CompanyFaxNo")
            Me.columnCompanyContactMobile = Me.Columns("CompanyContactMobile")
            Me.columnCompanyEmail = Me.Columns("CompanyEmail")
            Me.columnCompanyContactInactive = Me.Columns("CompanyContactInactive")
            Me.columnCompanyContactSunday = Me.Columns("CompanyContactSunday")
            Me.columnCompanyContactMonday = Me.Columns("CompanyContactMonday")
            Me.columnCompanyContactTuesday = Me.Columns("CompanyContactTuesday")
            Me.columnCompanyContactWednesday = Me.Columns("CompanyContactWednesday")
            Me.columnCompanyContactThursday = Me.Columns("CompanyContactThursday")
            Me.columnCompanyContactFriday = Me.Columns("CompanyContactFriday")
            Me.columnCompanyContactSaturday = Me.Columns("CompanyContactSaturday")
            Me.columnCompanyContactCallTime = Me.Columns("CompanyContactCallTime")
            Me.columnCompanyContactAnotherCallDateTime = Me.Columns("CompanyContactAnotherCallDateTime")
            Me.columnCompanyContactCompleted = Me.Columns("CompanyContactCompleted")
        End Sub
        
        Public Sub InitClass()
            Me.columnCompanyContactID = New System.Data.DataColumn("CompanyContactID", GetType(Integer), "", System.Data.MappingType.Element)
            Me.columnCompanyContactID.AllowDBNull = false
            Me.columnCompanyContactID.Caption = "Company Contact ID"
            Me.columnCompanyContactID.Unique = true
            Me.columnCompanyContactID.AutoIncrement = true
            Me.columnCompanyContactID.AutoIncrementSeed = -1
            Me.columnCompanyContactID.AutoIncrementStep = -1
            Me.columnCompanyContactID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyContactID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyContactID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyContactID.ExtendedProperties.Add("AutoNumber", "true")
            Me.columnCompanyContactID.ExtendedProperties.Add("IsKey", "true")
            Me.columnCompanyContactID.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCompanyContactID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnCompanyContactID.ExtendedProperties.Add("Description", "Company Contact ID")
            Me.columnCompanyContactID.ExtendedProperties.Add("Length", "5")
            Me.columnCompanyContactID.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyContactID.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnCompanyContactID.ExtendedProperties.Add("DomainType", "AutoIDType")
            Me.columnCompanyContactID.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnCompanyContactID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyContactID.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyContactID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyContactID.ExtendedProperties.Add("Deklarit.InternalName", "CompanyContactID")
            Me.Columns.Add(Me.columnCompanyContactID)
            Me.columnCompanyID = New System.Data.DataColumn("CompanyID", GetType(Integer), "", System.Data.MappingType.Element)
            Me.columnCompanyID.AllowDBNull = false
            Me.columnCompanyID.Caption = "Company ID"
            Me.columnCompanyID.DefaultValue = Convert.DBNull
            Me.columnCompanyID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyID.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyID.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCompanyID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnCompanyID.ExtendedProperties.Add("Description", "Company ID")
            Me.columnCompanyID.ExtendedProperties.Add("Length", "5")
            Me.columnCompanyID.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyID.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnCompanyID.ExtendedProperties.Add("DomainType", "AutoIDType")
            Me.columnCompanyID.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnCompanyID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyID.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyID.ExtendedProperties.Add("Deklarit.InternalName", "CompanyID")
            Me.Columns.Add(Me.columnCompanyID)
            Me.columnCompanyContactFirstName = New System.Data.DataColumn("CompanyContactFirstName", GetType(String), "", System.Data.MappingType.Element)
            Me.columnCompanyContactFirstName.AllowDBNull = false
            Me.columnCompanyContactFirstName.Caption = "Company Contact First Name"
            Me.columnCompanyContactFirstName.MaxLength = 50
            Me.columnCompanyContactFirstName.DefaultValue = Convert.DBNull
            Me.columnCompanyContactFirstName.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyContactFirstName.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyContactFirstName.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyContactFirstName.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyContactFirstName.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCompanyContactFirstName.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnCompanyContactFirstName.ExtendedProperties.Add("Description", "Company Contact First Name")
            Me.columnCompanyContactFirstName.ExtendedProperties.Add("Length", "50")
            Me.columnCompanyContactFirstName.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyContactFirstName.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnCompanyContactFirstName.ExtendedProperties.Add("DomainType", "NameType")
            Me.columnCompanyContactFirstName.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnCompanyContactFirstName.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyContactFirstName.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyContactFirstName.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyContactFirstName.ExtendedProperties.Add("Deklarit.InternalName", "CompanyContactFirstName")
            Me.Columns.Add(Me.columnCompanyContactFirstName)
            Me.columnCompanyContactLastName = New System.Data.DataColumn("CompanyContactLastName", GetType(String), "", System.Data.MappingType.Element)
            Me.columnCompanyContactLastName.AllowDBNull = false
            Me.columnCompanyContactLastName.Caption = "Company Contact Last Name"
            Me.columnCompanyContactLastName.MaxLength = 50
            Me.columnCompanyContactLastName.DefaultValue = Convert.DBNull
            Me.columnCompanyContactLastName.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyContactLastName.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyContactLastName.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyContactLastName.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyContactLastName.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCompanyContactLastName.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnCompanyContactLastName.ExtendedProperties.Add("Description", "Company Contact Last Name")
            Me.columnCompanyContactLastName.ExtendedProperties.Add("Length", "50")
            Me.columnCompanyContactLastName.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyContactLastName.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnCompanyContactLastName.ExtendedProperties.Add("DomainType", "NameType")
            Me.columnCompanyContactLastName.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnCompanyContactLastName.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyContactLastName.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyContactLastName.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyContactLastName.ExtendedProperties.Add("Deklarit.InternalName", "CompanyContactLastName")
            Me.Columns.Add(Me.columnCompanyContactLastName)
            Me.columnCompanyContactNo = New System.Data.DataColumn("CompanyContactNo", GetType(String), "", System.Data.MappingType.Element)
            Me.columnCompanyContactNo.AllowDBNull = false
            Me.columnCompanyContactNo.Caption = "Company Contact No"
            Me.columnCompanyContactNo.MaxLength = 15
            Me.columnCompanyContactNo.DefaultValue = Convert.DBNull
            Me.columnCompanyContactNo.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyContactNo.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyContactNo.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyContactNo.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyContactNo.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCompanyContactNo.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnCompanyContactNo.ExtendedProperties.Add("Description", "Company Contact No")
            Me.columnCompanyContactNo.ExtendedProperties.Add("Length", "15")
            Me.columnCompanyContactNo.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyContactNo.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnCompanyContactNo.ExtendedProperties.Add("DomainType", "TeleNoType")
            Me.columnCompanyContactNo.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnCompanyContactNo.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyContactNo.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyContactNo.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyContactNo.ExtendedProperties.Add("Deklarit.InternalName", "CompanyContactNo")
            Me.Columns.Add(Me.columnCompanyContactNo)
            Me.columnCompanyFaxNo = New System.Data.DataColumn("CompanyFaxNo", GetType(String), "", System.Data.MappingType.Element)
            Me.columnCompanyFaxNo.AllowDBNull = false
            Me.columnCompanyFaxNo.Caption = "Company Fax No"
            Me.columnCompanyFaxNo.MaxLength = 15
            Me.columnCompanyFaxNo.DefaultValue = Convert.DBNull
            Me.columnCompanyFaxNo.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyFaxNo.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyFaxNo.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyFaxNo.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyFaxNo.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCompanyFaxNo.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnCompanyFaxNo.ExtendedProperties.Add("Description", "Company Fax No")
            Me.columnCompanyFaxNo.ExtendedProperties.Add("Length", "15")
            Me.columnCompanyFaxNo.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyFaxNo.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnCompanyFaxNo.ExtendedProperties.Add("DomainType", "TeleNoType")
            Me.columnCompanyFaxNo.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnCompanyFaxNo.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyFaxNo.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyFaxNo.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyFaxNo.ExtendedProperties.Add("Deklarit.InternalName", "CompanyFaxNo")
            Me.Columns.Add(Me.columnCompanyFaxNo)
            Me.columnCompanyContactMobile = New System.Data.DataColumn("CompanyContactMobile", GetType(String), "", System.Data.MappingType.Element)
            Me.columnCompanyContactMobile.AllowDBNull = true
            Me.columnCompanyContactMobile.Caption = "Company Contact Mobile"
            Me.columnCompanyContactMobile.MaxLength = 15
            Me.columnCompanyContactMobile.DefaultValue = Convert.DBNull
            Me.columnCompanyContactMobile.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyContactMobile.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyContactMobile.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyContactMobile.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyContactMobile.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCompanyContactMobile.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnCompanyContactMobile.ExtendedProperties.Add("Description", "Company Contact Mobile")
            Me.columnCompanyContactMobile.ExtendedProperties.Add("Length", "15")
            Me.columnCompanyContactMobile.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyContactMobile.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnCompanyContactMobile.ExtendedProperties.Add("DomainType", "TeleNoType")
            Me.columnCompanyContactMobile.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnCompanyContactMobile.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyContactMobile.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyContactMobile.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyContactMobile.ExtendedProperties.Add("Deklarit.InternalName", "CompanyContactMobile")
            Me.Columns.Add(Me.columnCompanyContactMobile)
            Me.columnCompanyEmail = New System.Data.DataColumn("CompanyEmail", GetType(String), "", System.Data.MappingType.Element)
            Me.columnCompanyEmail.AllowDBNull = false
            Me.columnCompanyEmail.Caption = "Company Email"
            Me.columnCompanyEmail.MaxLength = 50
            Me.columnCompanyEmail.DefaultValue = Convert.DBNull
            Me.columnCompanyEmail.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyEmail.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyEmail.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyEmail.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyEmail.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCompanyEmail.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnCompanyEmail.ExtendedProperties.Add("Description", "Company Email")
            Me.columnCompanyEmail.ExtendedProperties.Add("Length", "50")
            Me.columnCompanyEmail.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyEmail.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnCompanyEmail.ExtendedProperties.Add("DomainType", "EmailType")
            Me.columnCompanyEmail.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnCompanyEmail.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyEmail.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyEmail.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyEmail.ExtendedProperties.Add("Deklarit.InternalName", "CompanyEmail")
            Me.Columns.Add(Me.columnCompanyEmail)
            Me.columnCompanyContactInactive = New System.Data.DataColumn("CompanyContactInactive", GetType(Boolean), "", System.Data.MappingType.Element)
            Me.columnCompanyContactInactive.AllowDBNull = false
            Me.columnCompanyContactInactive.Caption = "Company Contact Inactive"
            Me.columnCompanyContactInactive.DefaultValue = CType(false,Boolean)
            Me.columnCompanyContactInactive.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyContactInactive.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyContactInactive.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyContactInactive.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyContactInactive.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCompanyContactInactive.ExtendedProperties.Add("DeklaritType", "boolean")
            Me.columnCompanyContactInactive.ExtendedProperties.Add("Description", "Company Contact Inactive")
            Me.columnCompanyContactInactive.ExtendedProperties.Add("Length", "1")
            Me.columnCompanyContactInactive.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyContactInactive.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnCompanyContactInactive.ExtendedProperties.Add("DomainType", "BooleanType")
            Me.columnCompanyContactInactive.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnCompanyContactInactive.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyContactInactive.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyContactInactive.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyContactInactive.ExtendedProperties.Add("Deklarit.InternalName", "CompanyContactInactive")
            Me.Columns.Add(Me.columnCompanyContactInactive)
            Me.columnCompanyContactSunday = New System.Data.DataColumn("CompanyContactSunday", GetType(Boolean), "", System.Data.MappingType.Element)
            Me.columnCompanyContactSunday.AllowDBNull = false
            Me.columnCompanyContactSunday.Caption = "Company Contact Sunday"
            Me.columnCompanyContactSunday.DefaultValue = CType(false,Boolean)
            Me.columnCompanyContactSunday.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyContactSunday.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyContactSunday.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyContactSunday.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyContactSunday.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCompanyContactSunday.ExtendedProperties.Add("DeklaritType", "boolean")
            Me.columnCompanyContactSunday.ExtendedProperties.Add("Description", "Company Contact Sunday")
            Me.columnCompanyContactSunday.ExtendedProperties.Add("Length", "1")
            Me.columnCompanyContactSunday.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyContactSunday.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnCompanyContactSunday.ExtendedProperties.Add("DomainType", "CheckDateType")
            Me.columnCompanyContactSunday.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnCompanyContactSunday.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyContactSunday.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyContactSunday.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyContactSunday.ExtendedProperties.Add("Deklarit.InternalName", "CompanyContactSunday")
            Me.Columns.Add(Me.columnCompanyContactSunday)
            Me.columnCompanyContactMonday = New System.Data.DataColumn("CompanyContactMonday", GetType(Boolean), "", System.Data.MappingType.Element)
            Me.columnCompanyContactMonday.AllowDBNull = false
            Me.columnCompanyContactMonday.Caption = "Company Contact Monday"
            Me.columnCompanyContactMonday.DefaultValue = CType(false,Boolean)
            Me.columnCompanyContactMonday.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyContactMonday.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyContactMonday.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyContactMonday.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyContactMonday.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCompanyContactMonday.ExtendedProperties.Add("DeklaritType", "boolean")
            Me.columnCompanyContactMonday.ExtendedProperties.Add("Description", "Company Contact Monday")
            Me.columnCompanyContactMonday.ExtendedProperties.Add("Length", "1")
            Me.columnCompanyContactMonday.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyContactMonday.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnCompanyContactMonday.ExtendedProperties.Add("DomainType", "CheckDateType")
            Me.columnCompanyContactMonday.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnCompanyContactMonday.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyContactMonday.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyContactMonday.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyContactMonday.ExtendedProperties.Add("Deklarit.InternalName", "CompanyContactMonday")
            Me.Columns.Add(Me.columnCompanyContactMonday)
            Me.columnCompanyContactTuesday = New System.Data.DataColumn("CompanyContactTuesday", GetType(Boolean), "", System.Data.MappingType.Element)
            Me.columnCompanyContactTuesday.AllowDBNull = false
            Me.columnCompanyContactTuesday.Caption = "Company Contact Tuesday"
            Me.columnCompanyContactTuesday.DefaultValue = CType(false,Boolean)
            Me.columnCompanyContactTuesday.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyContactTuesday.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyContactTuesday.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyContactTuesday.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyContactTuesday.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCompanyContactTuesday.ExtendedProperties.Add("DeklaritType", "boolean")
            Me.columnCompanyContactTuesday.ExtendedProperties.Add("Description", "Company Contact Tuesday")
            Me.columnCompanyContactTuesday.ExtendedProperties.Add("Length", "1")
            Me.columnCompanyContactTuesday.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyContactTuesday.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnCompanyContactTuesday.ExtendedProperties.Add("DomainType", "CheckDateType")
            Me.columnCompanyContactTuesday.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnCompanyContactTuesday.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyContactTuesday.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyContactTuesday.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyContactTuesday.ExtendedProperties.Add("Deklarit.InternalName", "CompanyContactTuesday")
            Me.Columns.Add(Me.columnCompanyContactTuesday)
            Me.columnCompanyContactWednesday = New System.Data.DataColumn("CompanyContactWednesday", GetType(Boolean), "", System.Data.MappingType.Element)
            Me.columnCompanyContactWednesday.AllowDBNull = false
            Me.columnCompanyContactWednesday.Caption = "Company Contact Wednesday"
            Me.columnCompanyContactWednesday.DefaultValue = CType(false,Boolean)
            Me.columnCompanyContactWednesday.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyContactWednesday.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyContactWednesday.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyContactWednesday.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyContactWednesday.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCompanyContactWednesday.ExtendedProperties.Add("DeklaritType", "boolean")
            Me.columnCompanyContactWednesday.ExtendedProperties.Add("Description", "Company Contact Wednesday")
            Me.columnCompanyContactWednesday.ExtendedProperties.Add("Length", "1")
            Me.columnCompanyContactWednesday.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyContactWednesday.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnCompanyContactWednesday.ExtendedProperties.Add("DomainType", "CheckDateType")
            Me.columnCompanyContactWednesday.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnCompanyContactWednesday.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyContactWednesday.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyContactWednesday.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyContactWednesday.ExtendedProperties.Add("Deklarit.InternalName", "CompanyContactWednesday")
            Me.Columns.Add(Me.columnCompanyContactWednesday)
            Me.columnCompanyContactThursday = New System.Data.DataColumn("CompanyContactThursday", GetType(Boolean), "", System.Data.MappingType.Element)
            Me.columnCompanyContactThursday.AllowDBNull = false
            Me.columnCompanyContactThursday.Caption = "Company Contact Thursday"
            Me.columnCompanyContactThursday.DefaultValue = CType(false,Boolean)
            Me.columnCompanyContactThursday.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyContactThursday.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyContactThursday.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyContactThursday.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyContactThursday.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCompanyContactThursday.ExtendedProperties.Add("DeklaritType", "boolean")
            Me.columnCompanyContactThursday.ExtendedProperties.Add("Description", "Company Contact Thursday")
            Me.columnCompanyContactThursday.ExtendedProperties.Add("Length", "1")
            Me.columnCompanyContactThursday.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyContactThursday.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnCompanyContactThursday.ExtendedProperties.Add("DomainType", "CheckDateType")
            Me.columnCompanyContactThursday.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnCompanyContactThursday.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyContactThursday.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyContactThursday.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyContactThursday.ExtendedProperties.Add("Deklarit.InternalName", "CompanyContactThursday")
            Me.Columns.Add(Me.columnCompanyContactThursday)
            Me.columnCompanyContactFriday = New System.Data.DataColumn("CompanyContactFriday", GetType(Boolean), "", System.Data.MappingType.Element)
            Me.columnCompanyContactFriday.AllowDBNull = false
            Me.columnCompanyContactFriday.Caption = "Company Contact Friday"
            Me.columnCompanyContactFriday.DefaultValue = CType(false,Boolean)
            Me.columnCompanyContactFriday.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyContactFriday.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyContactFriday.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyContactFriday.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyContactFriday.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCompanyContactFriday.ExtendedProperties.Add("DeklaritType", "boolean")
            Me.columnCompanyContactFriday.ExtendedProperties.Add("Description", "Company Contact Friday")
            Me.columnCompanyContactFriday.ExtendedProperties.Add("Length", "1")
            Me.columnCompanyContactFriday.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyContactFriday.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnCompanyContactFriday.ExtendedProperties.Add("DomainType", "CheckDateType")
            Me.columnCompanyContactFriday.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnCompanyContactFriday.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyContactFriday.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyContactFriday.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyContactFriday.ExtendedProperties.Add("Deklarit.InternalName", "CompanyContactFriday")
            Me.Columns.Add(Me.columnCompanyContactFriday)
            Me.columnCompanyContactSaturday = New System.Data.DataColumn("CompanyContactSaturday", GetType(Boolean), "", System.Data.MappingType.Element)
            Me.columnCompanyContactSaturday.AllowDBNull = false
            Me.columnCompanyContactSaturday.Caption = "Company Contact Saturday"
            Me.columnCompanyContactSaturday.DefaultValue = CType(false,Boolean)
            Me.columnCompanyContactSaturday.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyContactSaturday.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyContactSaturday.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyContactSaturday.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyContactSaturday.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCompanyContactSaturday.ExtendedProperties.Add("DeklaritType", "boolean")
            Me.columnCompanyContactSaturday.ExtendedProperties.Add("Description", "Company Contact Saturday")
            Me.columnCompanyContactSaturday.ExtendedProperties.Add("Length", "1")
            Me.columnCompanyContactSaturday.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyContactSaturday.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnCompanyContactSaturday.ExtendedProperties.Add("DomainType", "CheckDateType")
            Me.columnCompanyContactSaturday.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnCompanyContactSaturday.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyContactSaturday.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyContactSaturday.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyContactSaturday.ExtendedProperties.Add("Deklarit.InternalName", "CompanyContactSaturday")
            Me.Columns.Add(Me.columnCompanyContactSaturday)
            Me.columnCompanyContactCallTime = New System.Data.DataColumn("CompanyContactCallTime", GetType(String), "", System.Data.MappingType.Element)
            Me.columnCompanyContactCallTime.AllowDBNull = false
            Me.columnCompanyContactCallTime.Caption = "Company Contact Call Time"
            Me.columnCompanyContactCallTime.MaxLength = 10
            Me.columnCompanyContactCallTime.DefaultValue = Convert.DBNull
            Me.columnCompanyContactCallTime.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyContactCallTime.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyContactCallTime.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyContactCallTime.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyContactCallTime.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCompanyContactCallTime.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnCompanyContactCallTime.ExtendedProperties.Add("Description", "Company Contact Call Time")
            Me.columnCompanyContactCallTime.ExtendedProperties.Add("Length", "10")
            Me.columnCompanyContactCallTime.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyContactCallTime.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnCompanyContactCallTime.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyContactCallTime.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyContactCallTime.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyContactCallTime.ExtendedProperties.Add("Deklarit.InternalName", "CompanyContactCallTime")
            Me.Columns.Add(Me.columnCompanyContactCallTime)
            Me.columnCompanyContactAnotherCallDateTime = New System.Data.DataColumn("CompanyContactAnotherCallDateTime", GetType(System.DateTime), "", System.Data.MappingType.Element)
            Me.columnCompanyContactAnotherCallDateTime.AllowDBNull = true
            Me.columnCompanyContactAnotherCallDateTime.Caption = "Company Contact Another Date"
            Me.columnCompanyContactAnotherCallDateTime.DefaultValue = Convert.DBNull
            Me.columnCompanyContactAnotherCallDateTime.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyContactAnotherCallDateTime.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyContactAnotherCallDateTime.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyContactAnotherCallDateTime.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyContactAnotherCallDateTime.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCompanyContactAnotherCallDateTime.ExtendedProperties.Add("DeklaritType", "dtime")
            Me.columnCompanyContactAnotherCallDateTime.ExtendedProperties.Add("Description", "Company Contact Another Call Date")
            Me.columnCompanyContactAnotherCallDateTime.ExtendedProperties.Add("Length", "7")
            Me.columnCompanyContactAnotherCallDateTime.ExtendedProperties.Add("Decimals", "5")
            Me.columnCompanyContactAnotherCallDateTime.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnCompanyContactAnotherCallDateTime.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyContactAnotherCallDateTime.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyContactAnotherCallDateTime.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyContactAnotherCallDateTime.ExtendedProperties.Add("Deklarit.InternalName", "CompanyContactAnotherCallDateTime")
            Me.Columns.Add(Me.columnCompanyContactAnotherCallDateTime)
            Me.columnCompanyContactCompleted = New System.Data.DataColumn("CompanyContactCompleted", GetType(Boolean), "", System.Data.MappingType.Element)
            Me.columnCompanyContactCompleted.AllowDBNull = false
            Me.columnCompanyContactCompleted.Caption = "Company Contact Completed"
            Me.columnCompanyContactCompleted.DefaultValue = CType(false,Boolean)
            Me.columnCompanyContactCompleted.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyContactCompleted.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyContactCompleted.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyContactCompleted.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyContactCompleted.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCompanyContactCompleted.ExtendedProperties.Add("DeklaritType", "boolean")
            Me.columnCompanyContactCompleted.ExtendedProperties.Add("Description", "Company Contact Completed")
            Me.columnCompanyContactCompleted.ExtendedProperties.Add("Length", "1")
            Me.columnCompanyContactCompleted.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyContactCompleted.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnCompanyContactCompleted.ExtendedProperties.Add("DomainType", "BooleanType")
            Me.columnCompanyContactCompleted.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnCompanyContactCompleted.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyContactCompleted.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyContactCompleted.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyContactCompleted.ExtendedProperties.Add("Deklarit.InternalName", "CompanyContactCompleted")
            Me.Columns.Add(Me.columnCompanyContactCompleted)
            Me.PrimaryKey = New System.Data.DataColumn () {Me.columnCompanyContactID}
            Me.ExtendedProperties.Add("ParentLvl", "")
            Me.ExtendedProperties.Add("LevelName", "CompanyContact")
            Me.ExtendedProperties.Add("Description", "CompanyContact")
            Me.ExtendedProperties.Add("Deklarit.EditInDataGrid", "True")
        End Sub
        
        Public Function NewCompanyContactRow() As CompanyContactRow
            Dim rowCompanyContactRow As CompanyContactRow = CType(Me.NewRow,CompanyContactRow)
            Return rowCompanyContactRow
        End Function
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
            Return New CompanyContactRow(builder)
        End Function
        
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(CompanyContactRow)
        End Function
        
        Protected Overrides Sub OnRowChanged(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.CompanyContactRowChangedEvent) Is Nothing) Then
                RaiseEvent CompanyContactRowChanged(Me, New CompanyContactRowChangeEvent(CType(e.Row,CompanyContactRow), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowChanging(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.CompanyContactRowChangingEvent) Is Nothing) Then
                RaiseEvent CompanyContactRowChanging(Me, New CompanyContactRowChangeEvent(CType(e.Row,CompanyContactRow), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowDeleted(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.CompanyContactRowDeletedEvent) Is Nothing) Then
                RaiseEvent CompanyContactRowDeleted(Me, New CompanyContactRowChangeEvent(CType(e.Row,CompanyContactRow), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowDeleting(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.CompanyContactRowDeletingEvent) Is Nothing) Then
                RaiseEvent CompanyContactRowDeleting(Me, New CompanyContactRowChangeEvent(CType(e.Row,CompanyContactRow), e.Action))
            End If
        End Sub
        
        Public Sub RemoveCompanyContactRow(ByVal row As CompanyContactRow)
            Me.Rows.Remove(row)
        End Sub
        
    End Class
    
    Public Class CompanyContactRow
        Inherits System.Data.DataRow
        
        Public tableCompanyContact As CompanyContactDataTable
        
        Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableCompanyContact = CType(Me.Table,CompanyContactDataTable)
        End Sub
        
        Public Property CompanyContactID() As Integer
            Get
                Return CType(Me(Me.tableCompanyContact.CompanyContactIDColumn),Integer)
            End Get
            Set
                Me(Me.tableCompanyContact.CompanyContactIDColumn) = value
            End Set
        End Property
        
        Public Function IsCompanyContactIDNull() As Boolean
            Return Me.IsNull(Me.tableCompanyContact.CompanyContactIDColumn)
        End Function
        
        Public Property CompanyID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCompanyContact.CompanyIDColumn),Integer)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value CompanyID because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCompanyContact.CompanyIDColumn) = value
            End Set
        End Property
        
        Public Function IsCompanyIDNull() As Boolean
            Return Me.IsNull(Me.tableCompanyContact.CompanyIDColumn)
        End Function
        
        Public Sub SetCompanyIDNull()
            Me(Me.tableCompanyContact.CompanyIDColumn) = Convert.DBNull
        End Sub
        
        Public Property CompanyContactFirstName() As String
            Get
                Try 
                    Return CType(Me(Me.tableCompanyContact.CompanyContactFirstNameColumn),String)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value CompanyContactFirstName because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCompanyContact.CompanyContactFirstNameColumn) = value
            End Set
        End Property
        
        Public Function IsCompanyContactFirstNameNull() As Boolean
            Return Me.IsNull(Me.tableCompanyContact.CompanyContactFirstNameColumn)
        End Function
        
        Public Sub SetCompanyContactFirstNameNull()
            Me(Me.tableCompanyContact.CompanyContactFirstNameColumn) = Convert.DBNull
        End Sub
        
        Public Property CompanyContactLastName() As String
            Get
                Try 
                    Return CType(Me(Me.tableCompanyContact.CompanyContactLastNameColumn),String)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value CompanyContactLastName because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCompanyContact.CompanyContactLastNameColumn) = value
            End Set
        End Property
        
        Public Function IsCompanyContactLastNameNull() As Boolean
            Return Me.IsNull(Me.tableCompanyContact.CompanyContactLastNameColumn)
        End Function
        
        Public Sub SetCompanyContactLastNameNull()
            Me(Me.tableCompanyContact.CompanyContactLastNameColumn) = Convert.DBNull
        End Sub
        
        Public Property CompanyContactNo() As String
            Get
                Try 
                    Return CType(Me(Me.tableCompanyContact.CompanyContactNoColumn),String)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value CompanyContactNo because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCompanyContact.CompanyContactNoColumn) = value
            End Set
        End Property
        
        Public Function IsCompanyContactNoNull() As Boolean
            Return Me.IsNull(Me.tableCompanyContact.CompanyContactNoColumn)
        End Function
        
        Public Sub SetCompanyContactNoNull()
            Me(Me.tableCompanyContact.CompanyContactNoColumn) = Convert.DBNull
        End Sub
        
        Public Property CompanyFaxNo() As String
            Get
                Try 
                    Return CType(Me(Me.tableCompanyContact.CompanyFaxNoColumn),String)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value CompanyFaxNo because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCompanyContact.CompanyFaxNoColumn) = value
            End Set
        End Property
        
        Public Function IsCompanyFaxNoNull() As Boolean
            Return Me.IsNull(Me.tableCompanyContact.CompanyFaxNoColumn)
        End Function
        
        Public Sub SetCompanyFaxNoNull()
            Me(Me.tableCompanyContact.CompanyFaxNoColumn) = Convert.DBNull
        End Sub
        
        Public Property CompanyContactMobile() As String
            Get
                Try 
                    Return CType(Me(Me.tableCompanyContact.CompanyContactMobileColumn),String)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value CompanyContactMobile because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCompanyContact.CompanyContactMobileColumn) = value
            End Set
        End Property
        
        Public Function IsCompanyContactMobileNull() As Boolean
            Return Me.IsNull(Me.tableCompanyContact.CompanyContactMobileColumn)
        End Function
        
        Public Sub SetCompanyContactMobileNull()
            Me(Me.tableCompanyContact.CompanyContactMobileColumn) = Convert.DBNull
        End Sub
        
        Public Property CompanyEmail() As String
            Get
                Try 
                    Return CType(Me(Me.tableCompanyContact.CompanyEmailColumn),String)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value CompanyEmail because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCompanyContact.CompanyEmailColumn) = value
            End Set
        End Property
        
        Public Function IsCompanyEmailNull() As Boolean
            Return Me.IsNull(Me.tableCompanyContact.CompanyEmailColumn)
        End Function
        
        Public Sub SetCompanyEmailNull()
            Me(Me.tableCompanyContact.CompanyEmailColumn) = Convert.DBNull
        End Sub
        
        Public Property CompanyContactInactive() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableCompanyContact.CompanyContactInactiveColumn),Boolean)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value CompanyContactInactive because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCompanyContact.CompanyContactInactiveColumn) = value
            End Set
        End Property
        
        Public Function IsCompanyContactInactiveNull() As Boolean
            Return Me.IsNull(Me.tableCompanyContact.CompanyContactInactiveColumn)
        End Function
        
        Public Sub SetCompanyContactInactiveNull()
            Me(Me.tableCompanyContact.CompanyContactInactiveColumn) = Convert.DBNull
        End Sub
        
        Public Property CompanyContactSunday() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableCompanyContact.CompanyContactSundayColumn),Boolean)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value CompanyContactSunday because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCompanyContact.CompanyContactSundayColumn) = value
            End Set
        End Property
        
        Public Function IsCompanyContactSundayNull() As Boolean
            Return Me.IsNull(Me.tableCompanyContact.CompanyContactSundayColumn)
        End Function
        
        Public Sub SetCompanyContactSundayNull()
            Me(Me.tableCompanyContact.CompanyContactSundayColumn) = Convert.DBNull
        End Sub
        
        Public Property CompanyContactMonday() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableCompanyContact.CompanyContactMondayColumn),Boolean)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value CompanyContactMonday because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCompanyContact.CompanyContactMondayColumn) = value
            End Set
        End Property
        
        Public Function IsCompanyContactMondayNull() As Boolean
            Return Me.IsNull(Me.tableCompanyContact.CompanyContactMondayColumn)
        End Function
        
        Public Sub SetCompanyContactMondayNull()
            Me(Me.tableCompanyContact.CompanyContactMondayColumn) = Convert.DBNull
        End Sub
        
        Public Property CompanyContactTuesday() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableCompanyContact.CompanyContactTuesdayColumn),Boolean)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value CompanyContactTuesday because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCompanyContact.CompanyContactTuesdayColumn) = value
            End Set
        End Property
        
        Public Function IsCompanyContactTuesdayNull() As Boolean
            Return Me.IsNull(Me.tableCompanyContact.CompanyContactTuesdayColumn)
        End Function
        
        Public Sub SetCompanyContactTuesdayNull()
            Me(Me.tableCompanyContact.CompanyContactTuesdayColumn) = Convert.DBNull
        End Sub
        
        Public Property CompanyContactWednesday() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableCompanyContact.CompanyContactWednesdayColumn),Boolean)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value CompanyContactWednesday because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCompanyContact.CompanyContactWednesdayColumn) = value
            End Set
        End Property
        
        Public Function IsCompanyContactWednesdayNull() As Boolean
            Return Me.IsNull(Me.tableCompanyContact.CompanyContactWednesdayColumn)
        End Function
        
        Public Sub SetCompanyContactWednesdayNull()
            Me(Me.tableCompanyContact.CompanyContactWednesdayColumn) = Convert.DBNull
        End Sub
        
        Public Property CompanyContactThursday() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableCompanyContact.CompanyContactThursdayColumn),Boolean)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value CompanyContactThursday because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCompanyContact.CompanyContactThursdayColumn) = value
            End Set
        End Property
        
        Public Function IsCompanyContactThursdayNull() As Boolean
            Return Me.IsNull(Me.tableCompanyContact.CompanyContactThursdayColumn)
        End Function
        
        Public Sub SetCompanyContactThursdayNull()
            Me(Me.tableCompanyContact.CompanyContactThursdayColumn) = Convert.DBNull
        End Sub
        
        Public Property CompanyContactFriday() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableCompanyContact.CompanyContactFridayColumn),Boolean)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value CompanyContactFriday because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCompanyContact.CompanyContactFridayColumn) = value
            End Set
        End Property
        
        Public Function IsCompanyContactFridayNull() As Boolean
            Return Me.IsNull(Me.tableCompanyContact.CompanyContactFridayColumn)
        End Function
        
        Public Sub SetCompanyContactFridayNull()
            Me(Me.tableCompanyContact.CompanyContactFridayColumn) = Convert.DBNull
        End Sub
        
        Public Property CompanyContactSaturday() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableCompanyContact.CompanyContactSaturdayColumn),Boolean)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value CompanyContactSaturday because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCompanyContact.CompanyContactSaturdayColumn) = value
            End Set
        End Property
        
        Public Function IsCompanyContactSaturdayNull() As Boolean
            Return Me.IsNull(Me.tableCompanyContact.CompanyContactSaturdayColumn)
        End Function
        
        Public Sub SetCompanyContactSaturdayNull()
            Me(Me.tableCompanyContact.CompanyContactSaturdayColumn) = Convert.DBNull
        End Sub
        
        Public Property CompanyContactCallTime() As String
            Get
                Try 
                    Return CType(Me(Me.tableCompanyContact.CompanyContactCallTimeColumn),String)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value CompanyContactCallTime because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCompanyContact.CompanyContactCallTimeColumn) = value
            End Set
        End Property
        
        Public Function IsCompanyContactCallTimeNull() As Boolean
            Return Me.IsNull(Me.tableCompanyContact.CompanyContactCallTimeColumn)
        End Function
        
        Public Sub SetCompanyContactCallTimeNull()
            Me(Me.tableCompanyContact.CompanyContactCallTimeColumn) = Convert.DBNull
        End Sub
        
        Public Property CompanyContactAnotherCallDateTime() As Date
            Get
                Try 
                    Return CType(Me(Me.tableCompanyContact.CompanyContactAnotherCallDateTimeColumn),Date)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value CompanyContactAnotherCallDateTime because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCompanyContact.CompanyContactAnotherCallDateTimeColumn) = value
            End Set
        End Property
        
        Public Function IsCompanyContactAnotherCallDateTimeNull() As Boolean
            Return Me.IsNull(Me.tableCompanyContact.CompanyContactAnotherCallDateTimeColumn)
        End Function
        
        Public Sub SetCompanyContactAnotherCallDateTimeNull()
            Me(Me.tableCompanyContact.CompanyContactAnotherCallDateTimeColumn) = Convert.DBNull
        End Sub
        
        Public Property CompanyContactCompleted() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableCompanyContact.CompanyContactCompletedColumn),Boolean)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value CompanyContactCompleted because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCompanyContact.CompanyContactCompletedColumn) = value
            End Set
        End Property
        
        Public Function IsCompanyContactCompletedNull() As Boolean
            Return Me.IsNull(Me.tableCompanyContact.CompanyContactCompletedColumn)
        End Function
        
        Public Sub SetCompanyContactCompletedNull()
            Me(Me.tableCompanyContact.CompanyContactCompletedColumn) = Convert.DBNull
        End Sub
        
    End Class
    
    Public Class CompanyContactRowChangeEvent
        Inherits System.EventArgs
        
        Public eventRow As CompanyContactRow
        
        Public eventAction As System.Data.DataRowAction
        
        Public Sub New(ByVal row As CompanyContactRow, ByVal action As System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        Public ReadOnly Property Row() As CompanyContactRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        Public ReadOnly Property Action() As System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
        
    End Class
    
End Class
