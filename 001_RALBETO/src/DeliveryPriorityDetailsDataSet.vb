Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Runtime.Serialization
Imports System.Xml

''' <summary>
''' Read-only DataSet of DeliveryPriorityDetailsDataAdapter: the Company table of active companies.
''' </summary>
<Serializable()> _
Public Class DeliveryPriorityDetailsDataSet
    Inherits DataSet

    ''' <summary>
    ''' Holds the typed Company table. InitClass sets it, and InitVars sets it again after a clone
    ''' or a schema reload. The Company property returns this field unchanged, so after a reload it
    ''' is correct only once InitVars has run.
    ''' </summary>
    Public tableCompany As CompanyDataTable

    ''' <summary>
    ''' Content visibility tells the designer serializer to write out the contents of the table. The
    ''' property is read-only, so the serializer cannot replace the reference.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Company() As CompanyDataTable
        Get
            Return tableCompany
        End Get
    End Property

    ''' <summary>
    ''' Builds an empty DataSet through InitClass, so the Company table and all its columns exist
    ''' before any rows are loaded or merged in.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitClass()
    End Sub

    ''' <summary>
    ''' Produces the schema by a round trip. The DataSet's own schema is written into memory as XML,
    ''' and then parsed back into an XmlSchema object.
    ''' </summary>
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        ' The writer gets Nothing for its encoding, so it falls back to its default UTF-8 output.
        Dim stream As IO.MemoryStream = New IO.MemoryStream
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        ' WriteXmlSchema leaves the position at the end of the stream. Without this rewind, the
        ' reader would start at the end and find no schema to parse.
        stream.Position = 0
        ' No validation handler is passed, so any schema error is thrown as an exception instead
        ' of being reported and skipped.
        GetSchemaSerializable = System.Xml.Schema.XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    ''' <summary>
    ''' Replaces the contents of this DataSet from XML. The XML is first read into a scratch
    ''' DataSet. Its Company table is then rebuilt here as a typed table, the DataSet-level settings
    ''' are copied, everything is merged in, and the column fields are bound last.
    ''' </summary>
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        ' Reset clears the existing tables, so the incoming XML replaces the contents.
        Reset()
        ' The scratch DataSet takes its schema from the XML it reads. The columns that end up in
        ' the typed table therefore come from the document, not from InitClass.
        Dim ds As DataSet = New DataSet
        ds.ReadXml(reader)
        ' If the XML has no Company table, no typed table is added here. Merge then copies any
        ' other tables as plain DataTables, and InitVars leaves tableCompany as Nothing.
        If (Not ds.Tables("Company") Is Nothing) Then
            ' The empty typed table is added before Merge so that Merge fills this
            ' CompanyDataTable. Without it, Merge would create a plain DataTable named Company,
            ' and InitVars could not cast it.
            Me.Tables.Add(New CompanyDataTable(ds.Tables("Company")))
        End If
        ' These settings are copied from the scratch DataSet so that a round trip restores the
        ' name, prefix, namespace, locale and case rules that were written out.
        Me.DataSetName = ds.DataSetName
        Me.Prefix = ds.Prefix
        Me.Namespace = ds.Namespace
        Me.Locale = ds.Locale
        Me.CaseSensitive = ds.CaseSensitive
        Me.EnforceConstraints = ds.EnforceConstraints
        ' Passing False for preserveChanges lets the incoming values overwrite existing ones.
        ' MissingSchemaAction.Add creates in the empty typed table every column the scratch table
        ' has, and then copies the rows.
        Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
        ' This must run after Merge. Before Merge the typed table has no columns, so every column
        ' field would be bound to Nothing.
        Me.InitVars()
    End Sub

    ''' <summary>
    ''' Deserialization constructor. It rebuilds the tables from the schema string stored in info,
    ''' then loads the row data stored alongside it.
    ''' </summary>
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' The XmlSchema entry is the one DataSet writes when it serializes itself. GetValue throws
        ' a SerializationException if the entry is missing entirely.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        ' A stored schema of Nothing falls through to InitClass, which builds the default columns.
        If (Not strSchema Is Nothing) Then
            Dim ds As DataSet = New DataSet()
            ' This reads the schema only, so ds holds tables and columns but no rows. The rows
            ' arrive later through GetSerializationData.
            ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not ds.Tables("Company") Is Nothing) Then
                ' As in ReadXmlSerializable, the typed table is added empty so that the following
                ' Merge fills it with columns instead of creating a plain DataTable.
                Me.Tables.Add(New CompanyDataTable(ds.Tables("Company")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' At this point ds has no rows, so this Merge only copies schema: it adds the stored
            ' columns to the typed table.
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            ' With no stored schema, the default 14-column Company table from InitClass is used.
            Me.InitClass()
        End If
        ' Reads the serialized rows into the tables that now exist. It must come after the table
        ' setup, because the data is placed into tables already in the collection.
        Me.GetSerializationData(info, context)
    End Sub

    ''' <summary>
    ''' Builds the default schema: the DataSet name and namespace, and one typed Company table. The
    ''' field is assigned before the table is added, so both refer to the same instance.
    ''' </summary>
    Private Sub InitClass()
        Me.DataSetName = "DeliveryPriorityDetailsDataSet"
        ' This namespace string becomes the XML namespace of the data and schema that this DataSet
        ' writes.
        Me.Namespace = "http://www.tempuri.org/DeliveryPriorityDetails"
        Me.tableCompany = New CompanyDataTable()
        Me.Tables.Add(Me.tableCompany)

        ' Add extended properties
        Me.ExtendedProperties.Add("DataAdapterName", "DeliveryPriorityDetailsDataAdapter")
        ' These extended properties are descriptive strings only; DataSet does not act on them.
        ' ExtendedProperties.Add throws on a duplicate key, so InitClass must run only once per
        ' instance.
        Me.ExtendedProperties.Add("DataSetName", "DeliveryPriorityDetailsDataSet")
        Me.ExtendedProperties.Add("DataAdapterInterfaceName", "IDeliveryPriorityDetailsDataAdapter")
        Me.ExtendedProperties.Add("ObjectName", "DeliveryPriorityDetails")
        Me.ExtendedProperties.Add("ObjectDescription", "DeliveryPriorityDetails")
        Me.ExtendedProperties.Add("ObjectType", "DataProvider")
        Me.ExtendedProperties.Add("ObjectPath", "\DataProviders")
        Me.ExtendedProperties.Add("NameSpace", "RALBETO")
    End Sub

    ''' <summary>
    ''' The base Clone copies the schema without rows. The typed field is bound again on the clone,
    ''' because the table the clone holds may not be the one its constructor created.
    ''' </summary>
    Public Overrides Function Clone() As DataSet
        Dim cln As DeliveryPriorityDetailsDataSet = CType(MyBase.Clone, DeliveryPriorityDetailsDataSet)
        cln.InitVars()
        Return cln
    End Function

    ''' <summary>
    ''' Binds tableCompany by name to the Company table in the collection, then asks that table to
    ''' bind its own column fields. It is called after every path that can replace tables or
    ''' columns.
    ''' </summary>
    Friend Sub InitVars()
        ' The lookup returns Nothing when no table named Company exists. If a plain DataTable with
        ' that name were present, this cast would throw InvalidCastException.
        Me.tableCompany = CType(MyBase.Tables("Company"), CompanyDataTable)
        ' The guard skips column binding when the table is absent, so tableCompany simply stays
        ' Nothing.
        If (Not Me.tableCompany Is Nothing) Then
            Me.tableCompany.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' Returning False keeps designer serialization from writing the Tables collection. The
    ''' constructor's InitClass rebuilds those tables anyway.
    ''' </summary>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Relations are likewise not persisted; InitClass defines none.
    ''' </summary>
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' The component model finds this method by its ShouldSerialize-plus-property name, even though
    ''' it is Private. Returning False reports the Company value as never changed from its default.
    ''' </summary>
    Private Function ShouldSerializeCompany() As Boolean
        Return False
    End Function


    ''' <summary>
    ''' Active companies with their suburb, state, type and delivery run. No key: every column may be null.
    ''' </summary>
    <Serializable()> _
    Public Class CompanyDataTable
        Inherits DataTable
        Implements System.Collections.IEnumerable

        ''' <summary>
        ''' Each column field is set by InitClass, or again by InitVars after serialization or
        ''' cloning. The typed row accessors read columns through the matching properties below.
        ''' </summary>
        Public columnCompanyID As DataColumn
        Public columnCompanyCode As DataColumn
        Public columnCompanyName As DataColumn
        Public columnCompanyAddress As DataColumn
        Public columnSuburbID As DataColumn
        Public columnSuburbName As DataColumn
        Public columnSuburbPostcode As DataColumn
        Public columnStateID As DataColumn
        Public columnStateName As DataColumn
        Public columnCompanyTypeDesc As DataColumn
        Public columnCompanyTruckRunNo As DataColumn
        Public columnCompanyDeliveryPriority As DataColumn
        Public columnCompanyCreditDays As DataColumn
        Public columnCompanyInactive As DataColumn

        ''' <summary>
        ''' The table is named Company because InitVars, ReadXmlSerializable and the serialization
        ''' constructor all look the table up by that name. InitClass then adds the full column set.
        ''' </summary>
        Friend Sub New()
            MyBase.New("Company")
            InitClass()
        End Sub

        ''' <summary>
        ''' The base constructor restores the columns and rows from info. InitClass does not run on
        ''' this path, so InitVars has to bind the column fields to the restored columns.
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
            InitVars()
        End Sub

        ''' <summary>
        ''' Copies only table-level settings; columns and rows arrive later through Merge.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            ' The new table takes the source table's name, which is Company when it is called from
            ' the DataSet code above.
            MyBase.New(table.TableName)
            ' The source table must belong to a DataSet, because its DataSet's settings are read
            ' here. A value is copied only when it differs from the DataSet's, so an equal value
            ' is left to follow whichever DataSet this table joins.
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by culture name. For example, en-AU on both sides is equal, so
            ' no Locale is set and the table follows its DataSet's locale.
            If table.Locale.ToString <> table.DataSet.Locale.ToString Then
                Me.Locale = table.Locale
            End If
            If table.Namespace <> table.DataSet.Namespace Then
                Me.Namespace = table.Namespace
            End If
            ' Prefix, MinimumCapacity and DisplayExpression are copied as they are, without
            ' comparing them to the DataSet.
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
            Me.DisplayExpression = table.DisplayExpression
        End Sub

        ''' <summary>
        ''' Counts every row in the collection, including rows marked Deleted that have not yet been
        ''' removed by AcceptChanges.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Public ReadOnly Property CompanyIDColumn() As DataColumn
            Get
                Return columnCompanyID
            End Get
        End Property

        Public ReadOnly Property CompanyCodeColumn() As DataColumn
            Get
                Return columnCompanyCode
            End Get
        End Property

        Public ReadOnly Property CompanyNameColumn() As DataColumn
            Get
                Return columnCompanyName
            End Get
        End Property

        Public ReadOnly Property CompanyAddressColumn() As DataColumn
            Get
                Return columnCompanyAddress
            End Get
        End Property

        Public ReadOnly Property SuburbIDColumn() As DataColumn
            Get
                Return columnSuburbID
            End Get
        End Property

        Public ReadOnly Property SuburbNameColumn() As DataColumn
            Get
                Return columnSuburbName
            End Get
        End Property

        Public ReadOnly Property SuburbPostcodeColumn() As DataColumn
            Get
                Return columnSuburbPostcode
            End Get
        End Property

        Public ReadOnly Property StateIDColumn() As DataColumn
            Get
                Return columnStateID
            End Get
        End Property

        Public ReadOnly Property StateNameColumn() As DataColumn
            Get
                Return columnStateName
            End Get
        End Property

        Public ReadOnly Property CompanyTypeDescColumn() As DataColumn
            Get
                Return columnCompanyTypeDesc
            End Get
        End Property

        Public ReadOnly Property CompanyTruckRunNoColumn() As DataColumn
            Get
                Return columnCompanyTruckRunNo
            End Get
        End Property

        Public ReadOnly Property CompanyDeliveryPriorityColumn() As DataColumn
            Get
                Return columnCompanyDeliveryPriority
            End Get
        End Property

        Public ReadOnly Property CompanyCreditDaysColumn() As DataColumn
            Get
                Return columnCompanyCreditDays
            End Get
        End Property

        Public ReadOnly Property CompanyInactiveColumn() As DataColumn
            Get
                Return columnCompanyInactive
            End Get
        End Property

        ''' <summary>
        ''' Looks a row up by its zero-based position from 0 to Count - 1; any other index throws.
        ''' The cast always succeeds, because NewRowFromBuilder creates every row as a CompanyRow.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As CompanyRow
            Get
                Return CType(Me.Rows(index), CompanyRow)
            End Get
        End Property

        ''' <summary>
        ''' The typed events mirror the base row events, but pass a CompanyRowChangeEvent so that
        ''' handlers get a CompanyRow without casting.
        ''' </summary>
        Public Event CompanyRowChanged As CompanyRowChangeEventHandler
        Public Event CompanyRowChanging As CompanyRowChangeEventHandler
        Public Event CompanyRowDeleted As CompanyRowChangeEventHandler
        Public Event CompanyRowDeleting As CompanyRowChangeEventHandler

        ''' <summary>
        ''' Attaches a row that was built with NewCompanyRow. The row must not already belong to a
        ''' table, and the Changing and Changed events fire with the Add action.
        ''' </summary>
        Public Overloads Sub AddCompanyRow(ByVal row As CompanyRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' The Int32 and Boolean parameters are value types, so this overload cannot store null in
        ''' those columns. Use NewCompanyRow, the SetXNull methods and the other overload for that.
        ''' A string longer than its column's MaxLength throws during assignment: for example, a
        ''' 21-character companyCode fails at the CompanyCode line, before the row is added.
        ''' </summary>
        Public Overloads Function AddCompanyRow(ByVal companyID As Int32, ByVal companyCode As String, ByVal companyName As String, ByVal companyAddress As String, ByVal suburbID As Int32, ByVal suburbName As String, ByVal suburbPostcode As String, ByVal stateID As Int32, ByVal stateName As String, ByVal companyTypeDesc As String, ByVal companyTruckRunNo As Int32, ByVal companyDeliveryPriority As Int32, ByVal companyCreditDays As String, ByVal companyInactive As Boolean) As CompanyRow
            ' NewRow returns a detached CompanyRow in which every column starts at its DBNull
            ' default.
            Dim rowCompanyRow As CompanyRow = CType(Me.NewRow, CompanyRow)
            ' Values are assigned by column name, so each name here must match a column that
            ' InitClass created.
            rowCompanyRow("CompanyID") = companyID
            rowCompanyRow("CompanyCode") = companyCode
            rowCompanyRow("CompanyName") = companyName
            rowCompanyRow("CompanyAddress") = companyAddress
            rowCompanyRow("SuburbID") = suburbID
            rowCompanyRow("SuburbName") = suburbName
            rowCompanyRow("SuburbPostcode") = suburbPostcode
            rowCompanyRow("StateID") = stateID
            rowCompanyRow("StateName") = stateName
            rowCompanyRow("CompanyTypeDesc") = companyTypeDesc
            rowCompanyRow("CompanyTruckRunNo") = companyTruckRunNo
            rowCompanyRow("CompanyDeliveryPriority") = companyDeliveryPriority
            rowCompanyRow("CompanyCreditDays") = companyCreditDays
            rowCompanyRow("CompanyInactive") = companyInactive
            ' Only at this point does the row join the table. If a RowChanging handler throws, the
            ' exception propagates and the row is not added.
            Me.Rows.Add(rowCompanyRow)
            Return rowCompanyRow
        End Function

        ''' <summary>
        ''' Enumerates the Rows collection directly. Rows in the Deleted state are included, and
        ''' reading their typed properties throws.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator()
        End Function

        ''' <summary>
        ''' Copies the schema only, without rows. The column fields are bound again by name on the
        ''' clone, so they point at the clone's own columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As CompanyDataTable = CType(MyBase.Clone, CompanyDataTable)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Finds each column by name. A name missing from the table leaves its field as Nothing,
        ''' and the typed accessors that use that column then fail.
        ''' </summary>
        Friend Sub InitVars()
            Me.columnCompanyID = MyBase.Columns("CompanyID")
            Me.columnCompanyCode = MyBase.Columns("CompanyCode")
            Me.columnCompanyName = MyBase.Columns("CompanyName")
            Me.columnCompanyAddress = MyBase.Columns("CompanyAddress")
            Me.columnSuburbID = MyBase.Columns("SuburbID")
            Me.columnSuburbName = MyBase.Columns("SuburbName")
            Me.columnSuburbPostcode = MyBase.Columns("SuburbPostcode")
            Me.columnStateID = MyBase.Columns("StateID")
            Me.columnStateName = MyBase.Columns("StateName")
            Me.columnCompanyTypeDesc = MyBase.Columns("CompanyTypeDesc")
            Me.columnCompanyTruckRunNo = MyBase.Columns("CompanyTruckRunNo")
            Me.columnCompanyDeliveryPriority = MyBase.Columns("CompanyDeliveryPriority")
            Me.columnCompanyCreditDays = MyBase.Columns("CompanyCreditDays")
            Me.columnCompanyInactive = MyBase.Columns("CompanyInactive")
        End Sub

        ''' <summary>
        ''' Defines the 14 columns in order; that order fixes their ordinal positions and the layout
        ''' of ItemArray. A second call on the same table throws DuplicateNameException, because the
        ''' column names already exist.
        ''' </summary>
        Public Sub InitClass()
            ' An empty expression makes this a stored column, not a computed one.
            ' MappingType.Element writes each value as a child element in XML output.
            Me.columnCompanyID = New DataColumn("CompanyID", GetType(System.Int32), "", MappingType.Element)
            Me.columnCompanyID.Caption = "Company ID"
            ' A DBNull default means that a row from NewCompanyRow holds null in every column, so
            ' the typed getters throw until each value is set.
            Me.columnCompanyID.DefaultValue = Convert.DBNull
            ' The extended properties are metadata strings only. The ReadOnly entry does not make
            ' the DataColumn read-only, and the AllowDBNulls entry does not change
            ' DataColumn.AllowDBNull.
            Me.columnCompanyID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyID.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnCompanyID.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyID.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnCompanyID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnCompanyID.ExtendedProperties.Add("Description", "Company ID")
            ' The Length string is not enforced. Only MaxLength is checked, and it is set on the
            ' string columns alone.
            Me.columnCompanyID.ExtendedProperties.Add("Length", "5")
            Me.columnCompanyID.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyID.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnCompanyID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyID.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyID.ExtendedProperties.Add("Deklarit.InternalName", "CompanyID")
            Me.Columns.Add(Me.columnCompanyID)
            Me.columnCompanyCode = New DataColumn("CompanyCode", GetType(System.String), "", MappingType.Element)
            Me.columnCompanyCode.Caption = "Company Code"
            ' MaxLength 20 matches the Length entry. Assigning a 21-character code throws
            ' ArgumentException and keeps the old value.
            Me.columnCompanyCode.MaxLength = 20
            Me.columnCompanyCode.DefaultValue = Convert.DBNull
            Me.columnCompanyCode.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyCode.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyCode.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyCode.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnCompanyCode.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyCode.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnCompanyCode.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnCompanyCode.ExtendedProperties.Add("Description", "Company Code")
            Me.columnCompanyCode.ExtendedProperties.Add("Length", "20")
            Me.columnCompanyCode.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyCode.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnCompanyCode.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyCode.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyCode.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyCode.ExtendedProperties.Add("Deklarit.InternalName", "CompanyCode")
            Me.Columns.Add(Me.columnCompanyCode)
            Me.columnCompanyName = New DataColumn("CompanyName", GetType(System.String), "", MappingType.Element)
            Me.columnCompanyName.Caption = "Company Name"
            Me.columnCompanyName.MaxLength = 50
            Me.columnCompanyName.DefaultValue = Convert.DBNull
            Me.columnCompanyName.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyName.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyName.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyName.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnCompanyName.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyName.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnCompanyName.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnCompanyName.ExtendedProperties.Add("Description", "Company Name")
            Me.columnCompanyName.ExtendedProperties.Add("Length", "50")
            Me.columnCompanyName.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyName.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnCompanyName.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyName.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyName.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyName.ExtendedProperties.Add("Deklarit.InternalName", "CompanyName")
            Me.Columns.Add(Me.columnCompanyName)
            Me.columnCompanyAddress = New DataColumn("CompanyAddress", GetType(System.String), "", MappingType.Element)
            Me.columnCompanyAddress.Caption = "Company Address"
            ' At 200 characters, the address allows the longest text of any column.
            Me.columnCompanyAddress.MaxLength = 200
            Me.columnCompanyAddress.DefaultValue = Convert.DBNull
            Me.columnCompanyAddress.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyAddress.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyAddress.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyAddress.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnCompanyAddress.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyAddress.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnCompanyAddress.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnCompanyAddress.ExtendedProperties.Add("Description", "Company Address")
            Me.columnCompanyAddress.ExtendedProperties.Add("Length", "200")
            Me.columnCompanyAddress.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyAddress.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnCompanyAddress.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyAddress.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyAddress.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyAddress.ExtendedProperties.Add("Deklarit.InternalName", "CompanyAddress")
            Me.Columns.Add(Me.columnCompanyAddress)
            Me.columnSuburbID = New DataColumn("SuburbID", GetType(System.Int32), "", MappingType.Element)
            Me.columnSuburbID.Caption = "Suburb ID"
            Me.columnSuburbID.DefaultValue = Convert.DBNull
            Me.columnSuburbID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnSuburbID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnSuburbID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnSuburbID.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnSuburbID.ExtendedProperties.Add("IsKey", "false")
            Me.columnSuburbID.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnSuburbID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnSuburbID.ExtendedProperties.Add("Description", "Suburb ID")
            Me.columnSuburbID.ExtendedProperties.Add("Length", "5")
            Me.columnSuburbID.ExtendedProperties.Add("Decimals", "0")
            Me.columnSuburbID.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnSuburbID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnSuburbID.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnSuburbID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnSuburbID.ExtendedProperties.Add("Deklarit.InternalName", "SuburbID")
            Me.Columns.Add(Me.columnSuburbID)
            Me.columnSuburbName = New DataColumn("SuburbName", GetType(System.String), "", MappingType.Element)
            Me.columnSuburbName.Caption = "Suburb Name"
            Me.columnSuburbName.MaxLength = 50
            Me.columnSuburbName.DefaultValue = Convert.DBNull
            Me.columnSuburbName.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnSuburbName.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnSuburbName.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnSuburbName.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnSuburbName.ExtendedProperties.Add("IsKey", "false")
            Me.columnSuburbName.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnSuburbName.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnSuburbName.ExtendedProperties.Add("Description", "Suburb Name")
            Me.columnSuburbName.ExtendedProperties.Add("Length", "50")
            Me.columnSuburbName.ExtendedProperties.Add("Decimals", "0")
            Me.columnSuburbName.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnSuburbName.ExtendedProperties.Add("IsInReader", "true")
            Me.columnSuburbName.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnSuburbName.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnSuburbName.ExtendedProperties.Add("Deklarit.InternalName", "SuburbName")
            Me.Columns.Add(Me.columnSuburbName)
            ' Postcode is stored as text, so leading zeros survive: 0800 stays 0800 rather than
            ' becoming 800.
            Me.columnSuburbPostcode = New DataColumn("SuburbPostcode", GetType(System.String), "", MappingType.Element)
            Me.columnSuburbPostcode.Caption = "Suburb Postcode"
            Me.columnSuburbPostcode.MaxLength = 10
            Me.columnSuburbPostcode.DefaultValue = Convert.DBNull
            Me.columnSuburbPostcode.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnSuburbPostcode.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnSuburbPostcode.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnSuburbPostcode.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnSuburbPostcode.ExtendedProperties.Add("IsKey", "false")
            Me.columnSuburbPostcode.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnSuburbPostcode.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnSuburbPostcode.ExtendedProperties.Add("Description", "Suburb Postcode")
            Me.columnSuburbPostcode.ExtendedProperties.Add("Length", "10")
            Me.columnSuburbPostcode.ExtendedProperties.Add("Decimals", "0")
            Me.columnSuburbPostcode.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnSuburbPostcode.ExtendedProperties.Add("IsInReader", "true")
            Me.columnSuburbPostcode.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnSuburbPostcode.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnSuburbPostcode.ExtendedProperties.Add("Deklarit.InternalName", "SuburbPostcode")
            Me.Columns.Add(Me.columnSuburbPostcode)
            ' StateID is an Int32 like SuburbID, and stores a number only, not the state's name.
            Me.columnStateID = New DataColumn("StateID", GetType(System.Int32), "", MappingType.Element)
            Me.columnStateID.Caption = "State ID"
            Me.columnStateID.DefaultValue = Convert.DBNull
            Me.columnStateID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnStateID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnStateID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnStateID.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnStateID.ExtendedProperties.Add("IsKey", "false")
            Me.columnStateID.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnStateID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnStateID.ExtendedProperties.Add("Description", "State ID")
            Me.columnStateID.ExtendedProperties.Add("Length", "5")
            Me.columnStateID.ExtendedProperties.Add("Decimals", "0")
            Me.columnStateID.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnStateID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnStateID.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnStateID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnStateID.ExtendedProperties.Add("Deklarit.InternalName", "StateID")
            Me.Columns.Add(Me.columnStateID)
            Me.columnStateName = New DataColumn("StateName", GetType(System.String), "", MappingType.Element)
            Me.columnStateName.Caption = "State Name"
            Me.columnStateName.MaxLength = 50
            Me.columnStateName.DefaultValue = Convert.DBNull
            Me.columnStateName.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnStateName.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnStateName.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnStateName.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnStateName.ExtendedProperties.Add("IsKey", "false")
            Me.columnStateName.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnStateName.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnStateName.ExtendedProperties.Add("Description", "State Name")
            Me.columnStateName.ExtendedProperties.Add("Length", "50")
            Me.columnStateName.ExtendedProperties.Add("Decimals", "0")
            Me.columnStateName.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnStateName.ExtendedProperties.Add("IsInReader", "true")
            Me.columnStateName.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnStateName.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnStateName.ExtendedProperties.Add("Deklarit.InternalName", "StateName")
            Me.Columns.Add(Me.columnStateName)
            Me.columnCompanyTypeDesc = New DataColumn("CompanyTypeDesc", GetType(System.String), "", MappingType.Element)
            Me.columnCompanyTypeDesc.Caption = "Company Type Desc"
            Me.columnCompanyTypeDesc.MaxLength = 50
            Me.columnCompanyTypeDesc.DefaultValue = Convert.DBNull
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("Description", "Company Type Desc")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("Length", "50")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("Deklarit.InternalName", "CompanyTypeDesc")
            Me.Columns.Add(Me.columnCompanyTypeDesc)
            ' The run number is an Int32, so runs compare numerically.
            Me.columnCompanyTruckRunNo = New DataColumn("CompanyTruckRunNo", GetType(System.Int32), "", MappingType.Element)
            Me.columnCompanyTruckRunNo.Caption = "Company Truck Run No"
            Me.columnCompanyTruckRunNo.DefaultValue = Convert.DBNull
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("Description", "Company Truck Run No")
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("Length", "5")
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("Deklarit.InternalName", "CompanyTruckRunNo")
            Me.Columns.Add(Me.columnCompanyTruckRunNo)
            ' Priority is an Int32, so sorting by it is numeric: 2 comes before 10.
            Me.columnCompanyDeliveryPriority = New DataColumn("CompanyDeliveryPriority", GetType(System.Int32), "", MappingType.Element)
            Me.columnCompanyDeliveryPriority.Caption = "Company Delivery Priority"
            Me.columnCompanyDeliveryPriority.DefaultValue = Convert.DBNull
            Me.columnCompanyDeliveryPriority.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyDeliveryPriority.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyDeliveryPriority.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyDeliveryPriority.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnCompanyDeliveryPriority.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyDeliveryPriority.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnCompanyDeliveryPriority.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnCompanyDeliveryPriority.ExtendedProperties.Add("Description", "Company Delivery Priority")
            Me.columnCompanyDeliveryPriority.ExtendedProperties.Add("Length", "5")
            Me.columnCompanyDeliveryPriority.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyDeliveryPriority.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnCompanyDeliveryPriority.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyDeliveryPriority.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyDeliveryPriority.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyDeliveryPriority.ExtendedProperties.Add("Deklarit.InternalName", "CompanyDeliveryPriority")
            Me.Columns.Add(Me.columnCompanyDeliveryPriority)
            ' Credit days are stored as text up to 50 characters. Sorting therefore compares
            ' strings, putting 10 before 9, and numeric use needs an explicit conversion.
            Me.columnCompanyCreditDays = New DataColumn("CompanyCreditDays", GetType(System.String), "", MappingType.Element)
            Me.columnCompanyCreditDays.Caption = "Company Credit Days"
            Me.columnCompanyCreditDays.MaxLength = 50
            Me.columnCompanyCreditDays.DefaultValue = Convert.DBNull
            Me.columnCompanyCreditDays.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyCreditDays.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyCreditDays.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyCreditDays.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnCompanyCreditDays.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyCreditDays.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnCompanyCreditDays.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnCompanyCreditDays.ExtendedProperties.Add("Description", "Company Credit Days")
            Me.columnCompanyCreditDays.ExtendedProperties.Add("Length", "50")
            Me.columnCompanyCreditDays.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyCreditDays.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnCompanyCreditDays.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyCreditDays.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyCreditDays.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyCreditDays.ExtendedProperties.Add("Deklarit.InternalName", "CompanyCreditDays")
            Me.Columns.Add(Me.columnCompanyCreditDays)
            ' A Boolean column that defaults to DBNull has three states: True, False and null. A
            ' null value is not the same as False.
            Me.columnCompanyInactive = New DataColumn("CompanyInactive", GetType(System.Boolean), "", MappingType.Element)
            Me.columnCompanyInactive.Caption = "Company Inactive"
            Me.columnCompanyInactive.DefaultValue = Convert.DBNull
            Me.columnCompanyInactive.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyInactive.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyInactive.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyInactive.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnCompanyInactive.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyInactive.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnCompanyInactive.ExtendedProperties.Add("DeklaritType", "boolean")
            Me.columnCompanyInactive.ExtendedProperties.Add("Description", "Company Inactive")
            Me.columnCompanyInactive.ExtendedProperties.Add("Length", "1")
            Me.columnCompanyInactive.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyInactive.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnCompanyInactive.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyInactive.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyInactive.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyInactive.ExtendedProperties.Add("Deklarit.InternalName", "CompanyInactive")
            ' CompanyInactive is added last, so it sits at ordinal 13, the final position in
            ' ItemArray.
            Me.Columns.Add(Me.columnCompanyInactive)

            ' Add extended properties
            Me.ExtendedProperties.Add("ParentLvl", "")
            ' Table-level extended properties are descriptive strings, as they are on the columns.
            Me.ExtendedProperties.Add("Description", "Company")
        End Sub

        ''' <summary>
        ''' The returned row is detached. It joins the table only through AddCompanyRow(row), which
        ''' allows some columns to be left null.
        ''' </summary>
        Public Function NewCompanyRow() As CompanyRow
            Return CType(Me.NewRow, CompanyRow)
        End Function

        ''' <summary>
        ''' DataTable calls this whenever it creates a row, whether through NewRow, Merge or
        ''' deserialization. That is why the casts to CompanyRow in the indexer and event overrides
        ''' always succeed.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New CompanyRow(builder)
        End Function

        ''' <summary>
        ''' Lets DataTable create typed row arrays. The arrays it builds, such as the results of
        ''' Select, can then be cast to CompanyRow().
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(CompanyRow)
        End Function

        ''' <summary>
        ''' The base handler runs first; the typed event is raised only when it has subscribers.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not Me.CompanyRowChangedEvent Is Nothing) Then
                RaiseEvent CompanyRowChanged(Me, New CompanyRowChangeEvent(CType(e.Row, CompanyRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Runs before a change is committed. A typed handler that throws aborts the pending add or
        ''' edit, because the exception propagates out of the operation.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not Me.CompanyRowChangingEvent Is Nothing) Then
                RaiseEvent CompanyRowChanging(Me, New CompanyRowChangeEvent(CType(e.Row, CompanyRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Fires after a row is marked Deleted. The row's current values can no longer be read at
        ''' this point, so handlers should use only its identity or its original version.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not Me.CompanyRowDeletedEvent Is Nothing) Then
                RaiseEvent CompanyRowDeleted(Me, New CompanyRowChangeEvent(CType(e.Row, CompanyRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Fires before a deletion, for both DataRow.Delete and RemoveCompanyRow.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not Me.CompanyRowDeletingEvent Is Nothing) Then
                RaiseEvent CompanyRowDeleting(Me, New CompanyRowChangeEvent(CType(e.Row, CompanyRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Removes the row from the collection at once, instead of leaving it in the Deleted state.
        ''' It throws if the row does not belong to this table.
        ''' </summary>
        Public Sub RemoveCompanyRow(ByVal row As CompanyRow)
            Me.Rows.Remove(row)
        End Sub

    End Class


    ''' <summary>
    ''' Typed row of the Company table.
    ''' </summary>
    Public Class CompanyRow
        Inherits DataRow

        ''' <summary>
        ''' The owning typed table, captured once when the row is built. Every accessor reaches its
        ''' column through this reference.
        ''' </summary>
        Public tableCompany As CompanyDataTable

        ''' <summary>
        ''' Rows are created only through NewRowFromBuilder, so Me.Table is always the
        ''' CompanyDataTable that built the row, and the cast holds.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.tableCompany = CType(Me.Table, CompanyDataTable)
        End Sub

        ''' <summary>
        ''' Each typed getter follows the same pattern. It reads the current value, and when the
        ''' value is DBNull the failed cast becomes a StrongTypingException. Call the matching
        ''' IsXNull method first whenever a column may be null.
        ''' </summary>
        Public Property CompanyID() As Int32
            Get
                Try
                    Return CType(MyBase.Item(Me.tableCompany.CompanyIDColumn), Int32)
                Catch e As InvalidCastException
                    ' The original InvalidCastException is kept as the inner exception.
                    Throw New StrongTypingException("Cannot get value CompanyID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Int32)
                ' Stores the value as boxed. For a row attached to a table, this raises the
                ' Changing and Changed events with the Change action.
                MyBase.Item(Me.tableCompany.CompanyIDColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' True for any column never assigned since NewCompanyRow, because every column defaults to
        ''' DBNull.
        ''' </summary>
        Public Function IsCompanyIDNull() As Boolean
            Return Me.IsNull(Me.tableCompany.CompanyIDColumn)
        End Function

        ''' <summary>
        ''' For the Int32, String and Boolean accessors alike, SetXNull is the way to store null.
        ''' The Int32 and Boolean setters take value types and cannot store it themselves.
        ''' </summary>
        Public Sub SetCompanyIDNull()
            MyBase.Item(Me.tableCompany.CompanyIDColumn) = Convert.DBNull
        End Sub

        Public Property CompanyCode() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableCompany.CompanyCodeColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyCode because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' Values longer than 20 characters throw ArgumentException because of the column's
                ' MaxLength, and the stored value is left unchanged.
                MyBase.Item(Me.tableCompany.CompanyCodeColumn) = Value
            End Set
        End Property

        Public Function IsCompanyCodeNull() As Boolean
            Return Me.IsNull(Me.tableCompany.CompanyCodeColumn)
        End Function

        Public Sub SetCompanyCodeNull()
            MyBase.Item(Me.tableCompany.CompanyCodeColumn) = Convert.DBNull
        End Sub

        Public Property CompanyName() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableCompany.CompanyNameColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyName because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableCompany.CompanyNameColumn) = Value
            End Set
        End Property

        Public Function IsCompanyNameNull() As Boolean
            Return Me.IsNull(Me.tableCompany.CompanyNameColumn)
        End Function

        Public Sub SetCompanyNameNull()
            MyBase.Item(Me.tableCompany.CompanyNameColumn) = Convert.DBNull
        End Sub

        Public Property CompanyAddress() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableCompany.CompanyAddressColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyAddress because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' The limit here is 200 characters. A longer address throws, and the old value is
                ' kept.
                MyBase.Item(Me.tableCompany.CompanyAddressColumn) = Value
            End Set
        End Property

        Public Function IsCompanyAddressNull() As Boolean
            Return Me.IsNull(Me.tableCompany.CompanyAddressColumn)
        End Function

        Public Sub SetCompanyAddressNull()
            MyBase.Item(Me.tableCompany.CompanyAddressColumn) = Convert.DBNull
        End Sub

        Public Property SuburbID() As Int32
            Get
                Try
                    Return CType(MyBase.Item(Me.tableCompany.SuburbIDColumn), Int32)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value SuburbID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Int32)
                MyBase.Item(Me.tableCompany.SuburbIDColumn) = Value
            End Set
        End Property

        Public Function IsSuburbIDNull() As Boolean
            Return Me.IsNull(Me.tableCompany.SuburbIDColumn)
        End Function

        Public Sub SetSuburbIDNull()
            MyBase.Item(Me.tableCompany.SuburbIDColumn) = Convert.DBNull
        End Sub

        Public Property SuburbName() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableCompany.SuburbNameColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value SuburbName because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableCompany.SuburbNameColumn) = Value
            End Set
        End Property

        Public Function IsSuburbNameNull() As Boolean
            Return Me.IsNull(Me.tableCompany.SuburbNameColumn)
        End Function

        Public Sub SetSuburbNameNull()
            MyBase.Item(Me.tableCompany.SuburbNameColumn) = Convert.DBNull
        End Sub

        Public Property SuburbPostcode() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableCompany.SuburbPostcodeColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value SuburbPostcode because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' Postcode values are limited to 10 characters and are kept exactly as given,
                ' leading zeros included.
                MyBase.Item(Me.tableCompany.SuburbPostcodeColumn) = Value
            End Set
        End Property

        Public Function IsSuburbPostcodeNull() As Boolean
            Return Me.IsNull(Me.tableCompany.SuburbPostcodeColumn)
        End Function

        Public Sub SetSuburbPostcodeNull()
            MyBase.Item(Me.tableCompany.SuburbPostcodeColumn) = Convert.DBNull
        End Sub

        Public Property StateID() As Int32
            Get
                Try
                    Return CType(MyBase.Item(Me.tableCompany.StateIDColumn), Int32)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value StateID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Int32)
                MyBase.Item(Me.tableCompany.StateIDColumn) = Value
            End Set
        End Property

        Public Function IsStateIDNull() As Boolean
            Return Me.IsNull(Me.tableCompany.StateIDColumn)
        End Function

        Public Sub SetStateIDNull()
            MyBase.Item(Me.tableCompany.StateIDColumn) = Convert.DBNull
        End Sub

        Public Property StateName() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableCompany.StateNameColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value StateName because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableCompany.StateNameColumn) = Value
            End Set
        End Property

        Public Function IsStateNameNull() As Boolean
            Return Me.IsNull(Me.tableCompany.StateNameColumn)
        End Function

        Public Sub SetStateNameNull()
            MyBase.Item(Me.tableCompany.StateNameColumn) = Convert.DBNull
        End Sub

        Public Property CompanyTypeDesc() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableCompany.CompanyTypeDescColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyTypeDesc because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableCompany.CompanyTypeDescColumn) = Value
            End Set
        End Property

        Public Function IsCompanyTypeDescNull() As Boolean
            Return Me.IsNull(Me.tableCompany.CompanyTypeDescColumn)
        End Function

        Public Sub SetCompanyTypeDescNull()
            MyBase.Item(Me.tableCompany.CompanyTypeDescColumn) = Convert.DBNull
        End Sub

        Public Property CompanyTruckRunNo() As Int32
            Get
                Try
                    Return CType(MyBase.Item(Me.tableCompany.CompanyTruckRunNoColumn), Int32)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyTruckRunNo because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Int32)
                MyBase.Item(Me.tableCompany.CompanyTruckRunNoColumn) = Value
            End Set
        End Property

        Public Function IsCompanyTruckRunNoNull() As Boolean
            Return Me.IsNull(Me.tableCompany.CompanyTruckRunNoColumn)
        End Function

        Public Sub SetCompanyTruckRunNoNull()
            MyBase.Item(Me.tableCompany.CompanyTruckRunNoColumn) = Convert.DBNull
        End Sub

        Public Property CompanyDeliveryPriority() As Int32
            Get
                Try
                    ' Priority reads back as an Int32 and throws StrongTypingException when it is
                    ' null.
                    Return CType(MyBase.Item(Me.tableCompany.CompanyDeliveryPriorityColumn), Int32)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyDeliveryPriority because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Int32)
                MyBase.Item(Me.tableCompany.CompanyDeliveryPriorityColumn) = Value
            End Set
        End Property

        Public Function IsCompanyDeliveryPriorityNull() As Boolean
            Return Me.IsNull(Me.tableCompany.CompanyDeliveryPriorityColumn)
        End Function

        Public Sub SetCompanyDeliveryPriorityNull()
            MyBase.Item(Me.tableCompany.CompanyDeliveryPriorityColumn) = Convert.DBNull
        End Sub

        Public Property CompanyCreditDays() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableCompany.CompanyCreditDaysColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyCreditDays because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' Credit days are set as text up to 50 characters. No check is made that the text
                ' is numeric.
                MyBase.Item(Me.tableCompany.CompanyCreditDaysColumn) = Value
            End Set
        End Property

        Public Function IsCompanyCreditDaysNull() As Boolean
            Return Me.IsNull(Me.tableCompany.CompanyCreditDaysColumn)
        End Function

        Public Sub SetCompanyCreditDaysNull()
            MyBase.Item(Me.tableCompany.CompanyCreditDaysColumn) = Convert.DBNull
        End Sub

        Public Property CompanyInactive() As Boolean
            Get
                Try
                    ' Reading a null Inactive value throws instead of returning False. Check
                    ' IsCompanyInactiveNull to tell null apart from False.
                    Return CType(MyBase.Item(Me.tableCompany.CompanyInactiveColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyInactive because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                MyBase.Item(Me.tableCompany.CompanyInactiveColumn) = Value
            End Set
        End Property

        Public Function IsCompanyInactiveNull() As Boolean
            Return Me.IsNull(Me.tableCompany.CompanyInactiveColumn)
        End Function

        Public Sub SetCompanyInactiveNull()
            MyBase.Item(Me.tableCompany.CompanyInactiveColumn) = Convert.DBNull
        End Sub

    End Class


    ''' <summary>
    ''' Event data carrying the typed row and the action that raised the event.
    ''' </summary>
    Public Class CompanyRowChangeEvent
        Inherits EventArgs

        ''' <summary>
        ''' These public fields hold the same values as the Row and Action properties below.
        ''' </summary>
        Public eventRow As CompanyRow
        Public eventAction As DataRowAction

        ''' <summary>
        ''' Created by the table's OnRow overrides, using the row and the action taken from the base
        ''' event arguments.
        ''' </summary>
        Public Sub New(ByVal row As CompanyRow, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As CompanyRow
            Get
                Return Me.eventRow
            End Get
        End Property

        ''' <summary>
        ''' The action reported by the base event, for example Add for AddCompanyRow and Delete for
        ''' a deletion.
        ''' </summary>
        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Handler signature for the typed row events. The table passes itself as sender.
    ''' </summary>
    Public Delegate Sub CompanyRowChangeEventHandler(ByVal sender As Object, ByVal e As CompanyRowChangeEvent)

End Class
