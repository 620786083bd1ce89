' Reads employees joined to their position from SQL Server into the Employee table of an
' EmployeeViewDataSet, filtered by name and position patterns and two optional flag checks. Fill
' and FillPage reset per-call state in Initialize, copy the filters into fields, then run
' executePrivate. executePrivate builds the SELECT text, reads each row into field buffers and
' adds it to the dataset, after which Cleanup replaces the DataStore. The untyped IDataAdapter
' overloads either route to the typed ones or fill a fresh typed set and merge it, and filter
' values can also come from the parameter array made by GetFillParameters. GetRecordCount runs a
' COUNT(*) with the same WHERE clause.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports Deklarit.Data
Imports Deklarit.Utils.StringUtil
Imports Deklarit.Utils.ResourceManager
Imports Microsoft.VisualBasic

''' <summary>
''' Deriving from MarshalByRefObject lets remoting hand out a proxy instead of a copy, so calls and
''' the field state below stay in the object's own AppDomain.
''' </summary>
Public Class EmployeeViewDataAdapter
    Inherits MarshalByRefObject
    Implements IDataAdapter
    Implements IEmployeeViewDataAdapter
    
    Private EmployeeViewSet As EmployeeViewDataSet
    Private daCurrentTransaction As IDbTransaction
    ''' <summary>
    ''' Created on the first GetFillParameters call; the parameterless Fill and FillPage overloads
    ''' throw ArgumentException while it is still Nothing.
    ''' </summary>
    Private fillDataParameters As SqlClient.SqlParameter()
    ''' <summary>
    ''' Row under construction in executePrivate; AddRowEmployee adds this same instance to the
    ''' table.
    ''' </summary>
    Private rowEmployee As EmployeeViewDataSet.EmployeeRow
    Private m_RecordCount As Integer
    
    ''' <summary>
    ''' Buffers for one result row, overwritten for each row read; each value pairs with an IsNull
    ''' flag that the Db getters set, and the pair decides between the value and DBNull when the row
    ''' is built.
    ''' </summary>
    Private m_EmployeeID As Integer
    Private m_EmployeePositionID As Integer
    
    Private scmdbuf As String
    Private sWhereString As String
    Private sDynWhereString As String
    Private sDynOrderString As String
    Private sDynRevOrderString As String
    Private sWhereSep As String
    ''' <summary>
    ''' Fill and FillPage copy their filter arguments into AV8strFirs through AV12blnMas after
    ''' Initialize has cleared them; executePrivate reads only these fields.
    ''' </summary>
    Private AV11blnIna As Boolean
    Private AV12blnMas As Boolean
    Private m__EmployeeIDIsNull As Boolean
    Private m__EmployeeFirstNameIsNull As Boolean
    Private m__EmployeeLastNameIsNull As Boolean
    Private m__EmployeePhoneIsNull As Boolean
    Private m__EmployeePositionIDIsNull As Boolean
    Private m__EmployeePositionIsNull As Boolean
    Private m__EmployeeNoteIsNull As Boolean
    Private m__EmployeeInactiveIsNull As Boolean
    Private m_EmployeeInactive As Boolean
    Private m__EmployeeDomainUserIsNull As Boolean
    Private m__EmployeeMasterIsNull As Boolean
    Private m_EmployeeMaster As Boolean
    Private AV8strFirs As String
    Private AV9strLast As String
    Private AV10strEmp As String
    Private m_EmployeeFirstName As String
    Private m_EmployeeLastName As String
    Private m_EmployeePhone As String
    Private m_EmployeePosition As String
    Private m_EmployeeNote As String
    Private m_EmployeeDomainUser As String
    
    Private dsDefault As DataStore		' For DeklaritDB
    
    Private resourceManager As System.Resources.ResourceManager
    
    ''' <summary>
    ''' Connection, command and reader for the COUNT(*) query, opened and closed inside
    ''' GetInternalRecordCount.
    ''' </summary>
    Private connEmployeeSelect1 As ReadOnlyConnection
    Private cmEmployeeSelect1 As ReadOnlyCommand
    Private EmployeeSelect1 As IDataReader
    
    ''' <summary>
    ''' Connection, command and reader for the row query run by executePrivate.
    ''' </summary>
    Private connEmployeeSelect2 As ReadOnlyConnection
    Private cmEmployeeSelect2 As ReadOnlyCommand
    Private EmployeeSelect2 As IDataReader
    
    Public Sub New()
        ' Each instance starts with its own DataStore on the configured connection string; Cleanup
        ' swaps it for a fresh one after each fill.
        dsDefault = New DataStore(New SqlServerHandler, Configuration.ConnectionString)
    End Sub
    
    ''' <summary>
    ''' When left Nothing, Initialize tries the thread's named slot, and executePrivate then runs
    ''' inside whatever transaction it finds.
    ''' </summary>
    Public Property Transaction() As IDbTransaction
        Get
            Return daCurrentTransaction
        End Get
        Set
            daCurrentTransaction = Value
        End Set
    End Property
    
    Public Property MissingMappingAction() As MissingMappingAction Implements System.Data.IDataAdapter.MissingMappingAction
        Get
            ' The setter discards values, so this always reports Passthrough; MissingSchemaAction
            ' below likewise always reports Ignore.
            Return System.Data.MissingMappingAction.Passthrough
        End Get
        Set
        End Set
    End Property
    
    Public Property MissingSchemaAction() As MissingSchemaAction Implements System.Data.IDataAdapter.MissingSchemaAction
        Get
            Return System.Data.MissingSchemaAction.Ignore
        End Get
        Set
        End Set
    End Property
    
    Public ReadOnly Property TableMappings() As System.Data.ITableMappingCollection Implements System.Data.IDataAdapter.TableMappings
        Get
            ' A new empty collection on each call, so mappings added through it are not kept and
            ' play no part in filling.
            Return New System.Data.Common.DataTableMappingCollection
        End Get
    End Property
    
    Public Overridable Function FillSchema(ByVal dataSet As System.Data.DataSet, ByVal schemaType As System.Data.SchemaType) As System.Data.DataTable() Implements System.Data.IDataAdapter.FillSchema
        ' Returns the dataset's existing tables unchanged; schemaType is not used and no schema is
        ' read from the database.
        Dim tables(dataSet.Tables.Count - 1) As System.Data.DataTable
        dataSet.Tables.CopyTo(tables, 0)
        Return tables
    End Function
    
    Public Overridable Function Update(ByVal dataSet As System.Data.DataSet) As Integer Implements System.Data.IDataAdapter.Update
        ' Rows cannot be written back through this adapter; every Update call throws.
        Throw New System.InvalidOperationException
    End Function
    
    Public Overridable Function GetFillParameters() As System.Data.IDataParameter() Implements System.Data.IDataAdapter.GetFillParameters
        
        ' Order matters: the parameterless Fill and FillPage read indexes 0 to 4 as first name,
        ' last name, position, inactive flag and master flag. Values start unset and the caller
        ' must assign them before those overloads run.
        If fillDataParameters Is Nothing Then
            Dim p1 As SqlClient.SqlParameter
            p1 = New SqlClient.SqlParameter("strFirstName", System.Data.SqlDbType.VarChar)
            Dim p2 As SqlClient.SqlParameter
            p2 = New SqlClient.SqlParameter("strLastName", System.Data.SqlDbType.VarChar)
            Dim p3 As SqlClient.SqlParameter
            p3 = New SqlClient.SqlParameter("strEmployeePosition", System.Data.SqlDbType.VarChar)
            Dim p4 As SqlClient.SqlParameter
            p4 = New SqlClient.SqlParameter("blnInactive", System.Data.SqlDbType.Bit)
            Dim p5 As SqlClient.SqlParameter
            p5 = New SqlClient.SqlParameter("blnMaster", System.Data.SqlDbType.Bit)
            fillDataParameters = New SqlClient.SqlParameter() {p1, p2, p3, p4, p5}
        End If
        Return fillDataParameters
    
    End Function
    
    Public Overridable Overloads Function Fill(ByVal dataSet As EmployeeViewDataSet, ByVal strFirstName As String, ByVal strLastName As String, ByVal strEmployeePosition As String, ByVal blnInactive As Boolean, ByVal blnMaster As Boolean) As Integer Implements IEmployeeViewDataAdapter.Fill
        
        EmployeeViewSet = dataSet
        ' Initialize has to run before the five assignments below because it clears those same
        ' fields.
        Initialize
        AV8strFirs = strFirstName
        AV9strLast = strLastName
        AV10strEmp = strEmployeePosition
        AV11blnIna = blnInactive
        AV12blnMas = blnMaster
        
        Try
            ' maxRows -1 selects the unpaged query, and the read loop's i <> -1 test never stops
            ' it early.
            executePrivate( 0, -1 )
        Finally
            ' Runs even when the query throws, so the DataStore is replaced either way;
            ' executePrivate also calls Cleanup on success, so a successful fill replaces it
            ' twice.
            Cleanup
        End Try
        ' Always 0, not the number of rows added; a count comes from GetRecordCount or the table's
        ' row count.
        Return 0
    End Function
    
    Public Overridable Overloads Function FillPage(ByVal dataSet As EmployeeViewDataSet, ByVal strFirstName As String, ByVal strLastName As String, ByVal strEmployeePosition As String, ByVal blnInactive As Boolean, ByVal blnMaster As Boolean, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IEmployeeViewDataAdapter.FillPage
        
        EmployeeViewSet = dataSet
        Initialize
        AV8strFirs = strFirstName
        AV9strLast = strLastName
        AV10strEmp = strEmployeePosition
        AV11blnIna = blnInactive
        AV12blnMas = blnMaster
        
        Try
            ' startRow and maxRows shape the query in executePrivate; for example startRow 20 and
            ' maxRows 10 yield the 21st to 30th matching EmployeeIDs.
            executePrivate( startRow, maxRows )
        Finally
            Cleanup
        End Try
        Return 0
    End Function
    
    Public Overridable Function GetRecordCount(ByVal strFirstName As String, ByVal strLastName As String, ByVal strEmployeePosition As String, ByVal blnInactive As Boolean, ByVal blnMaster As Boolean) As Integer Implements IEmployeeViewDataAdapter.GetRecordCount
        Return GetInternalRecordCount( strFirstName, strLastName, strEmployeePosition, blnInactive, blnMaster )
   
    End Function
  
    ''' <summary>
    ''' Counts with the same filters executePrivate applies, but builds them from the arguments
    ''' rather than the AV fields, so it needs no prior Initialize. It always takes its own
    ''' read-only connection and ignores Transaction.
    ''' </summary>
    Private Function GetInternalRecordCount(ByVal strFirstName As String, ByVal strLastName As String, ByVal strEmployeePosition As String, ByVal blnInactive As Boolean, ByVal blnMaster As Boolean) As Integer
        
        scmdbuf = "SELECT COUNT(*) FROM ([Employee] T1 INNER JOIN [EmployeePosition] T2 ON T2.[EmployeePositionID] = T1.[EmployeePositionID])"
        ' Each text filter becomes LIKE '%' + '<value>' + '%', where the value is right-trimmed,
        ' has ' doubled by StringReplace and goes through PadRight with width 50 and '%' fill.
        ' Since LIKE on a NULL column is never true in SQL, rows with a NULL first name, last name
        ' or position are excluded whatever the filter.
        scmdbuf = scmdbuf + " WHERE (T1.[EmployeeFirstName] like " + "'%'" + " + '" + PadRight(RTrim(StringReplace(strFirstName, "'", "''")), 50, "%") + "' + '%')"
        scmdbuf = scmdbuf + " and (T1.[EmployeeLastName] like " + "'%'" + " + '" + PadRight(RTrim(StringReplace(strLastName, "'", "''")), 50, "%") + "' + '%')"
        scmdbuf = scmdbuf + " and (T2.[EmployeePosition] like " + "'%'" + " + '" + PadRight(RTrim(StringReplace(strEmployeePosition, "'", "''")), 50, "%") + "' + '%')"
        sWhereString = ""
        ' A False flag adds no condition at all; it does not restrict the result to rows where the
        ' column is 0.
        If blnInactive Then
            sWhereString = sWhereString + " and (T1.[EmployeeInactive] = 1)"
        End If
        If blnMaster Then
            sWhereString = sWhereString + " and (T1.[EmployeeMaster] = 1)"
        End If
        scmdbuf = scmdbuf + sWhereString
        scmdbuf = If(scmdbuf, "")
        connEmployeeSelect1 = dsDefault.GetReadOnlyConnection
        EmployeeSelect1 = Nothing
        Try
            cmEmployeeSelect1 = connEmployeeSelect1.GetCommand( scmdbuf, false )
            
            cmEmployeeSelect1.ErrorMask = ErrorMask.NotFound
            
            EmployeeSelect1 = cmEmployeeSelect1.FetchData
            
            ' The count comes from column 0 of the single result row; a DBNull there is reported
            ' as 0.
            If EmployeeSelect1.IsDBNull( 0 ) Then
                m_RecordCount = 0
            Else
                m_RecordCount = EmployeeSelect1.GetInt32( 0 )
            End If
        Finally
            ' The reader is closed before the connection goes back to the DataStore, and both
            ' happen even when the command throws.
            If Not EmployeeSelect1 Is Nothing Then
                EmployeeSelect1.Close
            End If
            
            dsDefault.CloseConnection( connEmployeeSelect1 )
        End Try
        
        Return m_RecordCount
    End Function
    
    Public Overridable Overloads Function Fill(ByVal dataSet As System.Data.DataSet) As Integer Implements System.Data.IDataAdapter.Fill, IEmployeeViewDataAdapter.Fill
        ' A typed set is filled in place. Any other DataSet gets a fresh EmployeeViewDataSet
        ' filled from the parameter array and merged into it, so its tables come from Merge, and 0
        ' is returned.
        EmployeeViewSet = TryCast(dataSet, EmployeeViewDataSet)
        If Not EmployeeViewSet Is Nothing Then
            Return Fill(EmployeeViewSet)
        Else
            EmployeeViewSet = New EmployeeViewDataSet
            Fill(EmployeeViewSet)
            dataSet.Merge(EmployeeViewSet)
            
            Return 0
        End If
    End Function
    
    Public Overridable Overloads Function FillPage(ByVal dataSet As System.Data.DataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IEmployeeViewDataAdapter.FillPage
        ' Same routing as Fill(DataSet), with startRow and maxRows passed through.
        EmployeeViewSet = TryCast(dataSet, EmployeeViewDataSet)
        If Not EmployeeViewSet Is Nothing Then
            Return FillPage(EmployeeViewSet, startRow, maxRows)
        Else
            EmployeeViewSet = New EmployeeViewDataSet
            FillPage(EmployeeViewSet, startRow, maxRows)
            dataSet.Merge(EmployeeViewSet)
            
            Return 0
        End If
    End Function
    
    Public Overridable Overloads Function Fill(ByVal dataSet As EmployeeViewDataSet) As Integer Implements IEmployeeViewDataAdapter.Fill
        ' Uses the values on the GetFillParameters array, the three text ones via ToString and the
        ' two bit ones through Boolean.Parse, so each Value must be set and the flags must read as
        ' True or False.
        If Not fillDataParameters Is Nothing Then
            Fill(dataSet, fillDataParameters(0).Value.ToString(), fillDataParameters(1).Value.ToString(), fillDataParameters(2).Value.ToString(), Boolean.Parse(fillDataParameters(3).Value.ToString()), Boolean.Parse(fillDataParameters(4).Value.ToString()))
        Else
            Throw New ArgumentException
        End If
        Return 0
    End Function
    
    Public Overridable Overloads Function FillPage(ByVal dataSet As EmployeeViewDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IEmployeeViewDataAdapter.FillPage
        If Not fillDataParameters Is Nothing Then
            FillPage(dataSet, fillDataParameters(0).Value.ToString(), fillDataParameters(1).Value.ToString(), fillDataParameters(2).Value.ToString(), Boolean.Parse(fillDataParameters(3).Value.ToString()), Boolean.Parse(fillDataParameters(4).Value.ToString()), startRow, maxRows)
        Else
            Throw New ArgumentException
        End If
        Return 0
    End Function
    
    Public Sub executePrivate( ByVal startRow As Integer, ByVal maxRows As Integer )
        
        ' Rebuilds the WHERE clause GetInternalRecordCount uses, here from the AV fields, so a
        ' page and the count agree on which rows match.
        sDynWhereString = ""
        sDynWhereString = sDynWhereString + " WHERE (T1.[EmployeeFirstName] like " + "'%'" + " + '" + PadRight(RTrim(StringReplace(AV8strFirs, "'", "''")), 50, "%") + "' + '%')"
        sDynWhereString = sDynWhereString + " and (T1.[EmployeeLastName] like " + "'%'" + " + '" + PadRight(RTrim(StringReplace(AV9strLast, "'", "''")), 50, "%") + "' + '%')"
        sDynWhereString = sDynWhereString + " and (T2.[EmployeePosition] like " + "'%'" + " + '" + PadRight(RTrim(StringReplace(AV10strEmp, "'", "''")), 50, "%") + "' + '%')"
        sWhereString = ""
        If AV11blnIna Then
            sWhereString = sWhereString + " and (T1.[EmployeeInactive] = 1)"
        End If
        If AV12blnMas Then
            sWhereString = sWhereString + " and (T1.[EmployeeMaster] = 1)"
        End If
        sDynWhereString = sDynWhereString + sWhereString
        ' Both order strings stay empty, so no ORDER BY is appended anywhere below.
        sDynOrderString = ""
        sDynRevOrderString = ""
        sDynOrderString = If(sDynOrderString, "")
        sDynRevOrderString = If(sDynRevOrderString, "")
        sWhereSep = ""
        ' sDynWhereString always starts with " WHERE (", so it never equals the empty string and
        ' sWhereSep becomes " AND ", which joins the NOT IN test onto the existing conditions.
        If String.Compare(sDynWhereString.TrimEnd(" ".ToCharArray), "".TrimEnd(" ".ToCharArray), False, System.Globalization.CultureInfo.CurrentCulture) <> 0 Then
            sWhereSep = " AND "
        Else
            sWhereSep = " WHERE "
        End If
        
        ' Three shapes: maxRows below 0 selects every match; startRow 0 adds TOP maxRows;
        ' otherwise the outer query keeps EmployeeIDs found in the TOP maxRows matches that are
        ' NOT IN the TOP startRow matches. For startRow 20 and maxRows 10 that skips 20 IDs and
        ' keeps the next 10.
        If maxRows >= 0 Then
            If startRow = 0 Then
                scmdbuf = "SELECT TOP " + maxRows.ToString() + "  T1.[EmployeeID], T1.[EmployeeFirstName], T1.[EmployeeLastName], T1.[EmployeePhone], T1.[EmployeePositionID], T2.[EmployeePosition], T1.[EmployeeNote], T1.[EmployeeInactive], T1.[EmployeeDomainUser], T1.[EmployeeMaster] FROM ([Employee] T1 INNER JOIN [EmployeePosition] T2 ON T2.[EmployeePositionID] = T1.[EmployeePositionID])" + sDynWhereString + sDynOrderString
            Else
                scmdbuf = "SELECT T1.[EmployeeID], T1.[EmployeeFirstName], T1.[EmployeeLastName], T1.[EmployeePhone], T1.[EmployeePositionID], T2.[EmployeePosition], T1.[EmployeeNote], T1.[EmployeeInactive], T1.[EmployeeDomainUser], T1.[EmployeeMaster] FROM ([Employee] T1 INNER JOIN [EmployeePosition] T2 ON T2.[EmployeePositionID] = T1.[EmployeePositionID]) WHERE T1.[EmployeeID] IN ( SELECT TOP " + maxRows.ToString() + " T1.[EmployeeID]  FROM ([Employee] T1 INNER JOIN [EmployeePosition] T2 ON T2.[EmployeePositionID] = T1.[EmployeePositionID])" + sDynWhereString + sWhereSep + "T1.[EmployeeID] NOT IN ( SELECT TOP " + startRow.ToString() + " T1.[EmployeeID]  FROM ([Employee] T1 INNER JOIN [EmployeePosition] T2 ON T2.[EmployeePositionID] = T1.[EmployeePositionID])" + sDynWhereString + sDynOrderString + ")" + sDynOrderString + ")" + sDynOrderString
            End If
        Else
            scmdbuf = "SELECT T1.[EmployeeID], T1.[EmployeeFirstName], T1.[EmployeeLastName], T1.[EmployeePhone], T1.[EmployeePositionID], T2.[EmployeePosition], T1.[EmployeeNote], T1.[EmployeeInactive], T1.[EmployeeDomainUser], T1.[EmployeeMaster] FROM ([Employee] T1 INNER JOIN [EmployeePosition] T2 ON T2.[EmployeePositionID] = T1.[EmployeePositionID])" + sDynWhereString + sDynOrderString
        End If
        
        ' With a transaction, the query runs on that transaction's connection and within it;
        ' without one, a separate read-only connection is taken.
        If Not daCurrentTransaction Is Nothing Then
            connEmployeeSelect2 = dsDefault.GetReadOnlyExternalConnection(daCurrentTransaction.Connection(), daCurrentTransaction)
        Else
            connEmployeeSelect2 = dsDefault.GetReadOnlyConnection
        End If
        
        cmEmployeeSelect2 = connEmployeeSelect2.GetCommand( scmdbuf, false )
        
        cmEmployeeSelect2.ErrorMask = ErrorMask.NotFound
        
        EmployeeSelect2 = cmEmployeeSelect2.FetchData
        
        ' i counts rows added. Columns are read before Read is called, so the reader from
        ' FetchData is used as already on its first row, and HasMoreRows is refreshed from Read at
        ' the bottom of each pass. With maxRows 0 the query asks for TOP 0 and the loop adds
        ' nothing.
        Dim i As Integer = 0

        While ( cmEmployeeSelect2.HasMoreRows AndAlso i <> maxRows )
            m_EmployeeID = dsDefault.Db.GetInt32(EmployeeSelect2, 0, m__EmployeeIDIsNull)
            m_EmployeeFirstName = dsDefault.Db.GetString(EmployeeSelect2, 1, m__EmployeeFirstNameIsNull)
            m_EmployeeLastName = dsDefault.Db.GetString(EmployeeSelect2, 2, m__EmployeeLastNameIsNull)
            m_EmployeePhone = dsDefault.Db.GetString(EmployeeSelect2, 3, m__EmployeePhoneIsNull)
            m_EmployeePositionID = dsDefault.Db.GetInt32(EmployeeSelect2, 4, m__EmployeePositionIDIsNull)
            m_EmployeePosition = dsDefault.Db.GetString(EmployeeSelect2, 5, m__EmployeePositionIsNull)
            m_EmployeeNote = dsDefault.Db.GetString(EmployeeSelect2, 6, m__EmployeeNoteIsNull)
            m_EmployeeInactive = dsDefault.Db.GetBoolean(EmployeeSelect2, 7, m__EmployeeInactiveIsNull)
            m_EmployeeDomainUser = dsDefault.Db.GetString(EmployeeSelect2, 8, m__EmployeeDomainUserIsNull)
            m_EmployeeMaster = dsDefault.Db.GetBoolean(EmployeeSelect2, 9, m__EmployeeMasterIsNull)
            m_EmployeePosition = dsDefault.Db.GetString(EmployeeSelect2, 5, m__EmployeePositionIsNull)
            
            ' NewEmployeeRow gives a detached row with the table's schema; columns are set by
            ' name, and a set null flag stores DBNull instead of the buffered default.
            rowEmployee = EmployeeViewSet.Employee.NewEmployeeRow
            rowEmployee("EmployeeID") = IIf(m__EmployeeIDIsNull, CType(DBNull.Value, Object), CType(m_EmployeeID, Object))
            rowEmployee("EmployeeFirstName") = IIf(m__EmployeeFirstNameIsNull, CType(DBNull.Value, Object), CType(m_EmployeeFirstName, Object))
            rowEmployee("EmployeeLastName") = IIf(m__EmployeeLastNameIsNull, CType(DBNull.Value, Object), CType(m_EmployeeLastName, Object))
            rowEmployee("EmployeePhone") = IIf(m__EmployeePhoneIsNull, CType(DBNull.Value, Object), CType(m_EmployeePhone, Object))
            rowEmployee("EmployeePositionID") = IIf(m__EmployeePositionIDIsNull, CType(DBNull.Value, Object), CType(m_EmployeePositionID, Object))
            rowEmployee("EmployeePosition") = IIf(m__EmployeePositionIsNull, CType(DBNull.Value, Object), CType(m_EmployeePosition, Object))
            rowEmployee("EmployeeNote") = IIf(m__EmployeeNoteIsNull, CType(DBNull.Value, Object), CType(m_EmployeeNote, Object))
            rowEmployee("EmployeeInactive") = IIf(m__EmployeeInactiveIsNull, CType(DBNull.Value, Object), CType(m_EmployeeInactive, Object))
            rowEmployee("EmployeeDomainUser") = IIf(m__EmployeeDomainUserIsNull, CType(DBNull.Value, Object), CType(m_EmployeeDomainUser, Object))
            rowEmployee("EmployeeMaster") = IIf(m__EmployeeMasterIsNull, CType(DBNull.Value, Object), CType(m_EmployeeMaster, Object))

            AddRowEmployee
            i += 1
            
            cmEmployeeSelect2.HasMoreRows = EmployeeSelect2.Read
        End While

        ' The reader is closed before its connection is handed back to the DataStore.
        EmployeeSelect2.Close
        
        dsDefault.CloseConnection( connEmployeeSelect2 )
        
        Cleanup

    End Sub
        
    ''' <summary>
    ''' Disposes the current DataStore and creates a new one on the configured connection string, so
    ''' the next call starts with a fresh store.
    ''' </summary>
    Protected Sub Cleanup()
        dsDefault.Dispose()
        dsDefault = New DataStore(New SqlServerHandler, Configuration.ConnectionString)
        
    End Sub
    
    Private Sub AddRowEmployee()
        EmployeeViewSet.Employee.AddEmployeeRow(rowEmployee)
        ' AcceptChanges marks the row Unchanged, so the filled table reports no pending inserts
        ' for it.
        rowEmployee.AcceptChanges
    End Sub
    
    ''' <summary>
    ''' Resets all per-call state. The transaction slot is read only when no transaction was set
    ''' explicitly or the one held has finished.
    ''' </summary>
    Private Sub Initialize()
        resourceManager = Deklarit.Utils.ResourceManager.Instance
        
        AV8strFirs = ""
        AV9strLast = ""
        AV10strEmp = ""
        AV11blnIna = false
        AV12blnMas = false
        scmdbuf = ""
        sWhereString = ""
        m_RecordCount = 0
        
        sDynWhereString = ""
        sDynOrderString = ""
        sDynRevOrderString = ""
        sWhereSep = ""
        m__EmployeeIDIsNull = false
        m_EmployeeID = 0
        m__EmployeeFirstNameIsNull = false
        m_EmployeeFirstName = ""
        m__EmployeeLastNameIsNull = false
        m_EmployeeLastName = ""
        m__EmployeePhoneIsNull = false
        m_EmployeePhone = ""
        m__EmployeePositionIDIsNull = false
        m_EmployeePositionID = 0
        m__EmployeePositionIsNull = false
        m_EmployeePosition = ""
        m__EmployeeNoteIsNull = false
        m_EmployeeNote = ""
        m__EmployeeInactiveIsNull = false
        m_EmployeeInactive = False
        m__EmployeeDomainUserIsNull = false
        m_EmployeeDomainUser = ""
        m__EmployeeMasterIsNull = false
        m_EmployeeMaster = False
        If (Transaction Is Nothing) OrElse (Transaction.Connection Is Nothing) Then
            Transaction = CType(System.Threading.Thread.GetData(System.Threading.Thread.GetNamedDataSlot("_Deklarit_Transaction")), IDbTransaction)
        End If
    End Sub
    
End Class
