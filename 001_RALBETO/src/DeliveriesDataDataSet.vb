Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Runtime.Serialization
Imports System.Xml

''' <summary>
''' Read-only DataSet of DeliveriesDataDataAdapter: the Delivery and OrdersDetails tables, with no
''' relation between them.
''' </summary>
<Serializable()> _
Public Class DeliveriesDataDataSet
    Inherits DataSet

    ''' <summary>
    ''' Cached typed reference to the Delivery table in Tables. InitClass sets it for a new
    ''' instance, and InitVars rebinds it by name after Clone, XML reads and deserialization. It is
    ''' Nothing when the loaded data had no Delivery table.
    ''' </summary>
    Public tableDelivery As DeliveryDataTable
    ''' <summary>
    ''' Cached typed reference to the OrdersDetails table, kept in step with Tables by InitClass and
    ''' InitVars in the same way as tableDelivery.
    ''' </summary>
    Public tableOrdersDetails As OrdersDetailsDataTable

    ''' <summary>
    ''' Content visibility makes designers serialize the table's contents rather than try to assign
    ''' the property, which has no setter.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Delivery() As DeliveryDataTable
        Get
            ' Returns the cached field rather than looking it up in Tables, so it is only as
            ' current as the last InitClass or InitVars call.
            Return tableDelivery
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property OrdersDetails() As OrdersDetailsDataTable
        Get
            Return tableOrdersDetails
        End Get
    End Property

    ''' <summary>
    ''' A new instance gets both typed tables with their columns from InitClass, and both start with
    ''' no rows.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitClass()
    End Sub

    ''' <summary>
    ''' The schema is written from the live tables, so it reflects whatever columns they hold when
    ''' this is called.
    ''' </summary>
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        ' The schema is written into memory and parsed back to turn it into an XmlSchema object.
        Dim stream As IO.MemoryStream = New IO.MemoryStream
        ' A Nothing encoding makes the XmlTextWriter emit UTF-8.
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        ' Writing leaves the stream at its end, so without rewinding to 0 the reader would find no
        ' content to parse.
        stream.Position = 0
        ' With a Nothing validation handler, schema errors raise exceptions instead of being
        ' reported to a callback.
        GetSchemaSerializable = System.Xml.Schema.XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        ' Reset clears the existing tables, so the incoming XML replaces the contents.
        Reset()
        ' The XML is first read into a plain untyped DataSet, which takes the schema from the XML
        ' and holds the rows.
        Dim ds As DataSet = New DataSet
        ds.ReadXml(reader)
        ' Typed shells are added under the same names before Merge, so Merge fills these typed
        ' tables instead of adding plain DataTables. A table absent from the XML is simply not
        ' created.
        If (Not ds.Tables("Delivery") Is Nothing) Then
            Me.Tables.Add(New DeliveryDataTable(ds.Tables("Delivery")))
        End If
        If (Not ds.Tables("OrdersDetails") Is Nothing) Then
            Me.Tables.Add(New OrdersDetailsDataTable(ds.Tables("OrdersDetails")))
        End If
        ' Data set settings come from the incoming XML, so the loaded instance keeps the XML's
        ' name, namespace and culture rather than the ones InitClass set.
        Me.DataSetName = ds.DataSetName
        Me.Prefix = ds.Prefix
        Me.Namespace = ds.Namespace
        Me.Locale = ds.Locale
        Me.CaseSensitive = ds.CaseSensitive
        Me.EnforceConstraints = ds.EnforceConstraints
        ' MissingSchemaAction.Add creates the columns in the empty typed shells and copies the
        ' rows. With preserveChanges False, incoming values overwrite existing ones.
        Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
        ' Must follow Merge, because only now do the columns exist. Until it runs, the cached
        ' table and column fields still point at the tables that Reset removed.
        Me.InitVars()
    End Sub

    ''' <summary>
    ''' Deserialization constructor. With no explicit MyBase.New, the parameterless DataSet
    ''' constructor runs first and leaves no tables.
    ''' </summary>
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' The schema travels as an XML string under the key "XmlSchema" and carries no rows.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        ' With a schema, the tables are rebuilt from it. Without one, the fixed schema from
        ' InitClass is used instead.
        If (Not strSchema Is Nothing) Then
            Dim ds As DataSet = New DataSet()
            ' Only the schema is read here, so the Merge below adds columns but no rows.
            ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
            ' Same shell-then-Merge order as ReadXmlSerializable, so the schema's columns land in
            ' typed tables.
            If (Not ds.Tables("Delivery") Is Nothing) Then
                Me.Tables.Add(New DeliveryDataTable(ds.Tables("Delivery")))
            End If
            If (Not ds.Tables("OrdersDetails") Is Nothing) Then
                Me.Tables.Add(New OrdersDetailsDataTable(ds.Tables("OrdersDetails")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            Me.InitClass()
        End If
        ' Runs after the tables exist in either branch, because it loads the serialized rows into
        ' them.
        Me.GetSerializationData(info, context)
    End Sub

    ''' <summary>
    ''' Builds the fixed schema. The table names "Delivery" and "OrdersDetails" created here are the
    ''' names InitVars and the XML readers look up, so renaming either breaks those lookups.
    ''' </summary>
    Private Sub InitClass()
        ' DataSetName and Namespace become the root element name and namespace of the XML this
        ' data set writes.
        Me.DataSetName = "DeliveriesDataDataSet"
        Me.Namespace = "http://www.tempuri.org/DeliveriesData"
        Me.tableDelivery = New DeliveryDataTable()
        Me.Tables.Add(Me.tableDelivery)
        Me.tableOrdersDetails = New OrdersDetailsDataTable()
        Me.Tables.Add(Me.tableOrdersDetails)

        ' Add extended properties
        Me.ExtendedProperties.Add("DataAdapterName", "DeliveriesDataDataAdapter")
        ' These extended properties are string metadata stored with the data set, and nothing in
        ' this class reads them back.
        Me.ExtendedProperties.Add("DataSetName", "DeliveriesDataDataSet")
        Me.ExtendedProperties.Add("DataAdapterInterfaceName", "IDeliveriesDataDataAdapter")
        Me.ExtendedProperties.Add("ObjectName", "DeliveriesData")
        Me.ExtendedProperties.Add("ObjectDescription", "DeliveriesData")
        Me.ExtendedProperties.Add("ObjectType", "DataProvider")
        Me.ExtendedProperties.Add("ObjectPath", "\DataProviders")
        Me.ExtendedProperties.Add("NameSpace", "RALBETO")
    End Sub

    ''' <summary>
    ''' The base Clone copies the schema but not the rows. InitVars then points the clone's cached
    ''' fields at the clone's own tables, so its typed properties return those tables.
    ''' </summary>
    Public Overrides Function Clone() As DataSet
        Dim cln As DeliveriesDataDataSet = CType(MyBase.Clone, DeliveriesDataDataSet)
        cln.InitVars()
        Return cln
    End Function

    ''' <summary>
    ''' Friend so that Clone and the load paths can call it. It looks tables up by name and casts
    ''' them, so a same-named table that is a plain DataTable would make the CType throw
    ''' InvalidCastException.
    ''' </summary>
    Friend Sub InitVars()
        Me.tableDelivery = CType(MyBase.Tables("Delivery"), DeliveryDataTable)
        ' A missing table leaves the field Nothing and skips its column rebinding.
        If (Not Me.tableDelivery Is Nothing) Then
            Me.tableDelivery.InitVars()
        End If
        Me.tableOrdersDetails = CType(MyBase.Tables("OrdersDetails"), OrdersDetailsDataTable)
        If (Not Me.tableOrdersDetails Is Nothing) Then
            Me.tableOrdersDetails.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' Returning False keeps designers from writing out the Tables collection; InitClass rebuilds
    ''' the fixed tables instead.
    ''' </summary>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Likewise keeps the Relations collection out of designer serialization; this data set defines
    ''' none.
    ''' </summary>
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Found by reflection through the ShouldSerialize-plus-property-name convention, so it is used
    ''' even though nothing calls it by name. Returning False keeps the Delivery property out of
    ''' designer serialization.
    ''' </summary>
    Private Function ShouldSerializeDelivery() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Same convention, applied to the OrdersDetails property.
    ''' </summary>
    Private Function ShouldSerializeOrdersDetails() As Boolean
        Return False
    End Function


    ''' <summary>
    ''' Deliveries in the date range with their vehicle's plate. No key: every column may be null.
    ''' </summary>
    <Serializable()> _
    Public Class DeliveryDataTable
        Inherits DataTable
        Implements System.Collections.IEnumerable

        ''' <summary>
        ''' Column references set by InitClass for a new table or by InitVars after cloning or
        ''' deserialization. They are Nothing until one of those runs, and every typed row accessor
        ''' goes through them.
        ''' </summary>
        Public columnDeliveryID As DataColumn
        Public columnVehicleID As DataColumn
        Public columnDeliveryDate As DataColumn
        Public columnCarPlate As DataColumn

        ''' <summary>
        ''' The table name "Delivery" is the key under which the data set and InitVars find this
        ''' table.
        ''' </summary>
        Friend Sub New()
            MyBase.New("Delivery")
            InitClass()
        End Sub

        ''' <summary>
        ''' The base constructor restores columns and rows, then InitVars binds the column fields to
        ''' the restored columns.
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
            InitVars()
        End Sub

        ''' <summary>
        ''' Copies only table-level settings; columns and rows arrive later through Merge.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            ' table.DataSet is read without a check, so the source table must belong to a DataSet,
            ' as it does on both load paths.
            MyBase.New(table.TableName)
            ' A setting equal to the source data set's is left unset, so the table follows
            ' whichever data set it joins. Only an explicit override is carried over.
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by culture name. For example, a table in fr-FR inside an en-US
            ' data set keeps fr-FR, while an en-US table gets no explicit locale.
            If table.Locale.ToString <> table.DataSet.Locale.ToString Then
                Me.Locale = table.Locale
            End If
            If table.Namespace <> table.DataSet.Namespace Then
                Me.Namespace = table.Namespace
            End If
            ' Prefix, MinimumCapacity and DisplayExpression are copied as they are, with no
            ' comparison.
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
            Me.DisplayExpression = table.DisplayExpression
        End Sub

        ''' <summary>
        ''' Counts every row in Rows, including rows marked Deleted that AcceptChanges has not yet
        ''' removed.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Column accessors return the cached fields, so they give Nothing if InitClass or InitVars
        ''' has not bound the column.
        ''' </summary>
        Public ReadOnly Property DeliveryIDColumn() As DataColumn
            Get
                Return columnDeliveryID
            End Get
        End Property

        Public ReadOnly Property VehicleIDColumn() As DataColumn
            Get
                Return columnVehicleID
            End Get
        End Property

        Public ReadOnly Property DeliveryDateColumn() As DataColumn
            Get
                Return columnDeliveryDate
            End Get
        End Property

        Public ReadOnly Property CarPlateColumn() As DataColumn
            Get
                Return columnCarPlate
            End Get
        End Property

        ''' <summary>
        ''' Valid for indexes 0 to Count - 1; other indexes throw from the row collection. The cast
        ''' holds because NewRowFromBuilder makes every row of this table a DeliveryRow.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As DeliveryRow
            Get
                Return CType(Me.Rows(index), DeliveryRow)
            End Get
        End Property

        ''' <summary>
        ''' VB backs each event with a hidden field named after it plus "Event", which the OnRow
        ''' overrides test before raising.
        ''' </summary>
        Public Event DeliveryRowChanged As DeliveryRowChangeEventHandler
        Public Event DeliveryRowChanging As DeliveryRowChangeEventHandler
        Public Event DeliveryRowDeleted As DeliveryRowChangeEventHandler
        Public Event DeliveryRowDeleting As DeliveryRowChangeEventHandler

        ''' <summary>
        ''' The row must come from NewDeliveryRow on this same table and still be detached. Rows.Add
        ''' rejects a row of another table or one already added.
        ''' </summary>
        Public Overloads Sub AddDeliveryRow(ByVal row As DeliveryRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Values are set by column name before the row is added, so the Changing and Changed
        ''' events fire once, with the Add action, on the filled row.
        ''' </summary>
        Public Overloads Function AddDeliveryRow(ByVal deliveryID As Int32, ByVal vehicleID As Int32, ByVal deliveryDate As DateTime, ByVal carPlate As String) As DeliveryRow
            Dim rowDeliveryRow As DeliveryRow = CType(Me.NewRow, DeliveryRow)
            rowDeliveryRow("DeliveryID") = deliveryID
            rowDeliveryRow("VehicleID") = vehicleID
            rowDeliveryRow("DeliveryDate") = deliveryDate
            ' CarPlate has MaxLength 50, so a longer string throws here, before the row is added.
            rowDeliveryRow("CarPlate") = carPlate
            Me.Rows.Add(rowDeliveryRow)
            Return rowDeliveryRow
        End Function

        ''' <summary>
        ''' Yields the rows as Object, which lets For Each run over the table directly; each item is
        ''' a DeliveryRow.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator()
        End Function

        ''' <summary>
        ''' MyBase.Clone copies columns but not rows. InitVars then binds the clone's fields to its
        ''' own columns, so the clone's typed accessors read those columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As DeliveryDataTable = CType(MyBase.Clone, DeliveryDataTable)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Looks columns up by name, so a schema missing one leaves that field Nothing, and the
        ''' matching row property then fails.
        ''' </summary>
        Friend Sub InitVars()
            Me.columnDeliveryID = MyBase.Columns("DeliveryID")
            Me.columnVehicleID = MyBase.Columns("VehicleID")
            Me.columnDeliveryDate = MyBase.Columns("DeliveryDate")
            Me.columnCarPlate = MyBase.Columns("CarPlate")
        End Sub

        ''' <summary>
        ''' Public, but it adds columns unconditionally, so calling it on a table that already has
        ''' them throws DuplicateNameException. The columns are added in the order DeliveryID,
        ''' VehicleID, DeliveryDate, CarPlate, which fixes their positions in ItemArray.
        ''' </summary>
        Public Sub InitClass()
            Me.columnDeliveryID = New DataColumn("DeliveryID", GetType(System.Int32), "", MappingType.Element)
            Me.columnDeliveryID.Caption = "Delivery ID"
            ' A DBNull default makes every new row start with all four values null until they are
            ' set.
            Me.columnDeliveryID.DefaultValue = Convert.DBNull
            ' These extended properties are string metadata kept with the column, and nothing in
            ' this file checks them. For example, a DeliveryID of 123456 is accepted despite
            ' "Length" 5.
            Me.columnDeliveryID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnDeliveryID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnDeliveryID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnDeliveryID.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnDeliveryID.ExtendedProperties.Add("IsKey", "false")
            Me.columnDeliveryID.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnDeliveryID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnDeliveryID.ExtendedProperties.Add("Description", "Delivery ID")
            Me.columnDeliveryID.ExtendedProperties.Add("Length", "5")
            Me.columnDeliveryID.ExtendedProperties.Add("Decimals", "0")
            Me.columnDeliveryID.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnDeliveryID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnDeliveryID.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnDeliveryID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnDeliveryID.ExtendedProperties.Add("Deklarit.InternalName", "DeliveryID")
            Me.Columns.Add(Me.columnDeliveryID)
            Me.columnVehicleID = New DataColumn("VehicleID", GetType(System.Int32), "", MappingType.Element)
            Me.columnVehicleID.Caption = "Vehicle ID"
            Me.columnVehicleID.DefaultValue = Convert.DBNull
            Me.columnVehicleID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnVehicleID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnVehicleID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnVehicleID.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnVehicleID.ExtendedProperties.Add("IsKey", "false")
            Me.columnVehicleID.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnVehicleID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnVehicleID.ExtendedProperties.Add("Description", "Vehicle ID")
            Me.columnVehicleID.ExtendedProperties.Add("Length", "5")
            Me.columnVehicleID.ExtendedProperties.Add("Decimals", "0")
            Me.columnVehicleID.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnVehicleID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnVehicleID.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnVehicleID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnVehicleID.ExtendedProperties.Add("Deklarit.InternalName", "VehicleID")
            Me.Columns.Add(Me.columnVehicleID)
            Me.columnDeliveryDate = New DataColumn("DeliveryDate", GetType(System.DateTime), "", MappingType.Element)
            Me.columnDeliveryDate.Caption = "Delivery Date"
            Me.columnDeliveryDate.DefaultValue = Convert.DBNull
            Me.columnDeliveryDate.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnDeliveryDate.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnDeliveryDate.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnDeliveryDate.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnDeliveryDate.ExtendedProperties.Add("IsKey", "false")
            Me.columnDeliveryDate.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnDeliveryDate.ExtendedProperties.Add("DeklaritType", "datetime")
            Me.columnDeliveryDate.ExtendedProperties.Add("Description", "Delivery Date")
            Me.columnDeliveryDate.ExtendedProperties.Add("Length", "8")
            Me.columnDeliveryDate.ExtendedProperties.Add("Decimals", "0")
            Me.columnDeliveryDate.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnDeliveryDate.ExtendedProperties.Add("IsInReader", "true")
            Me.columnDeliveryDate.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnDeliveryDate.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnDeliveryDate.ExtendedProperties.Add("Deklarit.InternalName", "DeliveryDate")
            Me.Columns.Add(Me.columnDeliveryDate)
            Me.columnCarPlate = New DataColumn("CarPlate", GetType(System.String), "", MappingType.Element)
            Me.columnCarPlate.Caption = "Car Plate"
            ' The only length limit that the DataColumn itself enforces in this table.
            Me.columnCarPlate.MaxLength = 50
            Me.columnCarPlate.DefaultValue = Convert.DBNull
            Me.columnCarPlate.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCarPlate.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCarPlate.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCarPlate.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnCarPlate.ExtendedProperties.Add("IsKey", "false")
            Me.columnCarPlate.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnCarPlate.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnCarPlate.ExtendedProperties.Add("Description", "Car Plate")
            Me.columnCarPlate.ExtendedProperties.Add("Length", "50")
            Me.columnCarPlate.ExtendedProperties.Add("Decimals", "0")
            Me.columnCarPlate.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnCarPlate.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCarPlate.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCarPlate.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCarPlate.ExtendedProperties.Add("Deklarit.InternalName", "CarPlate")
            Me.Columns.Add(Me.columnCarPlate)

            ' Add extended properties
            Me.ExtendedProperties.Add("ParentLvl", "")
            ' Table-level metadata: an empty parent level and a description equal to the table
            ' name.
            Me.ExtendedProperties.Add("Description", "Delivery")
        End Sub

        ''' <summary>
        ''' Returns a detached typed row with all values DBNull. It belongs to no collection until
        ''' it is passed to AddDeliveryRow.
        ''' </summary>
        Public Function NewDeliveryRow() As DeliveryRow
            Return CType(Me.NewRow, DeliveryRow)
        End Function

        ''' <summary>
        ''' The base calls this for every row it creates, whether through NewRow, Merge or a load,
        ''' which is why the casts to DeliveryRow elsewhere hold.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New DeliveryRow(builder)
        End Function

        ''' <summary>
        ''' Tells the base which row type to use when it allocates typed row arrays.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(DeliveryRow)
        End Function

        ''' <summary>
        ''' The base handler runs first; the typed event is raised only when it has subscribers.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not Me.DeliveryRowChangedEvent Is Nothing) Then
                RaiseEvent DeliveryRowChanged(Me, New DeliveryRowChangeEvent(CType(e.Row, DeliveryRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' An exception thrown by a Changing handler propagates out of this call and stops the
        ''' pending change.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not Me.DeliveryRowChangingEvent Is Nothing) Then
                RaiseEvent DeliveryRowChanging(Me, New DeliveryRowChangeEvent(CType(e.Row, DeliveryRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not Me.DeliveryRowDeletedEvent Is Nothing) Then
                RaiseEvent DeliveryRowDeleted(Me, New DeliveryRowChangeEvent(CType(e.Row, DeliveryRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' During Deleting the row can still be read. By OnRowDeleted its current values are gone,
        ''' and the typed getters throw DeletedRowInaccessibleException.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not Me.DeliveryRowDeletingEvent Is Nothing) Then
                RaiseEvent DeliveryRowDeleting(Me, New DeliveryRowChangeEvent(CType(e.Row, DeliveryRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Takes the row out of the table at once, with no Deleted state kept, unlike
        ''' DataRow.Delete.
        ''' </summary>
        Public Sub RemoveDeliveryRow(ByVal row As DeliveryRow)
            Me.Rows.Remove(row)
        End Sub

    End Class


    ''' <summary>
    ''' Typed row of the Delivery table.
    ''' </summary>
    Public Class DeliveryRow
        Inherits DataRow

        ''' <summary>
        ''' The owning table, cast once at construction; every typed accessor takes its column
        ''' object from it.
        ''' </summary>
        Public tableDelivery As DeliveryDataTable

        ''' <summary>
        ''' Reached only through the table's NewRowFromBuilder, so Me.Table is a DeliveryDataTable
        ''' and the cast holds.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.tableDelivery = CType(Me.Table, DeliveryDataTable)
        End Sub

        Public Property DeliveryID() As Int32
            Get
                ' Casting DBNull to Int32 throws InvalidCastException, which is rewrapped as
                ' StrongTypingException, so callers should test IsDeliveryIDNull first.
                Try
                    Return CType(MyBase.Item(Me.tableDelivery.DeliveryIDColumn), Int32)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value DeliveryID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Int32)
                ' Any Int32 is accepted, including values wider than the "Length" metadata.
                MyBase.Item(Me.tableDelivery.DeliveryIDColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' True for DBNull, which is what a new row holds until DeliveryID is set.
        ''' </summary>
        Public Function IsDeliveryIDNull() As Boolean
            Return Me.IsNull(Me.tableDelivery.DeliveryIDColumn)
        End Function

        ''' <summary>
        ''' Stores DBNull; the getter then throws until a value is set again.
        ''' </summary>
        Public Sub SetDeliveryIDNull()
            MyBase.Item(Me.tableDelivery.DeliveryIDColumn) = Convert.DBNull
        End Sub

        Public Property VehicleID() As Int32
            Get
                Try
                    ' Same null guard as DeliveryID: a null VehicleID surfaces as
                    ' StrongTypingException.
                    Return CType(MyBase.Item(Me.tableDelivery.VehicleIDColumn), Int32)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value VehicleID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Int32)
                MyBase.Item(Me.tableDelivery.VehicleIDColumn) = Value
            End Set
        End Property

        Public Function IsVehicleIDNull() As Boolean
            Return Me.IsNull(Me.tableDelivery.VehicleIDColumn)
        End Function

        Public Sub SetVehicleIDNull()
            MyBase.Item(Me.tableDelivery.VehicleIDColumn) = Convert.DBNull
        End Sub

        Public Property DeliveryDate() As DateTime
            Get
                Try
                    ' A null date raises StrongTypingException rather than returning
                    ' DateTime.MinValue.
                    Return CType(MyBase.Item(Me.tableDelivery.DeliveryDateColumn), DateTime)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value DeliveryDate because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As DateTime)
                MyBase.Item(Me.tableDelivery.DeliveryDateColumn) = Value
            End Set
        End Property

        Public Function IsDeliveryDateNull() As Boolean
            Return Me.IsNull(Me.tableDelivery.DeliveryDateColumn)
        End Function

        Public Sub SetDeliveryDateNull()
            MyBase.Item(Me.tableDelivery.DeliveryDateColumn) = Convert.DBNull
        End Sub

        Public Property CarPlate() As String
            Get
                Try
                    ' VB's CType to String also rejects DBNull with InvalidCastException, so a
                    ' null plate throws StrongTypingException instead of returning Nothing or an
                    ' empty string.
                    Return CType(MyBase.Item(Me.tableDelivery.CarPlateColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CarPlate because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' A value longer than 50 characters throws because of the column's MaxLength.
                MyBase.Item(Me.tableDelivery.CarPlateColumn) = Value
            End Set
        End Property

        Public Function IsCarPlateNull() As Boolean
            Return Me.IsNull(Me.tableDelivery.CarPlateColumn)
        End Function

        Public Sub SetCarPlateNull()
            MyBase.Item(Me.tableDelivery.CarPlateColumn) = Convert.DBNull
        End Sub

    End Class


    ''' <summary>
    ''' Event data carrying the typed row and the action that raised the event.
    ''' </summary>
    Public Class DeliveryRowChangeEvent
        Inherits EventArgs

        ''' <summary>
        ''' Public fields that back the read-only Row and Action properties, so writing a field
        ''' changes what the properties return.
        ''' </summary>
        Public eventRow As DeliveryRow
        Public eventAction As DataRowAction

        ''' <summary>
        ''' Built by the table's OnRow overrides from the base event's row and action.
        ''' </summary>
        Public Sub New(ByVal row As DeliveryRow, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As DeliveryRow
            Get
                Return Me.eventRow
            End Get
        End Property

        ''' <summary>
        ''' The DataRowAction from the base event, for example Add when AddDeliveryRow inserts a
        ''' row.
        ''' </summary>
        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Handler signature for the four Delivery row events; sender is the DeliveryDataTable that
    ''' raised them.
    ''' </summary>
    Public Delegate Sub DeliveryRowChangeEventHandler(ByVal sender As Object, ByVal e As DeliveryRowChangeEvent)

    ''' <summary>
    ''' Order lines with their product's weight, as DeliveriesDataDataAdapter reads them. No key: the same line may be read once per delivery.
    ''' </summary>
    <Serializable()> _
    Public Class OrdersDetailsDataTable
        Inherits DataTable
        Implements System.Collections.IEnumerable

        ''' <summary>
        ''' As with the Delivery columns, these are bound by InitClass or InitVars and are Nothing
        ''' until then.
        ''' </summary>
        Public columnOrderID As DataColumn
        Public columnProductID As DataColumn
        Public columnOrderItemWeight As DataColumn
        Public columnProductWeight As DataColumn

        ''' <summary>
        ''' "OrdersDetails" must match the name the data set uses in InitVars and in its XML
        ''' readers.
        ''' </summary>
        Friend Sub New()
            MyBase.New("OrdersDetails")
            InitClass()
        End Sub

        ''' <summary>
        ''' The base restores columns and rows, then InitVars rebinds the column fields.
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
            InitVars()
        End Sub

        ''' <summary>
        ''' Copies only table-level settings; columns and rows arrive later through Merge.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            ' Same copy rules as the Delivery table: table.DataSet must be set, and CaseSensitive,
            ' Locale and Namespace are copied only when they differ from that data set's.
            MyBase.New(table.TableName)
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If table.Locale.ToString <> table.DataSet.Locale.ToString Then
                Me.Locale = table.Locale
            End If
            If table.Namespace <> table.DataSet.Namespace Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
            Me.DisplayExpression = table.DisplayExpression
        End Sub

        ''' <summary>
        ''' Includes rows marked Deleted until AcceptChanges removes them.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Returns Nothing until the column fields are bound.
        ''' </summary>
        Public ReadOnly Property OrderIDColumn() As DataColumn
            Get
                Return columnOrderID
            End Get
        End Property

        Public ReadOnly Property ProductIDColumn() As DataColumn
            Get
                Return columnProductID
            End Get
        End Property

        Public ReadOnly Property OrderItemWeightColumn() As DataColumn
            Get
                Return columnOrderItemWeight
            End Get
        End Property

        Public ReadOnly Property ProductWeightColumn() As DataColumn
            Get
                Return columnProductWeight
            End Get
        End Property

        ''' <summary>
        ''' Index 0 to Count - 1; the cast holds because NewRowFromBuilder creates only
        ''' OrdersDetailsRow objects.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As OrdersDetailsRow
            Get
                Return CType(Me.Rows(index), OrdersDetailsRow)
            End Get
        End Property

        Public Event OrdersDetailsRowChanged As OrdersDetailsRowChangeEventHandler
        Public Event OrdersDetailsRowChanging As OrdersDetailsRowChangeEventHandler
        Public Event OrdersDetailsRowDeleted As OrdersDetailsRowChangeEventHandler
        Public Event OrdersDetailsRowDeleting As OrdersDetailsRowChangeEventHandler

        ''' <summary>
        ''' Accepts only a detached row made by NewOrdersDetailsRow on this table.
        ''' </summary>
        Public Overloads Sub AddOrdersDetailsRow(ByVal row As OrdersDetailsRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Weights are stored exactly as given. For example, 1.234 stays 1.234 rather than being
        ''' cut to the two decimals named in the column metadata.
        ''' </summary>
        Public Overloads Function AddOrdersDetailsRow(ByVal orderID As Int32, ByVal productID As Int32, ByVal orderItemWeight As Decimal, ByVal productWeight As Decimal) As OrdersDetailsRow
            Dim rowOrdersDetailsRow As OrdersDetailsRow = CType(Me.NewRow, OrdersDetailsRow)
            rowOrdersDetailsRow("OrderID") = orderID
            rowOrdersDetailsRow("ProductID") = productID
            rowOrdersDetailsRow("OrderItemWeight") = orderItemWeight
            rowOrdersDetailsRow("ProductWeight") = productWeight
            Me.Rows.Add(rowOrdersDetailsRow)
            Return rowOrdersDetailsRow
        End Function

        ''' <summary>
        ''' Yields each row as Object; all of them are OrdersDetailsRow.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator()
        End Function

        ''' <summary>
        ''' After the base copies the schema without rows, InitVars rebinds the clone's column
        ''' fields to its own columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As OrdersDetailsDataTable = CType(MyBase.Clone, OrdersDetailsDataTable)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Name lookup; a missing column leaves its field Nothing, and the row property for it then
        ''' fails.
        ''' </summary>
        Friend Sub InitVars()
            Me.columnOrderID = MyBase.Columns("OrderID")
            Me.columnProductID = MyBase.Columns("ProductID")
            Me.columnOrderItemWeight = MyBase.Columns("OrderItemWeight")
            Me.columnProductWeight = MyBase.Columns("ProductWeight")
        End Sub

        ''' <summary>
        ''' Adds its four columns unconditionally, so a second call throws DuplicateNameException.
        ''' The order OrderID, ProductID, OrderItemWeight, ProductWeight fixes the ItemArray
        ''' positions.
        ''' </summary>
        Public Sub InitClass()
            Me.columnOrderID = New DataColumn("OrderID", GetType(System.Int32), "", MappingType.Element)
            Me.columnOrderID.Caption = "Order ID"
            Me.columnOrderID.DefaultValue = Convert.DBNull
            Me.columnOrderID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnOrderID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnOrderID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnOrderID.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnOrderID.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderID.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnOrderID.ExtendedProperties.Add("Description", "Order ID")
            Me.columnOrderID.ExtendedProperties.Add("Length", "5")
            Me.columnOrderID.ExtendedProperties.Add("Decimals", "0")
            Me.columnOrderID.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnOrderID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderID.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnOrderID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnOrderID.ExtendedProperties.Add("Deklarit.InternalName", "OrderID")
            Me.Columns.Add(Me.columnOrderID)
            Me.columnProductID = New DataColumn("ProductID", GetType(System.Int32), "", MappingType.Element)
            Me.columnProductID.Caption = "Product ID"
            Me.columnProductID.DefaultValue = Convert.DBNull
            Me.columnProductID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnProductID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnProductID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnProductID.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnProductID.ExtendedProperties.Add("IsKey", "false")
            Me.columnProductID.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnProductID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnProductID.ExtendedProperties.Add("Description", "Product ID")
            Me.columnProductID.ExtendedProperties.Add("Length", "5")
            Me.columnProductID.ExtendedProperties.Add("Decimals", "0")
            Me.columnProductID.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnProductID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnProductID.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnProductID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnProductID.ExtendedProperties.Add("Deklarit.InternalName", "ProductID")
            Me.Columns.Add(Me.columnProductID)
            ' Both weight columns are Decimal. "Length" 10 and "Decimals" 2 are metadata only, and
            ' the column applies no rounding or range check.
            Me.columnOrderItemWeight = New DataColumn("OrderItemWeight", GetType(System.Decimal), "", MappingType.Element)
            Me.columnOrderItemWeight.Caption = "Order Item Weight"
            Me.columnOrderItemWeight.DefaultValue = Convert.DBNull
            Me.columnOrderItemWeight.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnOrderItemWeight.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnOrderItemWeight.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnOrderItemWeight.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnOrderItemWeight.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderItemWeight.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderItemWeight.ExtendedProperties.Add("DeklaritType", "decimal")
            Me.columnOrderItemWeight.ExtendedProperties.Add("Description", "Order Item Weight")
            Me.columnOrderItemWeight.ExtendedProperties.Add("Length", "10")
            Me.columnOrderItemWeight.ExtendedProperties.Add("Decimals", "2")
            Me.columnOrderItemWeight.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnOrderItemWeight.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderItemWeight.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnOrderItemWeight.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnOrderItemWeight.ExtendedProperties.Add("Deklarit.InternalName", "OrderItemWeight")
            Me.Columns.Add(Me.columnOrderItemWeight)
            Me.columnProductWeight = New DataColumn("ProductWeight", GetType(System.Decimal), "", MappingType.Element)
            Me.columnProductWeight.Caption = "Product Weight"
            Me.columnProductWeight.DefaultValue = Convert.DBNull
            Me.columnProductWeight.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnProductWeight.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnProductWeight.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnProductWeight.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnProductWeight.ExtendedProperties.Add("IsKey", "false")
            Me.columnProductWeight.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnProductWeight.ExtendedProperties.Add("DeklaritType", "decimal")
            Me.columnProductWeight.ExtendedProperties.Add("Description", "Product Weight")
            Me.columnProductWeight.ExtendedProperties.Add("Length", "10")
            Me.columnProductWeight.ExtendedProperties.Add("Decimals", "2")
            Me.columnProductWeight.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnProductWeight.ExtendedProperties.Add("IsInReader", "true")
            Me.columnProductWeight.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnProductWeight.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnProductWeight.ExtendedProperties.Add("Deklarit.InternalName", "ProductWeight")
            Me.Columns.Add(Me.columnProductWeight)

            ' Add extended properties
            Me.ExtendedProperties.Add("ParentLvl", "")
            Me.ExtendedProperties.Add("Description", "OrdersDetails")
        End Sub

        ''' <summary>
        ''' Returns a detached row whose four values stay DBNull until set.
        ''' </summary>
        Public Function NewOrdersDetailsRow() As OrdersDetailsRow
            Return CType(Me.NewRow, OrdersDetailsRow)
        End Function

        ''' <summary>
        ''' Every row the base creates for this table comes from here, which keeps the casts to
        ''' OrdersDetailsRow valid.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New OrdersDetailsRow(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(OrdersDetailsRow)
        End Function

        ''' <summary>
        ''' The base handler runs first; the typed event is raised only when it has subscribers.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not Me.OrdersDetailsRowChangedEvent Is Nothing) Then
                RaiseEvent OrdersDetailsRowChanged(Me, New OrdersDetailsRowChangeEvent(CType(e.Row, OrdersDetailsRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' An exception from a typed Changing handler leaves this method and stops the change.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not Me.OrdersDetailsRowChangingEvent Is Nothing) Then
                RaiseEvent OrdersDetailsRowChanging(Me, New OrdersDetailsRowChangeEvent(CType(e.Row, OrdersDetailsRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not Me.OrdersDetailsRowDeletedEvent Is Nothing) Then
                RaiseEvent OrdersDetailsRowDeleted(Me, New OrdersDetailsRowChangeEvent(CType(e.Row, OrdersDetailsRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows can still be read during Deleting but not after Deleted, when the typed getters
        ''' throw.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not Me.OrdersDetailsRowDeletingEvent Is Nothing) Then
                RaiseEvent OrdersDetailsRowDeleting(Me, New OrdersDetailsRowChangeEvent(CType(e.Row, OrdersDetailsRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Removes the row outright rather than marking it Deleted.
        ''' </summary>
        Public Sub RemoveOrdersDetailsRow(ByVal row As OrdersDetailsRow)
            Me.Rows.Remove(row)
        End Sub

    End Class


    ''' <summary>
    ''' Typed row of the OrdersDetails table.
    ''' </summary>
    Public Class OrdersDetailsRow
        Inherits DataRow

        ''' <summary>
        ''' The owning table, cast once when the row is built.
        ''' </summary>
        Public tableOrdersDetails As OrdersDetailsDataTable

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.tableOrdersDetails = CType(Me.Table, OrdersDetailsDataTable)
        End Sub

        Public Property OrderID() As Int32
            Get
                Try
                    ' A null OrderID turns the InvalidCastException into StrongTypingException, so
                    ' test IsOrderIDNull first.
                    Return CType(MyBase.Item(Me.tableOrdersDetails.OrderIDColumn), Int32)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Int32)
                MyBase.Item(Me.tableOrdersDetails.OrderIDColumn) = Value
            End Set
        End Property

        Public Function IsOrderIDNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderIDColumn)
        End Function

        Public Sub SetOrderIDNull()
            MyBase.Item(Me.tableOrdersDetails.OrderIDColumn) = Convert.DBNull
        End Sub

        Public Property ProductID() As Int32
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.ProductIDColumn), Int32)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ProductID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Int32)
                MyBase.Item(Me.tableOrdersDetails.ProductIDColumn) = Value
            End Set
        End Property

        Public Function IsProductIDNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ProductIDColumn)
        End Function

        Public Sub SetProductIDNull()
            MyBase.Item(Me.tableOrdersDetails.ProductIDColumn) = Convert.DBNull
        End Sub

        Public Property OrderItemWeight() As Decimal
            Get
                Try
                    ' A null weight surfaces as StrongTypingException. Totals over rows need
                    ' IsOrderItemWeightNull checks; for example, a single null row stops a loop
                    ' that adds up OrderItemWeight.
                    Return CType(MyBase.Item(Me.tableOrdersDetails.OrderItemWeightColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderItemWeight because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                ' Stored at full Decimal precision; no rounding to two places is done here.
                MyBase.Item(Me.tableOrdersDetails.OrderItemWeightColumn) = Value
            End Set
        End Property

        Public Function IsOrderItemWeightNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderItemWeightColumn)
        End Function

        Public Sub SetOrderItemWeightNull()
            MyBase.Item(Me.tableOrdersDetails.OrderItemWeightColumn) = Convert.DBNull
        End Sub

        Public Property ProductWeight() As Decimal
            Get
                Try
                    ' Same null guard as the other getters: a product weight of 0 is a value and
                    ' returns 0, and only DBNull throws.
                    Return CType(MyBase.Item(Me.tableOrdersDetails.ProductWeightColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ProductWeight because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                MyBase.Item(Me.tableOrdersDetails.ProductWeightColumn) = Value
            End Set
        End Property

        Public Function IsProductWeightNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ProductWeightColumn)
        End Function

        Public Sub SetProductWeightNull()
            ' Stores DBNull, after which IsProductWeightNull returns True.
            MyBase.Item(Me.tableOrdersDetails.ProductWeightColumn) = Convert.DBNull
        End Sub

    End Class


    ''' <summary>
    ''' Event data carrying the typed row and the action that raised the event.
    ''' </summary>
    Public Class OrdersDetailsRowChangeEvent
        Inherits EventArgs

        ''' <summary>
        ''' Public fields that back the Row and Action properties.
        ''' </summary>
        Public eventRow As OrdersDetailsRow
        Public eventAction As DataRowAction

        Public Sub New(ByVal row As OrdersDetailsRow, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As OrdersDetailsRow
            Get
                Return Me.eventRow
            End Get
        End Property

        ''' <summary>
        ''' The DataRowAction, passed through unchanged from the base event.
        ''' </summary>
        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Handler signature for the four OrdersDetails row events; sender is the
    ''' OrdersDetailsDataTable that raised them.
    ''' </summary>
    Public Delegate Sub OrdersDetailsRowChangeEventHandler(ByVal sender As Object, ByVal e As OrdersDetailsRowChangeEvent)

End Class
