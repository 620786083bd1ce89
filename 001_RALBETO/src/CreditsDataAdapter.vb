' Moves credits and their credit lines between a SQL Server database and a typed CreditsDataSet,
' and implements IDataAdapter. The Fill methods run one query for credits (by key, by order, by
' approver, or all, with optional paging). For each credit found they run a second query for its
' lines, and CompanyID and CreditReasonID come from the credit's Orders row. Update walks the
' changed credits inside one transaction, compares each stored row with its snapshot of original
' values under an update lock, runs the insert, update or delete, and writes the credit's lines
' before a delete or after an insert or update. Every public entry starts with InitializeMembers,
' which resets the working fields and creates a new DataStore, and ends with Cleanup, which
' disposes it; rowCredits, rowCreditsLines and Gx_mode carry the current row and statement type
' between the private methods.
Option Strict Off
Imports System.Data.SqlClient
Imports System.Resources
Imports Deklarit.Data
Imports Deklarit.Utils
''' <summary>
''' Inherits MarshalByRefObject, so a remote caller works on this instance by reference rather than
''' on a copy. It implements both the plain IDataAdapter contract and ICreditsDataAdapter.
''' </summary>
Public Class CreditsDataAdapter
    Inherits MarshalByRefObject
    Implements System.Data.IDataAdapter, ICreditsDataAdapter

    ''' <summary>
    ''' Data set being filled or saved. InitializeMembers puts a fresh one here, and each fill and
    ''' update path then replaces it with the caller's set, so rows are added straight into the
    ''' caller's tables.
    ''' </summary>
    Public CreditsSet As CreditsDataSet
    ''' <summary>
    ''' External transaction handed to GetReadWriteConnection in Update. When it is empty or
    ''' finished, Initialize takes one from the thread's named data slot instead.
    ''' </summary>
    Public daCurrentTransaction As IDbTransaction
    ''' <summary>
    ''' Line row currently being loaded or written. CreateNewRowCreditslines, the line scan methods
    ''' and the line write methods all work through this field instead of passing rows as arguments.
    ''' </summary>
    Public rowCreditsLines As CreditsDataSet.CreditsLinesRow
    ''' <summary>
    ''' Credit row currently being loaded or written. The Fill methods also use a new, not yet added
    ''' row here just to carry the key or filter value into the query.
    ''' </summary>
    Public rowCredits As CreditsDataSet.CreditsRow

    ''' <summary>
    ''' When set, Fill(CreditsDataSet) loads only the credit whose ID is in element 0 instead of
    ''' loading all credits; GetFillParameters creates it.
    ''' </summary>
    Public fillDataParameters As SqlParameter()
    ''' <summary>
    ''' Set to 1 when the last credit read found a row and 0 otherwise; it drives the credit load
    ''' loop and the Boolean result of FillByCreditID.
    ''' </summary>
    Private RcdFound48 As Short
    ''' <summary>
    ''' Same found flag for credit lines, set by the line scan methods and tested by
    ''' LoadDataCreditslines.
    ''' </summary>
    Private RcdFound49 As Short
    ''' <summary>
    ''' SQL text built by the credit scan methods, including the paging numbers, before it is passed
    ''' to GetCommand.
    ''' </summary>
    Private scmdbuf As String
    ''' <summary>
    ''' True when the credit being saved is a deleted row; ReadRowCredits sets it and Update tests
    ''' it to choose Delete.
    ''' </summary>
    Private _Gxremove As Boolean
    ''' <summary>
    ''' Snapshot of the line's values as first read, taken by ReadRowCreditslines and compared
    ''' column by column in CheckOptimisticConcurrencyCreditslines; for added rows it holds the
    ''' current values.
    ''' </summary>
    Private m__RequestedQuantityOriginal As Object
    Private m__RequestedItemPriceOriginal As Object
    Private m__AcceptedQuantityOriginal As Object
    Private m__AcceptedItemPriceOriginal As Object
    Private m__NotesOriginal As Object
    Private m__CreditLineApprovedOriginal As Object
    Private m__ProductIDOriginal As Object
    ''' <summary>
    ''' True when the line being saved is a deleted row; ReadRowCreditslines sets it and
    ''' ProcessNestedLevelCreditslines tests it.
    ''' </summary>
    Private _Gxremove31 As Boolean
    ''' <summary>
    ''' Intermediate result of the value comparisons, which both concurrency checks split over two
    ''' If statements.
    ''' </summary>
    Private _Condition As Boolean
    ''' <summary>
    ''' Snapshot of the credit's values as first read, taken by ReadRowCredits and compared in
    ''' CheckOptimisticConcurrencyCredits.
    ''' </summary>
    Private m__RequestedDateOriginal As Object
    Private m__CustomerReferenceOriginal As Object
    Private m__ImportedOriginal As Object
    Private m__CommentOriginal As Object
    Private m__CreditApprovedOriginal As Object
    Private m__OrderIDOriginal As Object
    Private m__ApprovedByIDOriginal As Object
    ''' <summary>
    ''' Connection source created anew by InitializeMembers for each public call and disposed by
    ''' Cleanup at its end.
    ''' </summary>
    Private dsDefault As DataStore
    Private resourceManager As System.Resources.ResourceManager
    ''' <summary>
    ''' The count queries use the Select1 fields for the filtered counts and the Select2 fields for
    ''' the total.
    ''' </summary>
    Private connCreditsSelect1 As ReadOnlyConnection
    Private cmCreditsSelect1 As ReadOnlyCommand
    Private CreditsSelect1 As IDataReader
    Private connCreditsSelect2 As ReadOnlyConnection
    Private cmCreditsSelect2 As ReadOnlyCommand
    Private CreditsSelect2 As IDataReader
    ''' <summary>
    ''' Read-write connection opened in Update. All locking reads, inserts, updates and deletes go
    ''' through it, so they share its transaction.
    ''' </summary>
    Private connDefault As ReadWriteConnection
    ''' <summary>
    ''' Lines reader, kept open from ScanStartCreditslines through ScanEndCreditslines for one
    ''' credit.
    ''' </summary>
    Private connCreditsLinesSelect2 As ReadOnlyConnection
    Private cmCreditsLinesSelect2 As ReadOnlyCommand
    Private CreditsLinesSelect2 As IDataReader
    ''' <summary>
    ''' Credits reader, kept open while LoadDataCredits walks it. Each credit's lines are read on a
    ''' separate connection while this reader is still open.
    ''' </summary>
    Private connCreditsSelect5 As ReadOnlyConnection
    Private cmCreditsSelect5 As ReadOnlyCommand
    Private CreditsSelect5 As IDataReader
    ''' <summary>
    ''' Statement type of the row being handled. The concurrency checks skip their locking read when
    ''' it is Insert, and the Updating events report it.
    ''' </summary>
    Private Gx_mode As StatementType
    ''' <summary>
    ''' Saved copies of Gx_mode, restored after nested steps that overwrite it.
    ''' </summary>
    Private sMode49 As StatementType
    Private sMode48 As StatementType

    ''' <summary>
    ''' Does nothing. Every public method calls InitializeMembers itself, so no state exists until
    ''' the first call.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Must run before any query, because it creates dsDefault, which every read and write uses,
    ''' and resets the working fields through Initialize. The CreditsDataSet created here is
    ''' replaced by the caller's set in every fill and update path.
    ''' </summary>
    Private Sub InitializeMembers()
        CreditsSet = New CreditsDataSet()

        Initialize()

        dsDefault = New DataStore(New SqlServerHandler, _
                                  Configuration.ConnectionString)
    End Sub

    ''' <summary>
    ''' Set this before Update to enlist the writes in an outside transaction. Initialize keeps the
    ''' value for as long as its Connection is still set.
    ''' </summary>
    Public Property Transaction() As IDbTransaction
        Get
            Return daCurrentTransaction
        End Get
        Set(ByVal Value As IDbTransaction)
            daCurrentTransaction = Value
        End Set
    End Property

    ''' <summary>
    ''' Always reports Passthrough, and assigned values are ignored.
    ''' </summary>
    Public Property MissingMappingAction() As System.Data.MissingMappingAction Implements System.Data.IDataAdapter.MissingMappingAction
        Get
            Return System.Data.MissingMappingAction.Passthrough
        End Get
        Set(ByVal Value As System.Data.MissingMappingAction)

        End Set
    End Property

    ''' <summary>
    ''' Always reports Ignore, and assigned values are ignored.
    ''' </summary>
    Public Property MissingSchemaAction() As System.Data.MissingSchemaAction Implements System.Data.IDataAdapter.MissingSchemaAction
        Get
            Return System.Data.MissingSchemaAction.Ignore
        End Get
        Set(ByVal Value As System.Data.MissingSchemaAction)

        End Set
    End Property

    ''' <summary>
    ''' Each read returns a new empty collection, so mappings added to it are not kept and nothing
    ''' in this adapter reads them.
    ''' </summary>
    Public ReadOnly Property TableMappings() As System.Data.ITableMappingCollection Implements System.Data.IDataAdapter.TableMappings
        Get
            Dim dtm As New System.Data.Common.DataTableMappingCollection
            Return dtm
        End Get
    End Property

    ''' <summary>
    ''' Adds no schema. It returns the tables already in the data set, whatever schemaType is; for a
    ''' data set with no tables, ReDim to -1 yields an empty array.
    ''' </summary>
    Public Overridable Function FillSchema(ByVal dataSet As DataSet, ByVal schemaType As System.Data.SchemaType) As DataTable() Implements System.Data.IDataAdapter.FillSchema
        Dim addedSchema As DataTable()

        ReDim addedSchema(dataSet.Tables.Count - 1)
        dataSet.Tables.CopyTo(addedSchema, 0)

        Return addedSchema
    End Function

    ''' <summary>
    ''' Reads the CreditID column of the record and loads that credit through the throwing Fill, so
    ''' a missing credit raises CreditsNotFoundException.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As CreditsDataSet, ByVal dataRecord As System.Data.IDataRecord) As Integer
        Return Fill(dataSet, CType(dataRecord("CreditID"), Integer))
    End Function

    ''' <summary>
    ''' DataRow form of the same call; CType raises InvalidCastException when the CreditID column
    ''' holds DBNull.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As CreditsDataSet, ByVal dataRecord As DataRow) As Integer
        Return Fill(dataSet, CType(dataRecord("CreditID"), Integer))
    End Function

    ''' <summary>
    ''' Loads one credit and all of its lines. The new row only carries the key into GetByPrimaryKey
    ''' and is added to the set only when a credit is found. Returns False when no credit has this
    ''' ID, leaving the set unchanged.
    ''' </summary>
    Public Overridable Function FillByCreditID(ByVal dataSet As CreditsDataSet, ByVal creditID As Integer) As Boolean Implements ICreditsDataAdapter.FillByCreditID
        InitializeMembers()

        CreditsSet = dataSet
        rowCredits = CreditsSet.Credits.NewCreditsRow

        rowCredits.CreditID = creditID

        Try
            ' LoadTableCredits adds the credit and then its lines. AcceptChanges afterwards marks
            ' the loaded rows Unchanged, so a later Update does not treat them as inserts.
            LoadTableCredits()

            dataSet.AcceptChanges()
        Finally
            Cleanup()
        End Try

        ' RcdFound48 still holds the result of GetByPrimaryKey here, because Cleanup only disposes
        ' the DataStore.
        If (RcdFound48 = 0) Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Throwing form of FillByCreditID. The return value is always 0, not a row count.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As CreditsDataSet, ByVal creditID As Integer) As Integer Implements ICreditsDataAdapter.Fill
        If Not (FillByCreditID(dataSet, creditID)) Then
            Throw New CreditsNotFoundException(String.Format(System.Globalization.CultureInfo.InvariantCulture, _
         resourceManager.GetString("inex"), "Credits"))
        End If

        Return 0
    End Function

    Public Overridable Function Fill(ByVal dataSet As CreditsDataSet) As Integer Implements ICreditsDataAdapter.Fill

        ' The parameter Value must be set before the call: Nothing makes ToString fail, text that
        ' is not an Integer makes Parse throw, and a missing credit raises
        ' CreditsNotFoundException.
        If Not IsNothing(fillDataParameters) Then
            'a stored procedure call is ongoing
            Fill(dataSet, Integer.Parse(fillDataParameters(0).Value.ToString))

        Else
            Try
                InitializeMembers()

                CreditsSet = dataSet

                ' Start row 0 with maxRows -1 loads every credit, each with its lines.
                LoadChildCredits(0, -1)

                dataSet.AcceptChanges()
            Finally
                Cleanup()
            End Try
        End If

        Return 0
    End Function


    ''' <summary>
    ''' Loads every credit whose ApprovedByID matches, each with its lines. The new row only carries
    ''' the filter value into ScanByApprovedByID and becomes the first loaded credit if there is
    ''' one. Returns 0 whatever the number of rows.
    ''' </summary>
    Public Overridable Function FillByApprovedByID(ByVal dataSet As CreditsDataSet, ByVal approvedByID As Integer) As Integer Implements ICreditsDataAdapter.FillByApprovedByID
        InitializeMembers()

        CreditsSet = dataSet
        rowCredits = CreditsSet.Credits.NewCreditsRow

        rowCredits.ApprovedByID = approvedByID

        Try
            LoadByApprovedByID(0, -1)

            dataSet.AcceptChanges()
        Finally
            Cleanup()
        End Try

        Return 0
    End Function

    ''' <summary>
    ''' Loads one page of the same result, ordered by CreditID: startRow rows are skipped and at
    ''' most maxRows are loaded. For example, startRow 20 and maxRows 10 load the 21st to 30th
    ''' matching credits.
    ''' </summary>
    Public Overridable Function FillPageByApprovedByID(ByVal dataSet As CreditsDataSet, ByVal approvedByID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements ICreditsDataAdapter.FillPageByApprovedByID
        InitializeMembers()

        CreditsSet = dataSet
        rowCredits = CreditsSet.Credits.NewCreditsRow

        rowCredits.ApprovedByID = approvedByID

        Try
            LoadByApprovedByID(startRow, maxRows)

            dataSet.AcceptChanges()
        Finally
            Cleanup()
        End Try

        Return 0
    End Function

    ''' <summary>
    ''' The count runs on a read-only connection, and the DataStore is disposed in the Finally block
    ''' even when the query throws.
    ''' </summary>
    Public Overridable Function GetRecordCountByApprovedByID(ByVal approvedByID As Integer) As Integer Implements ICreditsDataAdapter.GetRecordCountByApprovedByID
        InitializeMembers()
        Try
            Return GetInternalRecordCountByApprovedByID(approvedByID)
        Finally
            Cleanup()
        End Try
    End Function

    ''' <summary>
    ''' Counts Credits rows without the Orders join that the scan methods use, so a credit whose
    ''' order row is absent is counted here but not loaded by FillByApprovedByID.
    ''' </summary>
    Private Function GetInternalRecordCountByApprovedByID(ByVal approvedByID As Integer) As Integer
        Dim recordsCount As Integer

        connCreditsSelect1 = dsDefault.GetReadOnlyConnection

        cmCreditsSelect1 = connCreditsSelect1.GetCommand("SELECT COUNT(*) FROM [Credits] (NOLOCK) WHERE [ApprovedByID] = @ApprovedByID ", False)

        ' The parameter is added only when the command has none, so a command that already carries
        ' its parameters does not get a second copy; the same check comes before every
        ' SetParameter in this class.
        If cmCreditsSelect1.IDbCommand.Parameters.Count = 0 Then
            cmCreditsSelect1.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ApprovedByID", SqlDbType.Int))
        End If

        cmCreditsSelect1.SetParameter(0, approvedByID)

        ' Column 0 is read right after FetchData without a Read call, so FetchData returns a
        ' reader that is already on the result row.
        CreditsSelect1 = cmCreditsSelect1.FetchData()

        If CreditsSelect1.IsDBNull(0) Then
            recordsCount = 0
        Else
            recordsCount = CreditsSelect1.GetInt32(0)
        End If

        CreditsSelect1.Close()

        dsDefault.CloseConnection(connCreditsSelect1)

        Return recordsCount
    End Function


    ''' <summary>
    ''' Same pattern as FillByApprovedByID, filtering on OrderID instead.
    ''' </summary>
    Public Overridable Function FillByOrderID(ByVal dataSet As CreditsDataSet, ByVal orderID As Integer) As Integer Implements ICreditsDataAdapter.FillByOrderID
        InitializeMembers()

        CreditsSet = dataSet
        rowCredits = CreditsSet.Credits.NewCreditsRow

        rowCredits.OrderID = orderID

        Try
            LoadByOrderID(0, -1)

            dataSet.AcceptChanges()
        Finally
            Cleanup()
        End Try

        Return 0
    End Function

    ''' <summary>
    ''' Paged form. With startRow 0 the query uses TOP maxRows alone; otherwise it first excludes
    ''' the startRow lowest matching CreditIDs.
    ''' </summary>
    Public Overridable Function FillPageByOrderID(ByVal dataSet As CreditsDataSet, ByVal orderID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements ICreditsDataAdapter.FillPageByOrderID
        InitializeMembers()

        CreditsSet = dataSet
        rowCredits = CreditsSet.Credits.NewCreditsRow

        rowCredits.OrderID = orderID

        Try
            LoadByOrderID(startRow, maxRows)

            dataSet.AcceptChanges()
        Finally
            Cleanup()
        End Try

        Return 0
    End Function

    Public Overridable Function GetRecordCountByOrderID(ByVal orderID As Integer) As Integer Implements ICreditsDataAdapter.GetRecordCountByOrderID
        InitializeMembers()
        Try
            Return GetInternalRecordCountByOrderID(orderID)
        Finally
            Cleanup()
        End Try
    End Function

    ''' <summary>
    ''' Like the ApprovedByID count, this counts Credits alone without the Orders join.
    ''' </summary>
    Private Function GetInternalRecordCountByOrderID(ByVal orderID As Integer) As Integer
        Dim recordsCount As Integer

        connCreditsSelect1 = dsDefault.GetReadOnlyConnection

        cmCreditsSelect1 = connCreditsSelect1.GetCommand("SELECT COUNT(*) FROM [Credits] (NOLOCK) WHERE [OrderID] = @OrderID ", False)

        If cmCreditsSelect1.IDbCommand.Parameters.Count = 0 Then
            cmCreditsSelect1.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@OrderID", SqlDbType.Int))
        End If

        cmCreditsSelect1.SetParameter(0, orderID)

        CreditsSelect1 = cmCreditsSelect1.FetchData()

        If CreditsSelect1.IsDBNull(0) Then
            recordsCount = 0
        Else
            recordsCount = CreditsSelect1.GetInt32(0)
        End If

        CreditsSelect1.Close()

        dsDefault.CloseConnection(connCreditsSelect1)

        Return recordsCount
    End Function


    ''' <summary>
    ''' IDataAdapter entry point. A CreditsDataSet is filled directly; any other DataSet gets a
    ''' temporary CreditsDataSet that is filled and then merged in, and Merge adds its tables and
    ''' columns. Returns 0 either way.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As DataSet) As Integer Implements System.Data.IDataAdapter.Fill, ICreditsDataAdapter.Fill
        CreditsSet = TryCast(dataSet, CreditsDataSet)

        If CreditsSet Is Nothing Then
            CreditsSet = New CreditsDataSet()
            Fill(CreditsSet)
            dataSet.Merge(CreditsSet)
            Return 0
        End If

        Return Fill(CreditsSet)
    End Function

    ''' <summary>
    ''' Loads one page of all credits, ordered by CreditID, with each credit's lines. A negative
    ''' maxRows makes ScanStartCredits drop paging and ignore startRow, so every credit is loaded.
    ''' </summary>
    Public Overridable Function FillPage(ByVal dataSet As CreditsDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements ICreditsDataAdapter.FillPage
        InitializeMembers()

        CreditsSet = dataSet

        Try
            LoadChildCredits(startRow, maxRows)

            dataSet.AcceptChanges()
        Finally
            Cleanup()
        End Try

        Return 0
    End Function

    ''' <summary>
    ''' Total number of credits, counted without the Orders join.
    ''' </summary>
    Public Overridable Function GetRecordCount() As Integer Implements ICreditsDataAdapter.GetRecordCount
        InitializeMembers()

        Try
            Return GetInternalRecordCount()
        Finally
            Cleanup()
        End Try
    End Function

    Private Function GetInternalRecordCount() As Integer
        Dim RecordsCount As Integer

        connCreditsSelect2 = dsDefault.GetReadOnlyConnection

        cmCreditsSelect2 = connCreditsSelect2.GetCommand("SELECT COUNT(*) FROM [Credits] (NOLOCK) ", False)

        CreditsSelect2 = cmCreditsSelect2.FetchData()

        If CreditsSelect2.IsDBNull(0) Then
            RecordsCount = 0
        Else
            RecordsCount = CreditsSelect2.GetInt32(0)
        End If

        CreditsSelect2.Close()

        dsDefault.CloseConnection(connCreditsSelect2)

        Return RecordsCount
    End Function

    ''' <summary>
    ''' Creates the single CreditID parameter on the first call and returns the same array
    ''' afterwards. Setting its Value switches Fill(CreditsDataSet) to loading that one credit.
    ''' </summary>
    Public Overridable Function GetFillParameters() As System.Data.IDataParameter() Implements System.Data.IDataAdapter.GetFillParameters
        If IsNothing(fillDataParameters) Then
            Dim param As New System.Data.SqlClient.SqlParameter("CreditID", SqlDbType.Int)
            fillDataParameters = New SqlParameter() {param}
        End If
        Return fillDataParameters
    End Function

    ''' <summary>
    ''' Saves all changes in one database transaction. Any exception rolls back every statement
    ''' already run and is rethrown, and AcceptChanges runs only after Commit, so after a failure
    ''' the set keeps its pending changes.
    ''' </summary>
    Public Overridable Function Update(ByVal dataSet As DataSet) As Integer Implements System.Data.IDataAdapter.Update, ICreditsDataAdapter.Update
        InitializeMembers()

        Try
            ' The connection is obtained before the data set is checked. A DataSet that is not a
            ' CreditsDataSet fails the implicit conversion on the next line, which Option Strict
            ' Off lets compile, and is cleaned up and rethrown here.
            connDefault = dsDefault.GetReadWriteConnection(daCurrentTransaction)

            CreditsSet = dataSet
        Catch
            Cleanup()
            Throw
        End Try
        ' A data set of Nothing reaches the Else branch and raises ArgumentException after
        ' Cleanup.
        If Not CreditsSet Is Nothing Then
            Try
                connDefault.BeginTransaction()

                Try
                    Dim creditsRow As CreditsDataSet.CreditsRow

                    For Each creditsRow In CreditsSet.Credits
                        rowCredits = creditsRow
                        ' Unchanged credits are skipped together with their lines. Lines are
                        ' written only from InsertCredits, UpdateCredits or Delete, so a credit
                        ' counts as changed when one of its lines is.
                        If Helpers.IsRowChanged(rowCredits) Then

                            ' Takes the snapshot and, for a deleted row, replaces rowCredits with
                            ' a copy of its original version. The choice between Delete and
                            ' UpdateCredits therefore rests on _Gxremove rather than on the row's
                            ' state.
                            ReadRowCredits()

                            If (rowCredits.RowState = DataRowState.Added) Then
                                InsertCredits()
                            Else
                                If Me._Gxremove Then
                                    Delete()
                                Else
                                    UpdateCredits()
                                End If
                            End If
                        End If
                    Next

                    connDefault.Commit()
                    ' AcceptChanges on the whole set removes deleted rows and marks the rest
                    ' Unchanged, including the lines written through their credits.
                    dataSet.AcceptChanges()
                Catch e As Exception
                    connDefault.Rollback()
                    Throw
                End Try
            Finally
                Cleanup()
            End Try
        Else
            Cleanup()
            Throw New ArgumentException(resourceManager.GetString("nulldset"))
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Adds the current line row to the set; called once for each line the scan found.
    ''' </summary>
    Private Sub LoadRowCreditslines()
        AddRowCreditslines()
    End Sub

    ''' <summary>
    ''' Prepares a changed line for writing: Gx_mode from its row state, and the value snapshot used
    ''' by the concurrency check. Added rows have no Original version, so their current values are
    ''' taken. A deleted row's current values cannot be read, so the row is replaced by a copy of
    ''' its original version and flagged in _Gxremove31.
    ''' </summary>
    Private Sub ReadRowCreditslines()
        Gx_mode = Mode.FromRowState(rowCreditsLines.RowState)

        If rowCreditsLines.RowState <> DataRowState.Added Then
            m__RequestedQuantityOriginal = rowCreditsLines("RequestedQuantity", DataRowVersion.Original)
            m__RequestedItemPriceOriginal = rowCreditsLines("RequestedItemPrice", DataRowVersion.Original)
            m__AcceptedQuantityOriginal = rowCreditsLines("AcceptedQuantity", DataRowVersion.Original)
            m__AcceptedItemPriceOriginal = rowCreditsLines("AcceptedItemPrice", DataRowVersion.Original)
            m__NotesOriginal = rowCreditsLines("Notes", DataRowVersion.Original)
            m__CreditLineApprovedOriginal = rowCreditsLines("CreditLineApproved", DataRowVersion.Original)
            m__ProductIDOriginal = rowCreditsLines("ProductID", DataRowVersion.Original)
        Else
            m__RequestedQuantityOriginal = rowCreditsLines("RequestedQuantity")
            m__RequestedItemPriceOriginal = rowCreditsLines("RequestedItemPrice")
            m__AcceptedQuantityOriginal = rowCreditsLines("AcceptedQuantity")
            m__AcceptedItemPriceOriginal = rowCreditsLines("AcceptedItemPrice")
            m__NotesOriginal = rowCreditsLines("Notes")
            m__CreditLineApprovedOriginal = rowCreditsLines("CreditLineApproved")
            m__ProductIDOriginal = rowCreditsLines("ProductID")
        End If
        _Gxremove31 = (rowCreditsLines.RowState = DataRowState.Deleted)
        If _Gxremove31 Then
            rowCreditsLines = DataSetUtil.CloneOriginalDataRow(rowCreditsLines)
        End If
    End Sub

    ''' <summary>
    ''' Runs only after a line insert or update has hit a foreign key error, and always ends in an
    ''' exception: ProductForeignKeyNotFoundException when ProductID has no Product row, otherwise
    ''' the generic ForeignKeyNotFoundException.
    ''' </summary>
    Private Sub CheckIntegrityErrorsCreditslines()
        Dim dr As System.Data.IDataReader

        Dim connCreditslinesCheck As ReadOnlyConnection
        Dim cmCreditslinesCheck As ReadOnlyCommand

        connCreditslinesCheck = dsDefault.GetReadOnlyConnection

        cmCreditslinesCheck = connCreditslinesCheck.GetCommand("SELECT [ProductID] FROM [Product] (NOLOCK) WHERE [ProductID] = @ProductID ", False)

        If cmCreditslinesCheck.IDbCommand.Parameters.Count = 0 Then
            cmCreditslinesCheck.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ProductID", SqlDbType.Int))
        End If

        cmCreditslinesCheck.SetParameter(0, rowCreditsLines("ProductID"))

        dr = cmCreditslinesCheck.FetchData

        If Not cmCreditslinesCheck.HasMoreRows Then

            dr.Close()
            dsDefault.CloseConnection(connCreditslinesCheck)

            Throw New ProductForeignKeyNotFoundException(String.Format(System.Globalization.CultureInfo.InvariantCulture, _
         resourceManager.GetString("inex"), "Product"))
        End If

        dr.Close()

        dsDefault.CloseConnection(connCreditslinesCheck)
        Throw New ForeignKeyNotFoundException(resourceManager.GetString("refinterror"))
    End Sub

    ' UPDLOCK on ReadCommand allows us to avoid DeadLocks
    Private Sub CheckOptimisticConcurrencyCreditslines()
        Dim dr As System.Data.IDataReader
        Dim cmOptimisticConcurrencyCreditslines As ReadWriteCommand

        ' Inserts have nothing stored to compare with. For updates and deletes the line is read
        ' again with UPDLOCK on the write connection, so SQL Server holds that lock until the
        ' Update transaction commits or rolls back.
        If Gx_mode <> StatementType.Insert Then
            cmOptimisticConcurrencyCreditslines = connDefault.GetCommand("SELECT [CreditID], [CreditLineID], [RequestedQuantity], [RequestedItemPrice], [AcceptedQuantity], [AcceptedItemPrice], [Notes], [CreditLineApproved], [ProductID] FROM [CreditsLines] (UPDLOCK) WHERE [CreditID] = @CreditID AND [CreditLineID] = @CreditLineID ", False)

            If cmOptimisticConcurrencyCreditslines.IDbCommand.Parameters.Count = 0 Then
                cmOptimisticConcurrencyCreditslines.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CreditID", SqlDbType.Int))
                cmOptimisticConcurrencyCreditslines.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CreditLineID", SqlDbType.Int))
            End If

            cmOptimisticConcurrencyCreditslines.SetParameter(0, rowCreditsLines("CreditID"))
            cmOptimisticConcurrencyCreditslines.SetParameter(1, rowCreditsLines("CreditLineID"))

            dr = cmOptimisticConcurrencyCreditslines.FetchData()

            ' A row locked by another session is reported as CreditsLinesDataLockedException
            ' before any value is compared.
            If cmOptimisticConcurrencyCreditslines.Locked Then
                dr.Close()
                Throw New CreditsLinesDataLockedException(String.Format(System.Globalization.CultureInfo.InvariantCulture, _
             resourceManager.GetString("lock"), "CreditsLines"))
            End If

            ' Together, the two If statements throw CreditsLinesDataChangedException when the line
            ' no longer exists or any of its seven value columns differs from the snapshot; the
            ' key columns 0 and 1 are not compared. When no row was found, OrElse short-circuits
            ' before any column is read. For example, a snapshot RequestedQuantity of 5 against a
            ' stored 6 sets _Condition True, and the second If throws.
            _Condition = False
            If (Not (cmOptimisticConcurrencyCreditslines.HasMoreRows AndAlso _
                 m__RequestedQuantityOriginal.Equals(dsDefault.Db.GetDecimal(dr, 2)) AndAlso _
                 m__RequestedItemPriceOriginal.Equals(dsDefault.Db.GetDecimal(dr, 3)) AndAlso _
                 m__AcceptedQuantityOriginal.Equals(dsDefault.Db.GetDecimal(dr, 4)) AndAlso _
                 m__AcceptedItemPriceOriginal.Equals(dsDefault.Db.GetDecimal(dr, 5))) _
            OrElse _
            Not StringUtil.ObjectStringEquals(m__NotesOriginal, dsDefault.Db.GetString(dr, 6))) Then
                _Condition = True
            End If
            If (Not (Not _Condition AndAlso _
            m__CreditLineApprovedOriginal.Equals(dsDefault.Db.GetBoolean(dr, 7))) OrElse _
            Not m__ProductIDOriginal.Equals(dsDefault.Db.GetInt32(dr, 8))) Then
                dr.Close()
                Throw New CreditsLinesDataChangedException(String.Format(System.Globalization.CultureInfo.InvariantCulture, _
             resourceManager.GetString("waschg"), "CreditsLines"))
            End If

            dr.Close()
        End If
    End Sub


    ''' <summary>
    ''' Called with Gx_mode Insert, so the concurrency check inside does nothing. The caller's row
    ''' supplies both key columns, CreditID and CreditLineID.
    ''' </summary>
    Private Sub InsertCreditslines()
        CheckOptimisticConcurrencyCreditslines()
        AfterConfirmCreditslines()

        Dim cmInsertCreditslines As ReadWriteCommand
        cmInsertCreditslines = connDefault.GetCommand("INSERT INTO [CreditsLines] ([CreditID], [CreditLineID], [RequestedQuantity], [RequestedItemPrice], [AcceptedQuantity], [AcceptedItemPrice], [Notes], [CreditLineApproved], [ProductID]) VALUES (@CreditID, @CreditLineID, @RequestedQuantity, @RequestedItemPrice, @AcceptedQuantity, @AcceptedItemPrice, @Notes, @CreditLineApproved, @ProductID)", False)

        If cmInsertCreditslines.IDbCommand.Parameters.Count = 0 Then
            cmInsertCreditslines.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CreditID", SqlDbType.Int))
            cmInsertCreditslines.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CreditLineID", SqlDbType.Int))
            cmInsertCreditslines.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@RequestedQuantity", SqlDbType.Decimal))
            cmInsertCreditslines.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@RequestedItemPrice", SqlDbType.Decimal))
            cmInsertCreditslines.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@AcceptedQuantity", SqlDbType.Decimal))
            cmInsertCreditslines.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@AcceptedItemPrice", SqlDbType.Decimal))
            cmInsertCreditslines.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Notes", SqlDbType.VarChar, 200))
            cmInsertCreditslines.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CreditLineApproved", SqlDbType.Bit))
            cmInsertCreditslines.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ProductID", SqlDbType.Int))
        End If

        cmInsertCreditslines.ErrorMask = ErrorMask.ForeignKey

        cmInsertCreditslines.SetParameter(0, rowCreditsLines("CreditID"))
        cmInsertCreditslines.SetParameter(1, rowCreditsLines("CreditLineID"))
        cmInsertCreditslines.SetParameter(2, rowCreditsLines("RequestedQuantity"))
        cmInsertCreditslines.SetParameter(3, rowCreditsLines("RequestedItemPrice"))
        cmInsertCreditslines.SetParameter(4, rowCreditsLines("AcceptedQuantity"))
        cmInsertCreditslines.SetParameter(5, rowCreditsLines("AcceptedItemPrice"))
        cmInsertCreditslines.SetParameter(6, rowCreditsLines("Notes"))
        cmInsertCreditslines.SetParameter(7, rowCreditsLines("CreditLineApproved"))
        cmInsertCreditslines.SetParameter(8, rowCreditsLines("ProductID"))

        cmInsertCreditslines.ExecuteStmt()

        ' A line whose CreditID and CreditLineID pair already exists in the table is reported as
        ' CreditsLinesDuplicateKeyException.
        If cmInsertCreditslines.DupKey Then
            Throw New CreditsLinesDuplicateKeyException(resourceManager.GetString("noupdate"))
        End If


        ' CheckIntegrityErrorsCreditslines throws in every case, so a failed line never reaches
        ' the Updated event below.
        If cmInsertCreditslines.ForeignKeyError Then
            CheckIntegrityErrorsCreditslines()
        End If

        ' CreditsLinesUpdated fires only after the statement has run without a key error;
        ' CreditsLinesUpdating fired earlier from AfterConfirmCreditslines.
        OnCreditsLinesUpdated(New CreditsLinesEventArgs(rowCreditsLines, StatementType.Insert))

        EndLevelCreditslines()
    End Sub

    ''' <summary>
    ''' Rewrites every value column of the line identified by CreditID and CreditLineID, after the
    ''' locking check has shown that the stored row still matches the snapshot.
    ''' </summary>
    Private Sub UpdateCreditslines()
        CheckOptimisticConcurrencyCreditslines()
        AfterConfirmCreditslines()

        Dim cmUpdateCreditslines As ReadWriteCommand
        cmUpdateCreditslines = connDefault.GetCommand("UPDATE [CreditsLines] SET [RequestedQuantity]=@RequestedQuantity, [RequestedItemPrice]=@RequestedItemPrice, [AcceptedQuantity]=@AcceptedQuantity, [AcceptedItemPrice]=@AcceptedItemPrice, [Notes]=@Notes, [CreditLineApproved]=@CreditLineApproved, [ProductID]=@ProductID  WHERE [CreditID] = @CreditID AND [CreditLineID] = @CreditLineID", False)

        If cmUpdateCreditslines.IDbCommand.Parameters.Count = 0 Then
            cmUpdateCreditslines.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@RequestedQuantity", SqlDbType.Decimal))
            cmUpdateCreditslines.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@RequestedItemPrice", SqlDbType.Decimal))
            cmUpdateCreditslines.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@AcceptedQuantity", SqlDbType.Decimal))
            cmUpdateCreditslines.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@AcceptedItemPrice", SqlDbType.Decimal))
            cmUpdateCreditslines.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Notes", SqlDbType.VarChar, 200))
            cmUpdateCreditslines.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CreditLineApproved", SqlDbType.Bit))
            cmUpdateCreditslines.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ProductID", SqlDbType.Int))
            cmUpdateCreditslines.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CreditID", SqlDbType.Int))
            cmUpdateCreditslines.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CreditLineID", SqlDbType.Int))
        End If

        cmUpdateCreditslines.ErrorMask = ErrorMask.ForeignKey

        cmUpdateCreditslines.SetParameter(0, rowCreditsLines("RequestedQuantity"))
        cmUpdateCreditslines.SetParameter(1, rowCreditsLines("RequestedItemPrice"))
        cmUpdateCreditslines.SetParameter(2, rowCreditsLines("AcceptedQuantity"))
        cmUpdateCreditslines.SetParameter(3, rowCreditsLines("AcceptedItemPrice"))
        cmUpdateCreditslines.SetParameter(4, rowCreditsLines("Notes"))
        cmUpdateCreditslines.SetParameter(5, rowCreditsLines("CreditLineApproved"))
        cmUpdateCreditslines.SetParameter(6, rowCreditsLines("ProductID"))
        ' The key values come last because parameters are set by position, in the order they were
        ' added, and the WHERE clause follows the SET list.
        cmUpdateCreditslines.SetParameter(7, rowCreditsLines("CreditID"))
        cmUpdateCreditslines.SetParameter(8, rowCreditsLines("CreditLineID"))

        cmUpdateCreditslines.ExecuteStmt()


        If cmUpdateCreditslines.ForeignKeyError Then
            CheckIntegrityErrorsCreditslines()
        End If

        OnCreditsLinesUpdated(New CreditsLinesEventArgs(rowCreditsLines, StatementType.Update))

        EndLevelCreditslines()
    End Sub

    ''' <summary>
    ''' Gx_mode is forced to Delete, so the locking check runs and the Updating event reports a
    ''' delete. rowCreditsLines here is the copy of the original version made in
    ''' ReadRowCreditslines.
    ''' </summary>
    Private Sub DeleteCreditslines()
        Gx_mode = StatementType.Delete
        CheckOptimisticConcurrencyCreditslines()
        AfterConfirmCreditslines()

        Dim cmDeleteCreditslines As ReadWriteCommand
        cmDeleteCreditslines = connDefault.GetCommand("DELETE FROM [CreditsLines]  WHERE [CreditID] = @CreditID AND [CreditLineID] = @CreditLineID", False)

        If cmDeleteCreditslines.IDbCommand.Parameters.Count = 0 Then
            cmDeleteCreditslines.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CreditID", SqlDbType.Int))
            cmDeleteCreditslines.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CreditLineID", SqlDbType.Int))
        End If

        cmDeleteCreditslines.ErrorMask = ErrorMask.ForeignKey

        cmDeleteCreditslines.SetParameter(0, rowCreditsLines("CreditID"))
        cmDeleteCreditslines.SetParameter(1, rowCreditsLines("CreditLineID"))

        cmDeleteCreditslines.ExecuteStmt()


        OnCreditsLinesUpdated(New CreditsLinesEventArgs(rowCreditsLines, StatementType.Delete))

        rowCreditsLines.Delete()

        ' Gx_mode is saved and restored around EndLevelCreditslines, so the caller keeps the mode
        ' it had before.
        sMode49 = Gx_mode
        Gx_mode = StatementType.Delete
        EndLevelCreditslines()
        Gx_mode = sMode49
    End Sub

    Private Sub EndLevelCreditslines()
        If Gx_mode <> StatementType.Insert Then

        End If
    End Sub

    ''' <summary>
    ''' Opens the lines reader for the credit whose ID CreateNewRowCreditslines put into
    ''' rowCreditsLines, ordered by CreditLineID, and loads the first row if there is one.
    ''' </summary>
    Private Sub ScanStartCreditslines()
        connCreditsLinesSelect2 = dsDefault.GetReadOnlyConnection

        cmCreditsLinesSelect2 = connCreditsLinesSelect2.GetCommand("SELECT [CreditID], [CreditLineID], [RequestedQuantity], [RequestedItemPrice], [AcceptedQuantity], [AcceptedItemPrice], [Notes], [CreditLineApproved], [ProductID] FROM [CreditsLines] (NOLOCK) WHERE [CreditID] = @CreditID ORDER BY [CreditID], [CreditLineID] ", False)

        If cmCreditsLinesSelect2.IDbCommand.Parameters.Count = 0 Then
            cmCreditsLinesSelect2.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CreditID", SqlDbType.Int))
        End If

        cmCreditsLinesSelect2.SetParameter(0, rowCreditsLines("CreditID"))

        CreditsLinesSelect2 = cmCreditsLinesSelect2.FetchData()

        RcdFound49 = 0
        ScanLoadCreditslines()
    End Sub

    ''' <summary>
    ''' Advances the lines reader and copies the next row into the fresh rowCreditsLines; past the
    ''' end, RcdFound49 stays 0 and the load loop stops.
    ''' </summary>
    Private Sub ScanNextCreditslines()
        cmCreditsLinesSelect2.HasMoreRows = CreditsLinesSelect2.Read()
        RcdFound49 = 0
        ScanLoadCreditslines()
    End Sub

    Private Sub SkipNextCreditslines()
        cmCreditsLinesSelect2.HasMoreRows = CreditsLinesSelect2.Read()
        RcdFound49 = 0

        If cmCreditsLinesSelect2.HasMoreRows Then
            RcdFound49 = 1
        End If
    End Sub

    ''' <summary>
    ''' CreditID (column 0) is not copied, because the row already holds it from
    ''' CreateNewRowCreditslines.
    ''' </summary>
    Private Sub ScanLoadCreditslines()
        Gx_mode = StatementType.Select
        If cmCreditsLinesSelect2.HasMoreRows Then
            RcdFound49 = 1
            rowCreditsLines("CreditLineID") = dsDefault.Db.GetInt32(CreditsLinesSelect2, 1)
            rowCreditsLines("RequestedQuantity") = dsDefault.Db.GetDecimal(CreditsLinesSelect2, 2)
            rowCreditsLines("RequestedItemPrice") = dsDefault.Db.GetDecimal(CreditsLinesSelect2, 3)
            rowCreditsLines("AcceptedQuantity") = dsDefault.Db.GetDecimal(CreditsLinesSelect2, 4)
            rowCreditsLines("AcceptedItemPrice") = dsDefault.Db.GetDecimal(CreditsLinesSelect2, 5)
            rowCreditsLines("Notes") = dsDefault.Db.GetString(CreditsLinesSelect2, 6)
            rowCreditsLines("CreditLineApproved") = dsDefault.Db.GetBoolean(CreditsLinesSelect2, 7)
            rowCreditsLines("ProductID") = dsDefault.Db.GetInt32(CreditsLinesSelect2, 8)
        End If
    End Sub

    ''' <summary>
    ''' Closes the lines reader and releases its connection; it runs once per credit, after the last
    ''' line.
    ''' </summary>
    Private Sub ScanEndCreditslines()

        CreditsLinesSelect2.Close()
        dsDefault.CloseConnection(connCreditsLinesSelect2)
    End Sub

    ''' <summary>
    ''' Raises CreditsLinesUpdating before each line statement with the current Gx_mode. An
    ''' exception thrown by a handler stops the Update and rolls it back.
    ''' </summary>
    Private Sub AfterConfirmCreditslines()
        OnCreditsLinesUpdating(New CreditsLinesEventArgs(rowCreditsLines, Gx_mode))
    End Sub

    Private Sub AddRowCreditslines()
        CreditsSet.CreditsLines.AddCreditsLinesRow(rowCreditsLines)
    End Sub

    ''' <summary>
    ''' Reads the credit by key. Only a found credit is added to the set and gets its lines loaded.
    ''' </summary>
    Private Sub LoadTableCredits()
        GetByPrimaryKey()
        If (RcdFound48 = 1) Then
            AddRowCredits()
            LoadChildCreditslines()
        End If
    End Sub

    ''' <summary>
    ''' Used by the scan loop, where the credit is already known to exist.
    ''' </summary>
    Private Sub LoadRowCredits()
        AddRowCredits()
        LoadChildCreditslines()
    End Sub

    ''' <summary>
    ''' Prepares a changed credit for writing in the same way as ReadRowCreditslines. RequestedDate
    ''' first goes through DateTimeUtil.ResetTimeObject, except on deleted rows, whose current
    ''' values cannot be read. For modified rows the snapshot reads the Original version, so the
    ''' reset changes only the value written; for added rows the snapshot takes the reset current
    ''' value.
    ''' </summary>
    Private Sub ReadRowCredits()
        Gx_mode = Mode.FromRowState(rowCredits.RowState)

        If rowCredits.RowState <> DataRowState.Deleted Then
            rowCredits("RequestedDate") = DateTimeUtil.ResetTimeObject(rowCredits("RequestedDate"))
        End If

        If rowCredits.RowState <> DataRowState.Added Then
            m__RequestedDateOriginal = rowCredits("RequestedDate", DataRowVersion.Original)
            m__CustomerReferenceOriginal = rowCredits("CustomerReference", DataRowVersion.Original)
            m__ImportedOriginal = rowCredits("Imported", DataRowVersion.Original)
            m__CommentOriginal = rowCredits("Comment", DataRowVersion.Original)
            m__CreditApprovedOriginal = rowCredits("CreditApproved", DataRowVersion.Original)
            m__OrderIDOriginal = rowCredits("OrderID", DataRowVersion.Original)
            m__ApprovedByIDOriginal = rowCredits("ApprovedByID", DataRowVersion.Original)
        Else
            m__RequestedDateOriginal = rowCredits("RequestedDate")
            m__CustomerReferenceOriginal = rowCredits("CustomerReference")
            m__ImportedOriginal = rowCredits("Imported")
            m__CommentOriginal = rowCredits("Comment")
            m__CreditApprovedOriginal = rowCredits("CreditApproved")
            m__OrderIDOriginal = rowCredits("OrderID")
            m__ApprovedByIDOriginal = rowCredits("ApprovedByID")
        End If
        _Gxremove = (rowCredits.RowState = DataRowState.Deleted)
        If _Gxremove Then
            rowCredits = DataSetUtil.CloneOriginalDataRow(rowCredits)
        End If
    End Sub


    ''' <summary>
    ''' Fills the Orders columns CompanyID and CreditReasonID for a credit read by key. If the order
    ''' row is absent they are left as they are, with no exception.
    ''' </summary>
    Private Sub LoadCredits()
        Dim dr As System.Data.IDataReader

        Dim connCreditsCheck As ReadOnlyConnection
        Dim cmCreditsCheck As ReadOnlyCommand

        connCreditsCheck = dsDefault.GetReadOnlyConnection

        cmCreditsCheck = connCreditsCheck.GetCommand("SELECT [CompanyID], [CreditReasonID] FROM [Orders] (NOLOCK) WHERE [OrderID] = @OrderID ", False)

        If cmCreditsCheck.IDbCommand.Parameters.Count = 0 Then
            cmCreditsCheck.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@OrderID", SqlDbType.Int))
        End If

        cmCreditsCheck.SetParameter(0, rowCredits("OrderID"))

        dr = cmCreditsCheck.FetchData

        If cmCreditsCheck.HasMoreRows Then
            rowCredits("CompanyID") = dsDefault.Db.GetInt32(dr, 0)
            rowCredits("CreditReasonID") = dsDefault.Db.GetInt32(dr, 1)
        End If

        dr.Close()

        dsDefault.CloseConnection(connCreditsCheck)
    End Sub

    ''' <summary>
    ''' Check for inserts and updates: the credit's OrderID must have an Orders row, otherwise
    ''' OrdersForeignKeyNotFoundException is thrown before any lock is taken or any statement runs.
    ''' On success the order's CompanyID and CreditReasonID are copied into the row.
    ''' </summary>
    Private Sub CheckExtendedTableCredits()
        Dim dr As System.Data.IDataReader

        Dim connCreditsCheck As ReadOnlyConnection
        Dim cmCreditsCheck As ReadOnlyCommand

        connCreditsCheck = dsDefault.GetReadOnlyConnection

        cmCreditsCheck = connCreditsCheck.GetCommand("SELECT [CompanyID], [CreditReasonID] FROM [Orders] (NOLOCK) WHERE [OrderID] = @OrderID ", False)

        If cmCreditsCheck.IDbCommand.Parameters.Count = 0 Then
            cmCreditsCheck.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@OrderID", SqlDbType.Int))
        End If

        cmCreditsCheck.SetParameter(0, rowCredits("OrderID"))

        dr = cmCreditsCheck.FetchData

        If Not cmCreditsCheck.HasMoreRows Then
            dr.Close()
            dsDefault.CloseConnection(connCreditsCheck)

            Throw New OrdersForeignKeyNotFoundException(String.Format(System.Globalization.CultureInfo.InvariantCulture, _
         resourceManager.GetString("inex"), "Orders"))
        End If

        rowCredits("CompanyID") = dsDefault.Db.GetInt32(dr, 0)
        rowCredits("CreditReasonID") = dsDefault.Db.GetInt32(dr, 1)

        dr.Close()

        dsDefault.CloseConnection(connCreditsCheck)
    End Sub

    ''' <summary>
    ''' Runs after a credit insert or update has hit a foreign key error, and always throws:
    ''' EmployeeForeignKeyNotFoundException when ApprovedByID has no Employee row, otherwise the
    ''' generic ForeignKeyNotFoundException.
    ''' </summary>
    Private Sub CheckIntegrityErrorsCredits()
        Dim dr As System.Data.IDataReader

        Dim connCreditsCheck As ReadOnlyConnection
        Dim cmCreditsCheck As ReadOnlyCommand

        connCreditsCheck = dsDefault.GetReadOnlyConnection

        cmCreditsCheck = connCreditsCheck.GetCommand("SELECT [EmployeeID] AS ApprovedByID FROM [Employee] (NOLOCK) WHERE [EmployeeID] = @ApprovedByID ", False)

        If cmCreditsCheck.IDbCommand.Parameters.Count = 0 Then
            cmCreditsCheck.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ApprovedByID", SqlDbType.Int))
        End If

        cmCreditsCheck.SetParameter(0, rowCredits("ApprovedByID"))

        dr = cmCreditsCheck.FetchData

        If Not cmCreditsCheck.HasMoreRows Then

            dr.Close()
            dsDefault.CloseConnection(connCreditsCheck)

            Throw New EmployeeForeignKeyNotFoundException(String.Format(System.Globalization.CultureInfo.InvariantCulture, _
         resourceManager.GetString("inex"), "Employee"))
        End If

        dr.Close()

        dsDefault.CloseConnection(connCreditsCheck)
        Throw New ForeignKeyNotFoundException(resourceManager.GetString("refinterror"))
    End Sub

    ''' <summary>
    ''' Reads one credit by the CreditID already in rowCredits and sets RcdFound48 to 1 or 0. For a
    ''' found row it loads the Orders columns through LoadCredits, with Gx_mode set to Select for
    ''' that call.
    ''' </summary>
    Private Sub GetByPrimaryKey()
        Dim dr As System.Data.IDataReader

        Dim connGetByPrimaryKeyCredits As ReadOnlyConnection
        Dim cmGetByPrimaryKeyCredits As ReadOnlyCommand

        connGetByPrimaryKeyCredits = dsDefault.GetReadOnlyConnection

        cmGetByPrimaryKeyCredits = connGetByPrimaryKeyCredits.GetCommand("SELECT [CreditID], [RequestedDate], [CustomerReference], [Imported], [Comment], [CreditApproved], [OrderID], [ApprovedByID] AS ApprovedByID FROM [Credits] (NOLOCK) WHERE [CreditID] = @CreditID ", False)

        If cmGetByPrimaryKeyCredits.IDbCommand.Parameters.Count = 0 Then
            cmGetByPrimaryKeyCredits.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CreditID", SqlDbType.Int))
        End If

        cmGetByPrimaryKeyCredits.SetParameter(0, rowCredits("CreditID"))

        dr = cmGetByPrimaryKeyCredits.FetchData

        If cmGetByPrimaryKeyCredits.HasMoreRows Then
            RcdFound48 = 1
            rowCredits("CreditID") = dsDefault.Db.GetInt32(dr, 0)
            rowCredits("RequestedDate") = dsDefault.Db.GetDateTime(dr, 1)
            rowCredits("CustomerReference") = dsDefault.Db.GetString(dr, 2)
            rowCredits("Imported") = dsDefault.Db.GetBoolean(dr, 3)
            rowCredits("Comment") = dsDefault.Db.GetString(dr, 4)
            rowCredits("CreditApproved") = dsDefault.Db.GetBoolean(dr, 5)
            rowCredits("OrderID") = dsDefault.Db.GetInt32(dr, 6)
            rowCredits("ApprovedByID") = dsDefault.Db.GetInt32(dr, 7)

            sMode48 = Gx_mode
            Gx_mode = StatementType.Select
            LoadCredits()
            Gx_mode = sMode48
        Else
            RcdFound48 = 0

        End If

        dr.Close()
        dsDefault.CloseConnection(connGetByPrimaryKeyCredits)
    End Sub

    ' UPDLOCK on ReadCommand allows us to avoid DeadLocks
    Private Sub CheckOptimisticConcurrencyCredits()
        Dim dr As System.Data.IDataReader
        Dim cmOptimisticConcurrencyCredits As ReadWriteCommand

        ' For updates and deletes, reads the credit again with UPDLOCK on the write connection,
        ' holding the lock until Update commits or rolls back; inserts skip the check.
        If Gx_mode <> StatementType.Insert Then
            cmOptimisticConcurrencyCredits = connDefault.GetCommand("SELECT [CreditID], [RequestedDate], [CustomerReference], [Imported], [Comment], [CreditApproved], [OrderID], [ApprovedByID] AS ApprovedByID FROM [Credits] (UPDLOCK) WHERE [CreditID] = @CreditID ", False)

            If cmOptimisticConcurrencyCredits.IDbCommand.Parameters.Count = 0 Then
                cmOptimisticConcurrencyCredits.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CreditID", SqlDbType.Int))
            End If

            cmOptimisticConcurrencyCredits.SetParameter(0, rowCredits("CreditID"))

            dr = cmOptimisticConcurrencyCredits.FetchData()

            ' A lock held by another session becomes CreditsDataLockedException.
            If cmOptimisticConcurrencyCredits.Locked Then
                dr.Close()
                Throw New CreditsDataLockedException(String.Format(System.Globalization.CultureInfo.InvariantCulture, _
             resourceManager.GetString("lock"), "Credits"))
            End If

            ' The two If statements throw CreditsDataChangedException when the credit is gone or
            ' any of its seven value columns differs from the snapshot. Dates and strings are
            ' compared through DateTimeUtil and StringUtil, the rest through Equals on the boxed
            ' value. For example, a snapshot OrderID of 12 against a stored 15 leaves _Condition
            ' False, and the OrderID test in the second If throws.
            _Condition = False
            If (Not (cmOptimisticConcurrencyCredits.HasMoreRows AndAlso _
                 DateTimeUtil.ObjectDateEquals(m__RequestedDateOriginal, dsDefault.Db.GetDateTime(dr, 1)) AndAlso _
                 StringUtil.ObjectStringEquals(m__CustomerReferenceOriginal, dsDefault.Db.GetString(dr, 2)) AndAlso _
                 m__ImportedOriginal.Equals(dsDefault.Db.GetBoolean(dr, 3)) AndAlso _
                 StringUtil.ObjectStringEquals(m__CommentOriginal, dsDefault.Db.GetString(dr, 4))) _
            OrElse _
            Not m__CreditApprovedOriginal.Equals(dsDefault.Db.GetBoolean(dr, 5))) Then
                _Condition = True
            End If
            If (Not (Not _Condition AndAlso _
            m__OrderIDOriginal.Equals(dsDefault.Db.GetInt32(dr, 6))) OrElse _
            Not m__ApprovedByIDOriginal.Equals(dsDefault.Db.GetInt32(dr, 7))) Then
                dr.Close()
                Throw New CreditsDataChangedException(String.Format(System.Globalization.CultureInfo.InvariantCulture, _
             resourceManager.GetString("waschg"), "Credits"))
            End If

            dr.Close()
        End If
    End Sub


    ''' <summary>
    ''' Order matters here: the Orders check and the Updating event run before the INSERT, and the
    ''' lines are written only after the new CreditID is known.
    ''' </summary>
    Private Sub InsertCredits()
        CheckExtendedTableCredits()
        CheckOptimisticConcurrencyCredits()
        AfterConfirmCredits()

        Dim cmInsertCredits As ReadWriteCommand
        Dim dr As System.Data.IDataReader
        ' SCOPE_IDENTITY() returns the identity created by this INSERT as a decimal, which is why
        ' the value is read with GetDecimal and converted.
        cmInsertCredits = connDefault.GetCommand("INSERT INTO [Credits] ([RequestedDate], [CustomerReference], [Imported], [Comment], [CreditApproved], [OrderID], [ApprovedByID]) VALUES (@RequestedDate, @CustomerReference, @Imported, @Comment, @CreditApproved, @OrderID, @ApprovedByID); SELECT SCOPE_IDENTITY()", False)

        If cmInsertCredits.IDbCommand.Parameters.Count = 0 Then
            cmInsertCredits.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@RequestedDate", SqlDbType.DateTime))
            cmInsertCredits.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CustomerReference", SqlDbType.VarChar, 20))
            cmInsertCredits.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Imported", SqlDbType.Bit))
            cmInsertCredits.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Comment", SqlDbType.VarChar, 500))
            cmInsertCredits.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CreditApproved", SqlDbType.Bit))
            cmInsertCredits.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@OrderID", SqlDbType.Int))
            cmInsertCredits.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ApprovedByID", SqlDbType.Int))
        End If

        cmInsertCredits.ErrorMask = ErrorMask.ForeignKey

        cmInsertCredits.SetParameterDateObject(0, rowCredits("RequestedDate"))
        cmInsertCredits.SetParameter(1, rowCredits("CustomerReference"))
        cmInsertCredits.SetParameter(2, rowCredits("Imported"))
        cmInsertCredits.SetParameter(3, rowCredits("Comment"))
        cmInsertCredits.SetParameter(4, rowCredits("CreditApproved"))
        cmInsertCredits.SetParameter(5, rowCredits("OrderID"))
        cmInsertCredits.SetParameter(6, rowCredits("ApprovedByID"))

        dr = cmInsertCredits.FetchData()

        If Not cmInsertCredits.ForeignKeyError AndAlso Not cmInsertCredits.DupKey Then
            ' The new identity replaces the row's CreditID before ProcessLevelCredits, which
            ' matches lines against rowCredits.CreditID.
            rowCredits.CreditID = Convert.ToInt32(dr.GetDecimal(0))
            dr.Close()
        End If

        If cmInsertCredits.DupKey Then

        End If

        ' CheckIntegrityErrorsCredits throws in every case, so a foreign key error ends the insert
        ' here.
        If cmInsertCredits.ForeignKeyError Then
            CheckIntegrityErrorsCredits()
        End If

        ' Updated is raised before the lines are written, so a handler sees the new CreditID but
        ' not yet the saved lines.
        OnCreditsUpdated(New CreditsEventArgs(rowCredits, StatementType.Insert))

        ' Writes the added, changed and deleted lines that belong to this credit.
        ProcessLevelCredits()

        EndLevelCredits()
    End Sub

    ''' <summary>
    ''' Same order as InsertCredits: Orders check, locking comparison, Updating event, UPDATE, then
    ''' the credit's lines.
    ''' </summary>
    Private Sub UpdateCredits()
        CheckExtendedTableCredits()
        CheckOptimisticConcurrencyCredits()
        AfterConfirmCredits()

        Dim cmUpdateCredits As ReadWriteCommand
        cmUpdateCredits = connDefault.GetCommand("UPDATE [Credits] SET [RequestedDate]=@RequestedDate, [CustomerReference]=@CustomerReference, [Imported]=@Imported, [Comment]=@Comment, [CreditApproved]=@CreditApproved, [OrderID]=@OrderID, [ApprovedByID]=@ApprovedByID  WHERE [CreditID] = @CreditID", False)

        If cmUpdateCredits.IDbCommand.Parameters.Count = 0 Then
            cmUpdateCredits.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@RequestedDate", SqlDbType.DateTime))
            cmUpdateCredits.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CustomerReference", SqlDbType.VarChar, 20))
            cmUpdateCredits.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Imported", SqlDbType.Bit))
            cmUpdateCredits.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Comment", SqlDbType.VarChar, 500))
            cmUpdateCredits.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CreditApproved", SqlDbType.Bit))
            cmUpdateCredits.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@OrderID", SqlDbType.Int))
            cmUpdateCredits.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ApprovedByID", SqlDbType.Int))
            cmUpdateCredits.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CreditID", SqlDbType.Int))
        End If

        cmUpdateCredits.ErrorMask = ErrorMask.ForeignKey

        cmUpdateCredits.SetParameterDateObject(0, rowCredits("RequestedDate"))
        cmUpdateCredits.SetParameter(1, rowCredits("CustomerReference"))
        cmUpdateCredits.SetParameter(2, rowCredits("Imported"))
        cmUpdateCredits.SetParameter(3, rowCredits("Comment"))
        cmUpdateCredits.SetParameter(4, rowCredits("CreditApproved"))
        cmUpdateCredits.SetParameter(5, rowCredits("OrderID"))
        cmUpdateCredits.SetParameter(6, rowCredits("ApprovedByID"))
        cmUpdateCredits.SetParameter(7, rowCredits("CreditID"))

        cmUpdateCredits.ExecuteStmt()


        If cmUpdateCredits.ForeignKeyError Then
            CheckIntegrityErrorsCredits()
        End If

        OnCreditsUpdated(New CreditsEventArgs(rowCredits, StatementType.Update))

        ProcessLevelCredits()

        EndLevelCredits()
    End Sub



    ''' <summary>
    ''' Deletes a credit in this order: locking comparison, Orders columns, changed lines (deleted
    ''' lines are removed from the table here), Updating event, and finally the credit row itself.
    ''' </summary>
    Private Sub Delete()
        Gx_mode = StatementType.Delete
        CheckOptimisticConcurrencyCredits()

        ' Loads CompanyID and CreditReasonID into the working copy so event handlers see them; a
        ' missing order is not an error on this path.
        OnDeleteControlsCredits()

        ' Only lines already changed in the set are written here; unchanged lines still in the
        ' table cause the foreign key error handled below.
        ProcessNestedLevelCreditslines()

        AfterConfirmCredits()

        Dim cmDeleteCredits As ReadWriteCommand
        cmDeleteCredits = connDefault.GetCommand("DELETE FROM [Credits]  WHERE [CreditID] = @CreditID", False)

        If cmDeleteCredits.IDbCommand.Parameters.Count = 0 Then
            cmDeleteCredits.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CreditID", SqlDbType.Int))
        End If

        cmDeleteCredits.ErrorMask = ErrorMask.ForeignKey

        cmDeleteCredits.SetParameter(0, rowCredits("CreditID"))

        cmDeleteCredits.ExecuteStmt()

        ' A foreign key error here means the database holds lines of this credit that were not
        ' read, so the credit was changed since it was read.
        If cmDeleteCredits.ForeignKeyError Then
            Throw New CreditsLinesDataChangedException(String.Format(System.Globalization.CultureInfo.InvariantCulture, _
             resourceManager.GetString("waschg"), "CreditsLines"))
        End If

        OnCreditsUpdated(New CreditsEventArgs(rowCredits, StatementType.Delete))

        rowCredits.Delete()

        ' Gx_mode is saved and restored around EndLevelCredits, as in DeleteCreditslines.
        sMode48 = Gx_mode
        Gx_mode = StatementType.Delete
        EndLevelCredits()
        Gx_mode = sMode48
    End Sub

    ''' <summary>
    ''' Runs the same Orders query as LoadCredits; only the delete path uses it.
    ''' </summary>
    Private Sub OnDeleteControlsCredits()
        Dim dr As System.Data.IDataReader

        Dim connCreditsCheck As ReadOnlyConnection
        Dim cmCreditsCheck As ReadOnlyCommand

        connCreditsCheck = dsDefault.GetReadOnlyConnection

        cmCreditsCheck = connCreditsCheck.GetCommand("SELECT [CompanyID], [CreditReasonID] FROM [Orders] (NOLOCK) WHERE [OrderID] = @OrderID ", False)

        If cmCreditsCheck.IDbCommand.Parameters.Count = 0 Then
            cmCreditsCheck.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@OrderID", SqlDbType.Int))
        End If

        cmCreditsCheck.SetParameter(0, rowCredits("OrderID"))

        dr = cmCreditsCheck.FetchData

        If cmCreditsCheck.HasMoreRows Then
            rowCredits("CompanyID") = dsDefault.Db.GetInt32(dr, 0)
            rowCredits("CreditReasonID") = dsDefault.Db.GetInt32(dr, 1)
        End If

        dr.Close()

        dsDefault.CloseConnection(connCreditsCheck)
    End Sub

    ''' <summary>
    ''' Walks every line in the set, not only those of the current credit, and writes the changed
    ''' ones whose CreditID matches rowCredits. Deleted rows are matched on their Original CreditID
    ''' because their current values cannot be read. Gx_mode is set explicitly before each write,
    ''' which overrides the value from ReadRowCreditslines.
    ''' </summary>
    Private Sub ProcessNestedLevelCreditslines()
        Dim creditslinesRow As DataRow

        For Each creditslinesRow In CreditsSet.CreditsLines

            rowCreditsLines = creditslinesRow

            If Helpers.IsRowChanged(rowCreditsLines) Then

                ' For example, with rowCredits.CreditID 7, a modified line with CreditID 7 is
                ' updated, a deleted line whose original CreditID was 7 is deleted, and a line of
                ' credit 8 is skipped.
                If If((rowCreditsLines.RowState = DataRowState.Deleted), rowCreditsLines("CreditID", DataRowVersion.Original).Equals(rowCredits.CreditID), rowCreditsLines.CreditID = rowCredits.CreditID) Then

                    ReadRowCreditslines()

                    If (rowCreditsLines.RowState = DataRowState.Added) Then
                        Gx_mode = StatementType.Insert
                        InsertCreditslines()
                    Else
                        If Me._Gxremove31 Then
                            Gx_mode = StatementType.Delete
                            DeleteCreditslines()
                        Else
                            Gx_mode = StatementType.Update
                            UpdateCreditslines()
                        End If
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Saves Gx_mode because the line writes change it, and restores it so EndLevelCredits sees the
    ''' credit's mode.
    ''' </summary>
    Private Sub ProcessLevelCredits()
        sMode48 = Gx_mode
        ProcessNestedLevelCreditslines()
        Gx_mode = sMode48
    End Sub

    Private Sub EndLevelCredits()
        If Gx_mode <> StatementType.Insert Then

        End If
    End Sub

    ' Used to process Select commands

    Private Sub ScanByApprovedByID(ByVal startRow As Integer, ByVal maxRows As Integer)
        ' Opens the credits reader filtered by ApprovedByID and copies the first row into
        ' rowCredits. The INNER JOIN with Orders supplies CompanyID and CreditReasonID and leaves
        ' out credits without an order row.
        connCreditsSelect5 = dsDefault.GetReadOnlyConnection

        ' Use TOP based algorithm if maxRows is specified
        If (maxRows >= 0) Then
            ' Two paging forms: TOP maxRows when starting at row 0, or else the first maxRows IDs
            ' that are not among the first startRow IDs. For example, startRow 20 and maxRows 10
            ' exclude the 20 lowest matching CreditIDs and take the next 10. Only the Integer
            ' counts are placed in the text; the filter value stays a parameter.
            If (startRow = 0) Then
                scmdbuf = "SELECT TOP " + maxRows.ToString + "  T1.[CreditID], T1.[RequestedDate], T1.[CustomerReference], T1.[Imported], T1.[Comment], T1.[CreditApproved], T1.[OrderID], T2.[CompanyID], T2.[CreditReasonID], T1.[ApprovedByID] AS ApprovedByID FROM ([Credits] T1 (NOLOCK) INNER JOIN [Orders] T2 (NOLOCK) ON T2.[OrderID] = T1.[OrderID]) WHERE T1.[ApprovedByID] = @ApprovedByID ORDER BY T1.[CreditID]"
            Else
                scmdbuf = "SELECT T1.[CreditID], T1.[RequestedDate], T1.[CustomerReference], T1.[Imported], T1.[Comment], T1.[CreditApproved], T1.[OrderID], T2.[CompanyID], T2.[CreditReasonID], T1.[ApprovedByID] AS ApprovedByID FROM ([Credits] T1 (NOLOCK) INNER JOIN [Orders] T2 (NOLOCK) ON T2.[OrderID] = T1.[OrderID]) WHERE T1.[CreditID] IN ( SELECT TOP " + maxRows.ToString + " T1.[CreditID]  FROM ([Credits] T1 (NOLOCK) INNER JOIN [Orders] T2 (NOLOCK) ON T2.[OrderID] = T1.[OrderID]) WHERE T1.[ApprovedByID] = @ApprovedByID AND T1.[CreditID] NOT IN ( SELECT TOP " + startRow.ToString + " T1.[CreditID]  FROM ([Credits] T1 (NOLOCK) INNER JOIN [Orders] T2 (NOLOCK) ON T2.[OrderID] = T1.[OrderID]) WHERE T1.[ApprovedByID] = @ApprovedByID ORDER BY T1.[CreditID]) ORDER BY T1.[CreditID]) ORDER BY T1.[CreditID]"
            End If
        Else
            ' A negative maxRows ignores startRow and returns every matching credit.
            scmdbuf = "SELECT T1.[CreditID], T1.[RequestedDate], T1.[CustomerReference], T1.[Imported], T1.[Comment], T1.[CreditApproved], T1.[OrderID], T2.[CompanyID], T2.[CreditReasonID], T1.[ApprovedByID] AS ApprovedByID FROM ([Credits] T1 (NOLOCK) INNER JOIN [Orders] T2 (NOLOCK) ON T2.[OrderID] = T1.[OrderID]) WHERE T1.[ApprovedByID] = @ApprovedByID ORDER BY T1.[CreditID] "
        End If

        cmCreditsSelect5 = connCreditsSelect5.GetCommand(scmdbuf, False)

        If cmCreditsSelect5.IDbCommand.Parameters.Count = 0 Then
            cmCreditsSelect5.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ApprovedByID", SqlDbType.Int))
        End If

        cmCreditsSelect5.SetParameter(0, rowCredits("ApprovedByID"))

        CreditsSelect5 = cmCreditsSelect5.FetchData()

        RcdFound48 = 0
        ScanLoadCredits()
    End Sub

    ''' <summary>
    ''' Same as ScanByApprovedByID, filtering on OrderID.
    ''' </summary>
    Private Sub ScanByOrderID(ByVal startRow As Integer, ByVal maxRows As Integer)
        connCreditsSelect5 = dsDefault.GetReadOnlyConnection

        ' Use TOP based algorithm if maxRows is specified
        If (maxRows >= 0) Then
            If (startRow = 0) Then
                scmdbuf = "SELECT TOP " + maxRows.ToString + "  T1.[CreditID], T1.[RequestedDate], T1.[CustomerReference], T1.[Imported], T1.[Comment], T1.[CreditApproved], T1.[OrderID], T2.[CompanyID], T2.[CreditReasonID], T1.[ApprovedByID] AS ApprovedByID FROM ([Credits] T1 (NOLOCK) INNER JOIN [Orders] T2 (NOLOCK) ON T2.[OrderID] = T1.[OrderID]) WHERE T1.[OrderID] = @OrderID ORDER BY T1.[CreditID]"
            Else
                scmdbuf = "SELECT T1.[CreditID], T1.[RequestedDate], T1.[CustomerReference], T1.[Imported], T1.[Comment], T1.[CreditApproved], T1.[OrderID], T2.[CompanyID], T2.[CreditReasonID], T1.[ApprovedByID] AS ApprovedByID FROM ([Credits] T1 (NOLOCK) INNER JOIN [Orders] T2 (NOLOCK) ON T2.[OrderID] = T1.[OrderID]) WHERE T1.[CreditID] IN ( SELECT TOP " + maxRows.ToString + " T1.[CreditID]  FROM ([Credits] T1 (NOLOCK) INNER JOIN [Orders] T2 (NOLOCK) ON T2.[OrderID] = T1.[OrderID]) WHERE T1.[OrderID] = @OrderID AND T1.[CreditID] NOT IN ( SELECT TOP " + startRow.ToString + " T1.[CreditID]  FROM ([Credits] T1 (NOLOCK) INNER JOIN [Orders] T2 (NOLOCK) ON T2.[OrderID] = T1.[OrderID]) WHERE T1.[OrderID] = @OrderID ORDER BY T1.[CreditID]) ORDER BY T1.[CreditID]) ORDER BY T1.[CreditID]"
            End If
        Else
            scmdbuf = "SELECT T1.[CreditID], T1.[RequestedDate], T1.[CustomerReference], T1.[Imported], T1.[Comment], T1.[CreditApproved], T1.[OrderID], T2.[CompanyID], T2.[CreditReasonID], T1.[ApprovedByID] AS ApprovedByID FROM ([Credits] T1 (NOLOCK) INNER JOIN [Orders] T2 (NOLOCK) ON T2.[OrderID] = T1.[OrderID]) WHERE T1.[OrderID] = @OrderID ORDER BY T1.[CreditID] "
        End If

        cmCreditsSelect5 = connCreditsSelect5.GetCommand(scmdbuf, False)

        If cmCreditsSelect5.IDbCommand.Parameters.Count = 0 Then
            cmCreditsSelect5.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@OrderID", SqlDbType.Int))
        End If

        cmCreditsSelect5.SetParameter(0, rowCredits("OrderID"))

        CreditsSelect5 = cmCreditsSelect5.FetchData()

        RcdFound48 = 0
        ScanLoadCredits()
    End Sub
    ''' <summary>
    ''' Unfiltered form used by Fill and FillPage, so the command takes no parameters.
    ''' </summary>
    Private Sub ScanStartCredits(ByVal startRow As Integer, ByVal maxRows As Integer)
        connCreditsSelect5 = dsDefault.GetReadOnlyConnection

        ' Use TOP based algorithm if maxRows is specified
        If (maxRows >= 0) Then
            If (startRow = 0) Then
                scmdbuf = "SELECT TOP " + maxRows.ToString + "  T1.[CreditID], T1.[RequestedDate], T1.[CustomerReference], T1.[Imported], T1.[Comment], T1.[CreditApproved], T1.[OrderID], T2.[CompanyID], T2.[CreditReasonID], T1.[ApprovedByID] AS ApprovedByID FROM ([Credits] T1 (NOLOCK) INNER JOIN [Orders] T2 (NOLOCK) ON T2.[OrderID] = T1.[OrderID]) ORDER BY T1.[CreditID]"
            Else
                scmdbuf = "SELECT T1.[CreditID], T1.[RequestedDate], T1.[CustomerReference], T1.[Imported], T1.[Comment], T1.[CreditApproved], T1.[OrderID], T2.[CompanyID], T2.[CreditReasonID], T1.[ApprovedByID] AS ApprovedByID FROM ([Credits] T1 (NOLOCK) INNER JOIN [Orders] T2 (NOLOCK) ON T2.[OrderID] = T1.[OrderID]) WHERE T1.[CreditID] IN ( SELECT TOP " + maxRows.ToString + " T1.[CreditID]  FROM ([Credits] T1 (NOLOCK) INNER JOIN [Orders] T2 (NOLOCK) ON T2.[OrderID] = T1.[OrderID]) WHERE T1.[CreditID] NOT IN ( SELECT TOP " + startRow.ToString + " T1.[CreditID]  FROM ([Credits] T1 (NOLOCK) INNER JOIN [Orders] T2 (NOLOCK) ON T2.[OrderID] = T1.[OrderID]) ORDER BY T1.[CreditID]) ORDER BY T1.[CreditID]) ORDER BY T1.[CreditID]"
            End If
        Else
            scmdbuf = "SELECT T1.[CreditID], T1.[RequestedDate], T1.[CustomerReference], T1.[Imported], T1.[Comment], T1.[CreditApproved], T1.[OrderID], T2.[CompanyID], T2.[CreditReasonID], T1.[ApprovedByID] AS ApprovedByID FROM ([Credits] T1 (NOLOCK) INNER JOIN [Orders] T2 (NOLOCK) ON T2.[OrderID] = T1.[OrderID]) ORDER BY T1.[CreditID] "
        End If

        cmCreditsSelect5 = connCreditsSelect5.GetCommand(scmdbuf, False)

        CreditsSelect5 = cmCreditsSelect5.FetchData()

        RcdFound48 = 0
        ScanLoadCredits()
    End Sub

    ''' <summary>
    ''' Advances the credits reader. HasMoreRows is set from Read so that ScanLoadCredits can tell
    ''' whether a row is there.
    ''' </summary>
    Private Sub ScanNextCredits()
        cmCreditsSelect5.HasMoreRows = CreditsSelect5.Read()
        RcdFound48 = 0
        ScanLoadCredits()
    End Sub

    ''' <summary>
    ''' Copies the reader's current row into rowCredits and sets RcdFound48 to 1. Past the last row,
    ''' rowCredits is left untouched, and because callers reset RcdFound48 to 0 first, it stays 0.
    ''' </summary>
    Private Sub ScanLoadCredits()
        Gx_mode = StatementType.Select
        If cmCreditsSelect5.HasMoreRows Then
            RcdFound48 = 1
            rowCredits("CreditID") = dsDefault.Db.GetInt32(CreditsSelect5, 0)
            rowCredits("RequestedDate") = dsDefault.Db.GetDateTime(CreditsSelect5, 1)
            rowCredits("CustomerReference") = dsDefault.Db.GetString(CreditsSelect5, 2)
            rowCredits("Imported") = dsDefault.Db.GetBoolean(CreditsSelect5, 3)
            rowCredits("Comment") = dsDefault.Db.GetString(CreditsSelect5, 4)
            rowCredits("CreditApproved") = dsDefault.Db.GetBoolean(CreditsSelect5, 5)
            rowCredits("OrderID") = dsDefault.Db.GetInt32(CreditsSelect5, 6)
            rowCredits("CompanyID") = dsDefault.Db.GetInt32(CreditsSelect5, 7)
            rowCredits("CreditReasonID") = dsDefault.Db.GetInt32(CreditsSelect5, 8)
            rowCredits("ApprovedByID") = dsDefault.Db.GetInt32(CreditsSelect5, 9)
            rowCredits("CompanyID") = dsDefault.Db.GetInt32(CreditsSelect5, 7)
            rowCredits("CreditReasonID") = dsDefault.Db.GetInt32(CreditsSelect5, 8)
        End If
    End Sub

    ''' <summary>
    ''' Closes the credits reader and releases its connection; LoadDataCredits calls it even when
    ''' nothing was found.
    ''' </summary>
    Private Sub ScanEndCredits()

        CreditsSelect5.Close()
        dsDefault.CloseConnection(connCreditsSelect5)
    End Sub

    ''' <summary>
    ''' Raises CreditsUpdating with the current Gx_mode before the credit statement. An exception
    ''' from a handler rolls back the whole Update.
    ''' </summary>
    Private Sub AfterConfirmCredits()
        OnCreditsUpdating(New CreditsEventArgs(rowCredits, Gx_mode))
    End Sub

    Private Sub CreateNewRowCredits()
        rowCredits = CreditsSet.Credits.NewCreditsRow
    End Sub

    ''' <summary>
    ''' Loads credits from the whole table; the fresh row receives the first scanned row.
    ''' </summary>
    Private Sub LoadChildCredits(ByVal startRow As Integer, ByVal maxRows As Integer)
        CreateNewRowCredits()
        ScanStartCredits(startRow, maxRows)
        LoadDataCredits(maxRows)
    End Sub

    ''' <summary>
    ''' Walks the open credits reader: each found credit is added with its lines, then a fresh row
    ''' takes the next reader row. rowsRead stops the loop at maxRows; a negative maxRows never
    ''' matches, so reading goes on to the end. BeginLoadData on both tables suspends notifications,
    ''' index maintenance and constraints while rows are added, and EndLoadData turns them back on.
    ''' </summary>
    Private Sub LoadDataCredits(ByVal maxRows As Integer)
        CreditsSet.CreditsLines.BeginLoadData()
        CreditsSet.Credits.BeginLoadData()

        Dim rowsRead As Integer = 0

        If RcdFound48 <> 0 Then
            ' Copies the current reader row into rowCredits again; the scan method already did
            ' this, and the reader does not move.
            ScanLoadCredits()
            Do While RcdFound48 <> 0 AndAlso rowsRead <> maxRows
                rowsRead += 1
                LoadRowCredits()
                ' The row created after the last credit is never added to the table and stays
                ' detached.
                CreateNewRowCredits()
                ScanNextCredits()
            Loop
        End If

        ScanEndCredits()
        CreditsSet.CreditsLines.EndLoadData()
        CreditsSet.Credits.EndLoadData()
    End Sub

    ''' <summary>
    ''' The scan fills rowCredits, whose OrderID the caller has set, with the first match;
    ''' LoadDataCredits then adds that row and the rest.
    ''' </summary>
    Private Sub LoadByOrderID(ByVal startRow As Integer, ByVal maxRows As Integer)
        ScanByOrderID(startRow, maxRows)
        LoadDataCredits(maxRows)
    End Sub

    ''' <summary>
    ''' Same as LoadByOrderID, driven by the ApprovedByID in rowCredits.
    ''' </summary>
    Private Sub LoadByApprovedByID(ByVal startRow As Integer, ByVal maxRows As Integer)
        ScanByApprovedByID(startRow, maxRows)
        LoadDataCredits(maxRows)
    End Sub
    ''' <summary>
    ''' Gives the new line row its parent's CreditID, which ScanStartCreditslines uses as the query
    ''' parameter and which ScanLoadCreditslines does not set.
    ''' </summary>
    Private Sub CreateNewRowCreditslines()
        rowCreditsLines = CreditsSet.CreditsLines.NewCreditsLinesRow
        rowCreditsLines.CreditID = rowCredits.CreditID
    End Sub

    Private Sub LoadChildCreditslines()
        CreateNewRowCreditslines()
        ScanStartCreditslines()
        LoadDataCreditslines()
    End Sub

    ''' <summary>
    ''' Called with the first line already loaded by ScanStartCreditslines. Each pass adds the
    ''' current row, then fills a fresh one from the next reader row; the last fresh row is never
    ''' added.
    ''' </summary>
    Private Sub LoadDataCreditslines()

        Do While RcdFound49 <> 0
            LoadRowCreditslines()
            CreateNewRowCreditslines()
            ScanNextCreditslines()
        Loop

        ScanEndCreditslines()
    End Sub

    Private Sub AddRowCredits()
        CreditsSet.Credits.AddCreditsRow(rowCredits)
    End Sub

    ''' <summary>
    ''' Raised after each successful line statement, with the written row and its statement type.
    ''' </summary>
    Public Event CreditsLinesUpdated As CreditsLinesUpdateEventHandler
    ''' <summary>
    ''' Raised before each line statement; a handler that throws stops and rolls back the Update.
    ''' </summary>
    Public Event CreditsLinesUpdating As CreditsLinesUpdateEventHandler
    ''' <summary>
    ''' Raised after each successful credit statement; after an insert the row already holds its new
    ''' CreditID.
    ''' </summary>
    Public Event CreditsUpdated As CreditsUpdateEventHandler
    ''' <summary>
    ''' Raised before each credit statement; a handler that throws stops and rolls back the Update.
    ''' </summary>
    Public Event CreditsUpdating As CreditsUpdateEventHandler


    Private Sub OnCreditsLinesUpdated(ByVal e As CreditsLinesEventArgs)
        RaiseEvent CreditsLinesUpdated(Me, e)
    End Sub


    Private Sub OnCreditsLinesUpdating(ByVal e As CreditsLinesEventArgs)
        RaiseEvent CreditsLinesUpdating(Me, e)
    End Sub
    Private Sub OnCreditsUpdated(ByVal e As CreditsEventArgs)
        RaiseEvent CreditsUpdated(Me, e)
    End Sub


    Private Sub OnCreditsUpdating(ByVal e As CreditsEventArgs)
        RaiseEvent CreditsUpdating(Me, e)
    End Sub

    ''' <summary>
    ''' Disposes the DataStore created by InitializeMembers. Each public method calls it in a
    ''' Finally block, and Update also calls it on its early failure paths.
    ''' </summary>
    Protected Sub Cleanup()
        dsDefault.Dispose()
    End Sub

    ''' <summary>
    ''' Resets all working state for a new call. The snapshot fields start as fresh Objects, whose
    ''' Equals matches no value read from the database, until ReadRowCredits or ReadRowCreditslines
    ''' fill them.
    ''' </summary>
    Private Sub Initialize()
        resourceManager = Deklarit.Utils.ResourceManager.Instance
        RcdFound48 = 0
        _Gxremove = False
        m__RequestedQuantityOriginal = New Object()
        m__RequestedItemPriceOriginal = New Object()
        m__AcceptedQuantityOriginal = New Object()
        m__AcceptedItemPriceOriginal = New Object()
        m__NotesOriginal = New Object()
        m__CreditLineApprovedOriginal = New Object()
        m__ProductIDOriginal = New Object()
        _Gxremove31 = False
        _Condition = False
        RcdFound49 = 0
        m__RequestedDateOriginal = New Object()
        m__CustomerReferenceOriginal = New Object()
        m__ImportedOriginal = New Object()
        m__CommentOriginal = New Object()
        m__CreditApprovedOriginal = New Object()
        m__OrderIDOriginal = New Object()
        m__ApprovedByIDOriginal = New Object()
        scmdbuf = ""
        ' A transaction set earlier through the Transaction property is kept while it is open.
        ' Only when none is set, or it has completed, is the thread slot read.
        If (Transaction Is Nothing OrElse Transaction.Connection Is Nothing) Then
            ' Thread.GetData returns Object, and under Option Strict Off it is converted to
            ' IDbTransaction at run time: anything else stored in the slot raises
            ' InvalidCastException, and an empty slot leaves Transaction as Nothing.
            Transaction = System.Threading.Thread.GetData(System.Threading.Thread.GetNamedDataSlot("_Deklarit_Transaction"))
        End If
    End Sub

    ''' <summary>
    ''' Event data for line events: the row and the statement type. The adapter builds a new
    ''' instance for each event and never reads Row back, so a handler that replaces it does not
    ''' change what is saved.
    ''' </summary>
    Public Class CreditsLinesEventArgs
        Inherits EventArgs

        Public _statementType As StatementType
        Public _dataRow As CreditsDataSet.CreditsLinesRow

        Sub New(ByVal row As CreditsDataSet.CreditsLinesRow, ByVal statementType As StatementType)
            _dataRow = row
            _statementType = statementType
        End Sub

        Public ReadOnly Property StatementType() As StatementType
            Get
                Return _statementType
            End Get
        End Property

        Public Property Row() As CreditsDataSet.CreditsLinesRow
            Get
                Return _dataRow
            End Get

            Set(ByVal Value As CreditsDataSet.CreditsLinesRow)
                _dataRow = Value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Same event data for credit rows; on the delete path the row is the copy of the original
    ''' version.
    ''' </summary>
    Public Class CreditsEventArgs
        Inherits EventArgs

        Public _statementType As StatementType
        Public _dataRow As CreditsDataSet.CreditsRow

        Sub New(ByVal row As CreditsDataSet.CreditsRow, ByVal statementType As StatementType)
            _dataRow = row
            _statementType = statementType
        End Sub

        Public ReadOnly Property StatementType() As StatementType
            Get
                Return _statementType
            End Get
        End Property

        Public Property Row() As CreditsDataSet.CreditsRow
            Get
                Return _dataRow
            End Get

            Set(ByVal Value As CreditsDataSet.CreditsRow)
                _dataRow = Value
            End Set
        End Property
    End Class
    ''' <summary>
    ''' Thrown by Fill when no credit has the requested CreditID.
    ''' </summary>
    <Serializable()> _
    Public Class CreditsNotFoundException
        Inherits Deklarit.DataNotFoundException
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As System.Exception)
            MyBase.New(message, inner)
        End Sub

        ''' <summary>
        ''' Deserialization constructor, needed for the Serializable attribute; the other exception
        ''' types below repeat this pattern.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

    End Class
    ''' <summary>
    ''' Thrown when a line's ProductID has no Product row after a foreign key error.
    ''' </summary>
    <Serializable()> _
    Public Class ProductForeignKeyNotFoundException
        Inherits Deklarit.ForeignKeyNotFoundException
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As System.Exception)
            MyBase.New(message, inner)
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

    End Class
    ''' <summary>
    ''' Thrown when a foreign key error occurred but the checked parent row exists. Inside this
    ''' class, the plain name refers to this nested type, not to the Deklarit class it inherits
    ''' from.
    ''' </summary>
    <Serializable()> _
    Public Class ForeignKeyNotFoundException
        Inherits Deklarit.ForeignKeyNotFoundException
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As System.Exception)
            MyBase.New(message, inner)
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

    End Class
    ''' <summary>
    ''' Thrown when another session holds a lock on the line being checked.
    ''' </summary>
    <Serializable()> _
    Public Class CreditsLinesDataLockedException
        Inherits Deklarit.DataLockedException
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As System.Exception)
            MyBase.New(message, inner)
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

    End Class
    ''' <summary>
    ''' Thrown when a line has changed or disappeared since it was read, and also by Delete when the
    ''' database still holds lines of the credit being deleted.
    ''' </summary>
    <Serializable()> _
    Public Class CreditsLinesDataChangedException
        Inherits Deklarit.DataChangedException
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As System.Exception)
            MyBase.New(message, inner)
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

    End Class
    ''' <summary>
    ''' Thrown when an inserted line's CreditID and CreditLineID pair already exists.
    ''' </summary>
    <Serializable()> _
    Public Class CreditsLinesDuplicateKeyException
        Inherits Deklarit.DuplicateKeyException
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As System.Exception)
            MyBase.New(message, inner)
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

    End Class
    ''' <summary>
    ''' Thrown during an insert or update when the credit's OrderID has no Orders row.
    ''' </summary>
    <Serializable()> _
    Public Class OrdersForeignKeyNotFoundException
        Inherits Deklarit.ForeignKeyNotFoundException
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As System.Exception)
            MyBase.New(message, inner)
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

    End Class
    ''' <summary>
    ''' Thrown when the credit's ApprovedByID has no Employee row after a foreign key error.
    ''' </summary>
    <Serializable()> _
    Public Class EmployeeForeignKeyNotFoundException
        Inherits Deklarit.ForeignKeyNotFoundException
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As System.Exception)
            MyBase.New(message, inner)
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

    End Class
    ''' <summary>
    ''' Thrown when another session holds a lock on the credit being checked.
    ''' </summary>
    <Serializable()> _
    Public Class CreditsDataLockedException
        Inherits Deklarit.DataLockedException
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As System.Exception)
            MyBase.New(message, inner)
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

    End Class
    ''' <summary>
    ''' Thrown when a credit has changed or disappeared since it was read.
    ''' </summary>
    <Serializable()> _
    Public Class CreditsDataChangedException
        Inherits Deklarit.DataChangedException
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As System.Exception)
            MyBase.New(message, inner)
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

    End Class

    ''' <summary>
    ''' Handler signatures for the line and credit events declared above.
    ''' </summary>
    Public Delegate Sub CreditsLinesUpdateEventHandler(ByVal sender As Object, ByVal e As CreditsLinesEventArgs)
    Public Delegate Sub CreditsUpdateEventHandler(ByVal sender As Object, ByVal e As CreditsEventArgs)
End Class
