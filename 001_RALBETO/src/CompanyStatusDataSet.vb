' Reads CompanyStatus rows from SQL Server and holds them in a typed DataSet.
' CompanyStatusDataReader builds a new DataStore on each Open or OpenByCompanyStatusID call, runs
' a SELECT ordered by CompanyStatusID and hands back the live IDataReader. The caller must then
' call Close or Dispose so that the reader, the connection and the store are released.
' CompanyStatusDataSet owns one CompanyStatusDataTable, whose three non-null columns and
' CompanyStatusID key are built in InitClass, and its rows surface as CompanyStatusRow with typed
' properties. After deserialization or cloning, InitVars must run again so the cached table and
' column fields point at the objects actually held in Tables and Columns.
Option Strict Off
Option Explicit On

Imports Deklarit.Data
Imports System.Data.SqlClient
Imports System
Imports System.Data
Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.Runtime.Serialization.Formatters.Binary

''' <summary>
''' Each instance serves one query at a time: every Open call overwrites the fields below, and
''' Dispose acts on whatever the latest call stored.
''' </summary>
Public Class CompanyStatusDataReader
    Implements IDisposable
    ''' <summary>
    ''' Guards Dispose so a second Close or Dispose call does nothing; init_reader clears it, so the
    ''' instance can be opened again after disposal.
    ''' </summary>
    Private m_Disposed As Boolean 'Dispose FLAG
    
    ' constructor replaced by Open function 

    Private dsDefault As DataStore
    ''' <summary>
    ''' Taken from dsDefault on each Open call; because the reader is opened with
    ''' CommandBehavior.CloseConnection, closing the reader also closes this connection.
    ''' </summary>
    Private connDefault As ReadWriteConnection

    ''' <summary>
    ''' The command and its reader are kept as fields so that Dispose can close the same reader that
    ''' Open returned to the caller.
    ''' </summary>
    Private cmCompanyStatusSelect5 As ReadWriteCommand
    Private CompanyStatusSelect5 As IDataReader
    
    ''' <summary>
    ''' Does no setup; the data store is built later, by Open or OpenByCompanyStatusID.
    ''' </summary>
    Sub New()
      
    End Sub
    ''' <summary>
    ''' Runs at the start of each Open call and creates a fresh SQL Server DataStore from
    ''' Configuration.ConnectionString, so the connection string is read at query time and not at
    ''' construction.
    ''' </summary>
    Private Sub init_reader()
      Initialize()
      dsDefault = New DataStore(New SqlServerHandler, Configuration.ConnectionString)
      m_Disposed = False
    End Sub 
    
    ''' <summary>
    ''' Returns every CompanyStatus row ordered by ID; the reader stays open and holds the
    ''' connection until the caller closes it or calls Close or Dispose here.
    ''' </summary>
    Public Function Open() As IDataReader
      
      init_reader()
      connDefault = dsDefault.GetReadWriteConnection()
      
      
      
      cmCompanyStatusSelect5 = connDefault.GetCommand("SELECT [CompanyStatusID], [CompanyStatusDescription], [CompanyStatusActive] FROM [CompanyStatus] ORDER BY [CompanyStatusID] ", False)
      
      ' CloseConnection ties the connection's life to the reader: when the reader is closed, the
      ' connection is closed too.
      CompanyStatusSelect5 = cmCompanyStatusSelect5.ExecuteReader(CommandBehavior.CloseConnection)
      Return CompanyStatusSelect5
    End Function
    
    ''' <summary>
    ''' Same query as Open but filtered to one ID; an ID that matches no row gives an empty reader
    ''' rather than an error.
    ''' </summary>
    Public Function OpenByCompanyStatusID(ByVal companyStatusID As Integer) As IDataReader
      init_reader()
      connDefault = dsDefault.GetReadWriteConnection()
      
      
      
      cmCompanyStatusSelect5 = connDefault.GetCommand("SELECT [CompanyStatusID], [CompanyStatusDescription], [CompanyStatusActive] FROM [CompanyStatus] WHERE [CompanyStatusID] = @CompanyStatusID ORDER BY [CompanyStatusID] ", False)
      
      ' Adds the parameter only when the command from GetCommand has none yet, so a command
      ' already carrying it gets no duplicate; either way slot 0 is filled next.
      If cmCompanyStatusSelect5.IDbCommand.Parameters.Count = 0 Then
        cmCompanyStatusSelect5.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@CompanyStatusID", SqlDbType.Int))
      End If
      ' Slot 0 is the single @CompanyStatusID parameter, so OpenByCompanyStatusID(3), for example,
      ' runs the WHERE clause with @CompanyStatusID = 3.
      cmCompanyStatusSelect5.SetParameter(0, companyStatusID)
      
      CompanyStatusSelect5 = cmCompanyStatusSelect5.ExecuteReader(CommandBehavior.CloseConnection)
      Return CompanyStatusSelect5
    End Function
    
    ''' <summary>
    ''' The nested Try/Finally blocks make each release step run even if the one before it throws:
    ''' first the reader is closed, then the connection, then Cleanup disposes the data store. The
    ''' flag is set first, so a repeated call skips everything.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
      If (Not m_Disposed) Then
        m_Disposed = True
        Try
          CompanyStatusSelect5.Close()
        Finally                
          Try
            connDefault.Close()
          Finally
            Cleanup()
          End Try
        End Try
      End If
    End Sub
    
    ''' <summary>
    ''' Alias for Dispose, so Close and Dispose are interchangeable and a second call of either does
    ''' nothing.
    ''' </summary>
    Public Sub Close()
      Me.Dispose()
    End Sub

    ' use Close or Dispose 
    
    Protected Sub Cleanup()
      ' Protected cleanup code 
      dsDefault.Dispose()  
    End Sub
    
    ''' <summary>
    ''' Clears the disposed flag; it is reached through init_reader before each query.
    ''' </summary>
    Private Sub Initialize()
      ' common constructor code 
      m_Disposed = False 
    End Sub
    
End Class

''' <summary>
''' Typed DataSet whose only table is CompanyStatus; whenever the Tables collection is rebuilt,
''' InitVars must re-point the tableCompanyStatus field.
''' </summary>
<Serializable(), System.ComponentModel.Designer("Deklarit.Designer.BCDesigner, DKDesigner")>  _
Public Class CompanyStatusDataSet
    Inherits DataSet

    ''' <summary>
    ''' Cached reference to the CompanyStatus table in Tables; it is stale or Nothing after a
    ''' rebuild from XML, binary data or Clone until InitVars runs.
    ''' </summary>
    Public tableCompanyStatus As CompanyStatusDataTable

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property CompanyStatus() As CompanyStatusDataTable
        Get
            Return Me.tableCompanyStatus
        End Get
    End Property
    ''' <summary>
    ''' Builds the schema from scratch through InitClass; the serialization constructor and
    ''' ReadXmlSerializable instead take the schema from the incoming data.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitClass()
    End Sub

    ''' <summary>
    ''' Writes this DataSet's schema into memory and parses it back as an XmlSchema; the stream must
    ''' be rewound to position 0 first, or the reader would start at the end and find nothing.
    ''' </summary>
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As MemoryStream = New MemoryStream
        WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read( _
          New XmlTextReader(stream), Nothing)
    End Function

    ''' <summary>
    ''' Rebuilds the whole DataSet from XML in steps. Reset drops the existing tables and a plain
    ''' DataSet reads the XML. A typed copy of its CompanyStatus table is added and the
    ''' dataset-level settings are copied. Merge then brings in the rest, and InitVars refreshes the
    ''' cached fields.
    ''' </summary>
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)
        Me.Reset()
        Dim ds As DataSet = New DataSet
        ds.ReadXml(reader)
        ' If the XML has no CompanyStatus table, no typed table is added and InitVars leaves
        ' tableCompanyStatus as Nothing; Merge still adds whatever tables the XML does contain, as
        ' plain DataTables.
        If (Not (ds.Tables("CompanyStatus")) Is Nothing) Then
            ' The typed copy carries only table-level settings and no columns; its columns and
            ' rows arrive through the Merge below.
            Me.Tables.Add(New CompanyStatusDataTable(ds.Tables("CompanyStatus")))
        End If
        Me.DataSetName = ds.DataSetName
        Me.Prefix = ds.Prefix
        Me.Namespace = ds.Namespace
        Me.Locale = ds.Locale
        Me.CaseSensitive = ds.CaseSensitive
        Me.EnforceConstraints = ds.EnforceConstraints
        ' MissingSchemaAction.Add lets Merge create the columns and constraints that the empty
        ' typed table lacks; preserveChanges False lets incoming values overwrite existing ones.
        Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
        Me.InitVars()
    End Sub

    ''' <summary>
    ''' Path for binary or SOAP deserialization. When the stream carries an XmlSchema string, the
    ''' structure is rebuilt from it in the same way as in ReadXmlSerializable; otherwise InitClass
    ''' builds the default schema. In both cases GetSerializationData then loads the serialized
    ''' data.
    ''' </summary>
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        If (Not (strSchema) Is Nothing) Then
            Dim ds As DataSet = New DataSet
            ds.ReadXmlSchema(New XmlTextReader(New StringReader(strSchema)))
            If (Not (ds.Tables("CompanyStatus")) Is Nothing) Then
                Me.Tables.Add(New CompanyStatusDataTable(ds.Tables("CompanyStatus")))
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
        Me.GetSerializationData(info, context)
    End Sub

    ''' <summary>
    ''' Default schema: names the DataSet, creates the table with its columns and key, and attaches
    ''' descriptive extended properties, which are stored as plain strings and read nowhere in this
    ''' class.
    ''' </summary>
    Private Sub InitClass()
        Me.DataSetName = "CompanyStatusDataSet"
        Me.Namespace = "http://www.tempuri.org/CompanyStatus"
        Me.tableCompanyStatus = New CompanyStatusDataTable
        Me.Tables.Add(tableCompanyStatus)

        Me.ExtendedProperties.Add("DataAdapterName", "CompanyStatusDataAdapter") 
        Me.ExtendedProperties.Add("Deklarit.PermissionBaseId", "2112") 
        Me.ExtendedProperties.Add("DataSetName", "CompanyStatusDataSet") 
        Me.ExtendedProperties.Add("DataAdapterInterfaceName", "ICompanyStatusDataAdapter") 
        Me.ExtendedProperties.Add("ObjectName", "CompanyStatus") 
        Me.ExtendedProperties.Add("ObjectDescription", "CompanyStatus") 
        Me.ExtendedProperties.Add("ObjectType", "BusinessComponent") 
        Me.ExtendedProperties.Add("ObjectPath", "\BusinessComponents") 
        Me.ExtendedProperties.Add("NameSpace", "RALBETO") 
        Me.ExtendedProperties.Add("DataChangeFrequency", "PrettyOften") 
        Me.ExtendedProperties.Add("CachePriority", "Medium") 
    End Sub

    ''' <summary>
    ''' InitVars rebinds tableCompanyStatus to whatever CompanyStatus table the clone holds in
    ''' Tables, instead of leaving the value that was copied or constructed by the base Clone.
    ''' </summary>
    Public Overrides Function Clone() As DataSet
        Dim cln As CompanyStatusDataSet = CType(MyBase.Clone, CompanyStatusDataSet)
        cln.InitVars()
        Return cln
    End Function

    ''' <summary>
    ''' Finds the table by name and casts it, so a CompanyStatus table of another type would throw
    ''' here; a missing table leaves the field Nothing and skips the column rebind.
    ''' </summary>
    Friend Sub InitVars()
        Me.tableCompanyStatus = CType(Me.Tables("CompanyStatus"), CompanyStatusDataTable)
        If (Not (Me.tableCompanyStatus) Is Nothing) Then
            Me.tableCompanyStatus.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' Returning False for tables and relations keeps them from being written out on their own as
    ''' designer content; they travel inside the DataSet's own serialization.
    ''' </summary>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    Private Function ShouldSerializeCompanyStatus() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Typed table holding the three CompanyStatus columns; it raises typed row events on top of
    ''' the base DataTable events.
    ''' </summary>
    <Serializable()> _
    Public Class CompanyStatusDataTable
      Inherits DataTable
      Implements System.Collections.IEnumerable

      ''' <summary>
      ''' The column fields are set by InitClass when this table builds its schema, and by InitVars
      ''' when the columns came from a clone or from deserialization.
      ''' </summary>
      Public columnCompanyStatusID As DataColumn
      
      Public columnCompanyStatusDescription As DataColumn
      
      Public columnCompanyStatusActive As DataColumn
      
      

      ''' <summary>
      ''' Used for a fresh schema: names the table CompanyStatus and creates its columns and key.
      ''' </summary>
      Friend Sub New()
            MyBase.New("CompanyStatus")
            Me.InitClass()
        End Sub

        ''' <summary>
        ''' Base deserialization restores the columns, so only InitVars is needed to rebind the
        ''' column fields.
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        ''' <summary>
        ''' Copies table-level settings from an untyped table read from XML, so that table must
        ''' belong to a DataSet. CaseSensitive, Locale and Namespace are copied only when they
        ''' differ from its DataSet's; no columns are created here.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
            If Not table.CaseSensitive = table.DataSet.CaseSensitive Then 
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by their names through ToString, so en-US against en-US counts
            ' as equal and leaves Locale to follow the DataSet.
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
        ''' Same value as Rows.Count, so rows that are marked deleted but not yet accepted are still
        ''' counted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Public ReadOnly Property CompanyStatusIDColumn() As DataColumn 
            Get
                Return Me.columnCompanyStatusID
            End Get
        End Property
        
        Public ReadOnly Property CompanyStatusDescriptionColumn() As DataColumn 
            Get
                Return Me.columnCompanyStatusDescription
            End Get
        End Property
        
        Public ReadOnly Property CompanyStatusActiveColumn() As DataColumn 
            Get
                Return Me.columnCompanyStatusActive
            End Get
        End Property
        
        ''' <summary>
        ''' The index is into Rows in their current order; an index out of range throws from the
        ''' Rows collection.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As CompanyStatusRow
            Get
                Return CType(Me.Rows(index), CompanyStatusRow)
            End Get
        End Property

        ''' <summary>
        ''' Typed counterparts of the base row events; the On* overrides below raise them after the
        ''' base handling has run.
        ''' </summary>
        Public Event CompanyStatusRowChanged As CompanyStatusRowChangeEventHandler

        Public Event CompanyStatusRowChanging As CompanyStatusRowChangeEventHandler

        Public Event CompanyStatusRowDeleted As CompanyStatusRowChangeEventHandler

        Public Event CompanyStatusRowDeleting As CompanyStatusRowChangeEventHandler


        Public Overloads Sub AddCompanyStatusRow(ByVal row As CompanyStatusRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' CompanyStatusID is not set, so the column's auto-increment fills it in: in a fresh table
        ''' the first row gets -1, the next -2, and so on. A description longer than 200 characters
        ''' is rejected on assignment.
        ''' </summary>
        Public Overloads Function AddCompanyStatusRow(ByVal companyStatusDescription As String, ByVal companyStatusActive As Boolean) As CompanyStatusRow
            Dim rowCompanyStatusRow As CompanyStatusRow = CType(Me.NewRow, CompanyStatusRow)
                
          
          
            rowCompanyStatusRow("CompanyStatusDescription") = companyStatusDescription
            
            rowCompanyStatusRow("CompanyStatusActive") = companyStatusActive
            
            Me.Rows.Add(rowCompanyStatusRow)
            Return rowCompanyStatusRow
        End Function


        ''' <summary>
        ''' Searches through the primary key on CompanyStatusID and returns Nothing when no row has
        ''' that ID.
        ''' </summary>
        Public Function FindByCompanyStatusID(ByVal companyStatusID As Integer) As CompanyStatusRow
            Return CType(Me.Rows.Find(New Object() {companyStatusID}), CompanyStatusRow)
        End Function

        ''' <summary>
        ''' Enumerates Rows directly, so For Each over the table yields CompanyStatusRow objects
        ''' typed as Object.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator()
        End Function

        ''' <summary>
        ''' Base Clone copies the columns, so InitVars rebinds the column fields to the clone's own
        ''' columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As CompanyStatusDataTable = CType(MyBase.Clone, CompanyStatusDataTable)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Looks the columns up by name; a name that is missing leaves its field Nothing, and the
        ''' row properties that use it then fail.
        ''' </summary>
        Friend Sub InitVars()
            Me.columnCompanyStatusID = Columns("CompanyStatusID")
            Me.columnCompanyStatusDescription = Columns("CompanyStatusDescription")
            Me.columnCompanyStatusActive = Columns("CompanyStatusActive")
        End Sub

        Public Sub InitClass()
            
            ' Int32 key that must be non-null and unique; a seed and step of -1 number rows added
            ' locally -1, -2, -3 and so on.
            Me.columnCompanyStatusID = New DataColumn("CompanyStatusID", GetType(System.Int32), "", MappingType.Element)
            Me.columnCompanyStatusID.AllowDBNull = False
            
            
            Me.columnCompanyStatusID.Caption = "Company Status ID"
            Me.columnCompanyStatusID.Unique = True
            Me.columnCompanyStatusID.AutoIncrement = True
            Me.columnCompanyStatusID.AutoIncrementSeed = -1
            Me.columnCompanyStatusID.AutoIncrementStep = -1
            Me.columnCompanyStatusID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyStatusID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyStatusID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyStatusID.ExtendedProperties.Add("AutoNumber", "true") 
            Me.columnCompanyStatusID.ExtendedProperties.Add("IsKey", "true") 
            Me.columnCompanyStatusID.ExtendedProperties.Add("ReadOnly", "false") 
            Me.columnCompanyStatusID.ExtendedProperties.Add("DeklaritType", "int") 
            Me.columnCompanyStatusID.ExtendedProperties.Add("Description", "ID") 
            Me.columnCompanyStatusID.ExtendedProperties.Add("Length", "5") 
            Me.columnCompanyStatusID.ExtendedProperties.Add("Decimals", "0") 
            Me.columnCompanyStatusID.ExtendedProperties.Add("IsDomainAttribute", "true") 
            Me.columnCompanyStatusID.ExtendedProperties.Add("DomainType", "AutoIDType") 
            Me.columnCompanyStatusID.ExtendedProperties.Add("AllowDBNulls", "false") 
            Me.columnCompanyStatusID.ExtendedProperties.Add("IsInReader", "true") 
            Me.columnCompanyStatusID.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyStatusID.ExtendedProperties.Add("Deklarit.IsPassword", "false") 
            Me.columnCompanyStatusID.ExtendedProperties.Add("Deklarit.InternalName", "CompanyStatusID")
            Me.Columns.Add(Me.columnCompanyStatusID)
            
            Me.columnCompanyStatusDescription = New DataColumn("CompanyStatusDescription", GetType(System.String), "", MappingType.Element)
            Me.columnCompanyStatusDescription.AllowDBNull = False
            
            
            Me.columnCompanyStatusDescription.Caption = "Company Status Description"
            ' A value longer than 200 characters is rejected when it is assigned to a row.
            Me.columnCompanyStatusDescription.MaxLength = 200
            ' With a DBNull default and AllowDBNull False, a row from NewCompanyStatusRow cannot
            ' be added until a description is set.
            Me.columnCompanyStatusDescription.DefaultValue = System.DBNull.Value
            Me.columnCompanyStatusDescription.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyStatusDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyStatusDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyStatusDescription.ExtendedProperties.Add("IsKey", "false") 
            Me.columnCompanyStatusDescription.ExtendedProperties.Add("ReadOnly", "false") 
            Me.columnCompanyStatusDescription.ExtendedProperties.Add("DeklaritType", "svchar") 
            Me.columnCompanyStatusDescription.ExtendedProperties.Add("Description", "Description") 
            Me.columnCompanyStatusDescription.ExtendedProperties.Add("Length", "200") 
            Me.columnCompanyStatusDescription.ExtendedProperties.Add("Decimals", "0") 
            Me.columnCompanyStatusDescription.ExtendedProperties.Add("AllowDBNulls", "false") 
            Me.columnCompanyStatusDescription.ExtendedProperties.Add("IsInReader", "true") 
            Me.columnCompanyStatusDescription.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyStatusDescription.ExtendedProperties.Add("Deklarit.IsPassword", "false") 
            Me.columnCompanyStatusDescription.ExtendedProperties.Add("Deklarit.InternalName", "CompanyStatusDescription")
            Me.Columns.Add(Me.columnCompanyStatusDescription)
            
            Me.columnCompanyStatusActive = New DataColumn("CompanyStatusActive", GetType(System.Boolean), "", MappingType.Element)
            Me.columnCompanyStatusActive.AllowDBNull = False
            
            
            Me.columnCompanyStatusActive.Caption = "Company Status Active"
            ' Same rule as the description: a new row has no Active value and must be given one
            ' before it can be added.
            Me.columnCompanyStatusActive.DefaultValue = System.DBNull.Value
            Me.columnCompanyStatusActive.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyStatusActive.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyStatusActive.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyStatusActive.ExtendedProperties.Add("IsKey", "false") 
            Me.columnCompanyStatusActive.ExtendedProperties.Add("ReadOnly", "false") 
            Me.columnCompanyStatusActive.ExtendedProperties.Add("DeklaritType", "boolean") 
            Me.columnCompanyStatusActive.ExtendedProperties.Add("Description", "Active") 
            Me.columnCompanyStatusActive.ExtendedProperties.Add("Length", "1") 
            Me.columnCompanyStatusActive.ExtendedProperties.Add("Decimals", "0") 
            Me.columnCompanyStatusActive.ExtendedProperties.Add("AllowDBNulls", "false") 
            Me.columnCompanyStatusActive.ExtendedProperties.Add("IsInReader", "true") 
            Me.columnCompanyStatusActive.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyStatusActive.ExtendedProperties.Add("Deklarit.IsPassword", "false") 
            Me.columnCompanyStatusActive.ExtendedProperties.Add("Deklarit.InternalName", "CompanyStatusActive")
            Me.Columns.Add(Me.columnCompanyStatusActive)
            
            ' FindByCompanyStatusID searches on this key, and Merge uses it to match incoming rows
            ' to existing ones.
            Me.PrimaryKey = New DataColumn() {columnCompanyStatusID}
            
            Me.ExtendedProperties.Add("ParentLvl", "") 
            Me.ExtendedProperties.Add("LevelName", "CompanyStatus") 
            Me.ExtendedProperties.Add("Description", "CompanyStatus") 
            Me.ExtendedProperties.Add("Deklarit.EditInDataGrid", "True")
        End Sub

        ''' <summary>
        ''' Returns a detached row; it joins the table only through AddCompanyStatusRow(row), and
        ''' both value columns must be set before that.
        ''' </summary>
        Public Function NewCompanyStatusRow() As CompanyStatusRow
            Dim rowCompanyStatusRow As CompanyStatusRow = CType(Me.NewRow, CompanyStatusRow)
            Return rowCompanyStatusRow
        End Function

        ''' <summary>
        ''' Makes NewRow, and every row the table creates internally, a CompanyStatusRow; the casts
        ''' in Item, FindByCompanyStatusID and the row events rely on this.
        ''' </summary>
        Protected Overloads Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New CompanyStatusRow(builder)
        End Function

        Protected Overloads Overrides Function GetRowType() As System.Type
            Return GetType(CompanyStatusRow)
        End Function

        ''' <summary>
        ''' The base handler runs first, then the typed event fires only if a handler is attached;
        ''' the three overrides below follow the same pattern.
        ''' </summary>
        Protected Overloads Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.CompanyStatusRowChangedEvent) Is Nothing) Then
                RaiseEvent CompanyStatusRowChanged(Me, New CompanyStatusRowChangeEvent(CType(e.Row, CompanyStatusRow), e.Action))
            End If
        End Sub

        Protected Overloads Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.CompanyStatusRowChangingEvent) Is Nothing) Then
                RaiseEvent CompanyStatusRowChanging(Me, New CompanyStatusRowChangeEvent(CType(e.Row, CompanyStatusRow), e.Action))
            End If
        End Sub

        Protected Overloads Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.CompanyStatusRowDeletedEvent) Is Nothing) Then
                RaiseEvent CompanyStatusRowDeleted(Me, New CompanyStatusRowChangeEvent(CType(e.Row, CompanyStatusRow), e.Action))
            End If
        End Sub

        Protected Overloads Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.CompanyStatusRowDeletingEvent) Is Nothing) Then
                RaiseEvent CompanyStatusRowDeleting(Me, New CompanyStatusRowChangeEvent(CType(e.Row, CompanyStatusRow), e.Action))
            End If
        End Sub


        ''' <summary>
        ''' Rows.Remove takes the row out of the collection instead of marking it deleted, so it
        ''' leaves no Deleted row behind.
        ''' </summary>
        Public Sub RemoveCompanyStatusRow(ByVal row As CompanyStatusRow)
            Me.Rows.Remove(row)
        End Sub

    End Class

    ''' <summary>
    ''' Typed row in which each property reads or writes the matching column through
    ''' tableCompanyStatus.
    ''' </summary>
    Public Class CompanyStatusRow
        Inherits DataRow

        Public tableCompanyStatus As CompanyStatusDataTable

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' Cached at creation, so the property accessors reach the column fields without
            ' casting Table each time.
            Me.tableCompanyStatus = CType(Me.Table, CompanyStatusDataTable)
        End Sub

        
        Public Property CompanyStatusID() As Integer
            Get
                ' The column disallows nulls, so this getter has no DBNull handling, unlike the
                ' two getters below.
                Return CType(Me(Me.tableCompanyStatus.CompanyStatusIDColumn), Integer)
            End Get
            Set
                Me(Me.tableCompanyStatus.CompanyStatusIDColumn) = value
            End Set
        End Property
        
        Public Function IsCompanyStatusIDNull() As Boolean
            Return Me.IsNull(Me.tableCompanyStatus.CompanyStatusIDColumn)
        End Function
        
        
        Public Property CompanyStatusDescription() As String
            Get
                Try 
                    ' Casting DBNull to String throws InvalidCastException, which is turned into a
                    ' StrongTypingException with a clearer message; call
                    ' IsCompanyStatusDescriptionNull first to avoid it.
                    Return CType(Me(Me.tableCompanyStatus.CompanyStatusDescriptionColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyStatusDescription because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCompanyStatus.CompanyStatusDescriptionColumn) = value
            End Set
        End Property
        
        Public Function IsCompanyStatusDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableCompanyStatus.CompanyStatusDescriptionColumn)
        End Function
        
        Public Sub SetCompanyStatusDescriptionNull()
            Me(Me.tableCompanyStatus.CompanyStatusDescriptionColumn) = System.Convert.DBNull
        End Sub
        
        
        Public Property CompanyStatusActive() As Boolean
            Get
                Try 
                    ' Same DBNull handling as the description getter; check
                    ' IsCompanyStatusActiveNull first on a row whose value may be unset.
                    Return CType(Me(Me.tableCompanyStatus.CompanyStatusActiveColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyStatusActive because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCompanyStatus.CompanyStatusActiveColumn) = value
            End Set
        End Property
        
        Public Function IsCompanyStatusActiveNull() As Boolean
            Return Me.IsNull(Me.tableCompanyStatus.CompanyStatusActiveColumn)
        End Function
        
        Public Sub SetCompanyStatusActiveNull()
            Me(Me.tableCompanyStatus.CompanyStatusActiveColumn) = System.Convert.DBNull
        End Sub
        

        
    End Class

    ''' <summary>
    ''' Carries the row and the action of a typed row event; the table's On* overrides build it from
    ''' the base event arguments.
    ''' </summary>
    Public Class CompanyStatusRowChangeEvent
        Inherits EventArgs

        Public eventRow As CompanyStatusRow
        Public eventAction As DataRowAction

        Public Sub New(ByVal row As CompanyStatusRow, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As CompanyStatusRow
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Handler signature shared by all four typed row events of CompanyStatusDataTable.
    ''' </summary>
    Public Delegate Sub CompanyStatusRowChangeEventHandler(ByVal sender As Object, ByVal e As CompanyStatusRowChangeEvent)

End Class
