' Fetches Orders rows, each joined with its company name and its freight company, location and
' credit reason descriptions, for the orders whose CreditReasonID, OrdersLocationID, CompanyID or
' EmployeeID equals the same column of the current rowOrders row. Each of the four scan methods
' follows one order of steps: take a read-only connection from dsDefault, build the SELECT text in
' scmdbuf, get cmOrdersSelect5 for that text, bind the key value, open the reader OrdersSelect5,
' reset RcdFound14 and then call ScanLoadOrders. startRow and maxRows pick a page of the matches
' in OrderID order. All four methods write the same connection, command, text and reader fields,
' so each call replaces whatever the previous scan left in them.
Option Strict Off
Option Explicit On

Imports System.Math
Imports System.Data.SqlTypes

Imports Deklarit.Data
Imports Deklarit.Data.ExceptionManagement
Imports Deklarit.Data.DBTransactions

Partial Public Class OrdersDataAdapter
    Inherits MarshalByRefObject
    Implements IDataAdapter, IOrdersDataAdapter

#Region " Class Member Declarations "

#End Region

#Region " Data-Access Methods "

    '  Scan ByCreditReasonID method
    '  The Scan method will find a range of Orders 
    Private Sub ScanByCreditReasonID(ByVal startRow As Integer, ByVal maxRows As Integer)

        ' Initialize the connection
        connOrdersSelect5 = dsDefault.GetReadOnlyConnection

        ' A negative maxRows means no row limit: the Else branch builds a query with no TOP and
        ' ignores startRow entirely. A maxRows of zero or more selects a page, and a maxRows of 0
        ' gives SELECT TOP 0, which returns no rows.
        If Not maxRows < 0 Then
            ' Build the SQL statement
            If (startRow = 0) Then
                ' First page: with startRow 0 no rows need skipping, so a single TOP maxRows over
                ' the matches in OrderID order is enough; for maxRows 25 this returns the 25
                ' lowest OrderIDs having the given CreditReasonID. The LEFT JOINs keep an order
                ' even when it has no matching Company, FreightCompany, OrdersLocation or
                ' CreditReason row, and that description column is then null. NOLOCK reads each
                ' table without taking shared locks.
                scmdbuf = _
                    "SELECT TOP " & maxRows.ToString & "  " & _
                    "T1.[OrderID], " & _
                    "T1.[OrderDiscount], " & _
                    "T1.[OrderNote], " & _
                    "T1.[OrderDelivery], " & _
                    "T1.[OrderExported], " & _
                    "T1.[OrderReady], " & _
                    "T1.[OrderPrinted], " & _
                    "T1.[OrderSlip], " & _
                    "T1.[OrderLocked], " & _
                    "T1.[OrderHalfPackaged], " & _
                    "T1.[OrderPackaged], " & _
                    "T1.[OrderPickup], " & _
                    "T2.[CompanyName], " & _
                    "T3.[FreightCompanyDescription], " & _
                    "T4.[OrdersLocationDescription], " & _
                    "T5.[CreditReasonDescription], " & _
                    "T1.[CreditInvoiceNum], " & _
                    "T1.[CreditNote], " & _
                    "T1.[OrderNo], " & _
                    "T1.[OrderedDate], " & _
                    "T1.[OrderInstructions], " & _
                    "T1.[OrderCartonCount], " & _
                    "T1.[OrderHookCount], " & _
                    "T1.[OrderCheckoutDate], " & _
                    "T1.[OrderAccountID], " & _
                    "T1.[OrderInactive], " & _
                    "T1.[OrderLockDateTime], " & _
                    "T1.[EmployeeID], " & _
                    "T1.[SalesRepID] AS SalesRepID, " & _
                    "T1.[CompanyID], " & _
                    "T1.[OrdersLocationID], " & _
                    "T1.[CreditReasonID], " & _
                    "T1.[FreightCompanyID] " & _
                "FROM (((([Orders] T1 (NOLOCK) LEFT JOIN [Company] T2 (NOLOCK) ON T2.[CompanyID] = T1.[CompanyID]) LEFT JOIN [FreightCompany] T3 (NOLOCK) ON T3.[FreightCompanyID] = T1.[FreightCompanyID]) LEFT JOIN [OrdersLocation] T4 (NOLOCK) ON T4.[OrdersLocationID] = T1.[OrdersLocationID]) LEFT JOIN [CreditReason] T5 (NOLOCK) ON T5.[CreditReasonID] = T1.[CreditReasonID]) " & _
                "WHERE T1.[CreditReasonID] = @CreditReasonID " & _
                "ORDER BY T1.[OrderID]"
            Else
                ' Later pages use nested subqueries instead of an offset clause. The innermost
                ' SELECT TOP startRow picks the first startRow matching OrderIDs, the middle
                ' SELECT TOP maxRows takes the next matching OrderIDs not among those, and the
                ' outer query fetches the full joined rows for just those IDs. Example: startRow
                ' 40 and maxRows 20 skip the 40 lowest matching OrderIDs and return matches 41
                ' through 60. All three levels sort by OrderID, so the skipped set and the page
                ' are taken from the same ordering.
                scmdbuf = _
                      "SELECT T1.[OrderID], " & _
                        "T1.[OrderDiscount], " & _
                        "T1.[OrderNote], " & _
                        "T1.[OrderDelivery], " & _
                        "T1.[OrderExported], " & _
                        "T1.[OrderReady], " & _
                        "T1.[OrderPrinted], " & _
                        "T1.[OrderSlip], " & _
                        "T1.[OrderLocked], " & _
                        "T1.[OrderHalfPackaged], " & _
                        "T1.[OrderPackaged], " & _
                        "T1.[OrderPickup], " & _
                        "T2.[CompanyName], " & _
                        "T3.[FreightCompanyDescription], " & _
                        "T4.[OrdersLocationDescription], " & _
                        "T5.[CreditReasonDescription], " & _
                        "T1.[CreditInvoiceNum], " & _
                        "T1.[CreditNote], " & _
                        "T1.[OrderNo], " & _
                        "T1.[OrderedDate], " & _
                        "T1.[OrderInstructions], " & _
                        "T1.[OrderCartonCount], " & _
                        "T1.[OrderHookCount], " & _
                        "T1.[OrderCheckoutDate], " & _
                        "T1.[OrderAccountID], " & _
                        "T1.[OrderInactive], " & _
                        "T1.[OrderLockDateTime], " & _
                        "T1.[EmployeeID], " & _
                        "T1.[SalesRepID] AS SalesRepID, " & _
                        "T1.[CompanyID], " & _
                        "T1.[OrdersLocationID], " & _
                        "T1.[CreditReasonID], " & _
                        "T1.[FreightCompanyID] " & _
                    "FROM (((([Orders] T1 (NOLOCK) LEFT JOIN [Company] T2 (NOLOCK) ON T2.[CompanyID] = T1.[CompanyID]) LEFT JOIN [FreightCompany] T3 (NOLOCK) ON T3.[FreightCompanyID] = T1.[FreightCompanyID]) LEFT JOIN [OrdersLocation] T4 (NOLOCK) ON T4.[OrdersLocationID] = T1.[OrdersLocationID]) LEFT JOIN [CreditReason] T5 (NOLOCK) ON T5.[CreditReasonID] = T1.[CreditReasonID]) " & _
                    "WHERE T1.[OrderID] IN " & _
                            "( " & _
                                "SELECT TOP " & maxRows.ToString & " T1.[OrderID] " & _
                                " FROM (((([Orders] T1 (NOLOCK) LEFT JOIN [Company] T2 (NOLOCK) ON T2.[CompanyID] = T1.[CompanyID]) LEFT JOIN [FreightCompany] T3 (NOLOCK) ON T3.[FreightCompanyID] = T1.[FreightCompanyID]) LEFT JOIN [OrdersLocation] T4 (NOLOCK) ON T4.[OrdersLocationID] = T1.[OrdersLocationID]) LEFT JOIN [CreditReason] T5 (NOLOCK) ON T5.[CreditReasonID] = T1.[CreditReasonID]) WHERE T1.[CreditReasonID] = @CreditReasonID AND T1.[OrderID] NOT IN ( " & _
                                "SELECT TOP " & startRow.ToString
                ' The text is finished in a second statement that appends after the startRow
                ' count; its leading space keeps the number apart from T1.[OrderID]. In the tail,
                ' the first parenthesis closes the NOT IN list, the next ORDER BY belongs to the
                ' TOP maxRows subquery, the second parenthesis closes the IN list, and the last
                ' ORDER BY sorts the returned page, so changing the nesting means editing both
                ' statements together.
                scmdbuf &= _
                                " T1.[OrderID] " & _
                                " FROM (((([Orders] T1 (NOLOCK) LEFT JOIN [Company] T2 (NOLOCK) ON T2.[CompanyID] = T1.[CompanyID]) LEFT JOIN [FreightCompany] T3 (NOLOCK) ON T3.[FreightCompanyID] = T1.[FreightCompanyID]) LEFT JOIN [OrdersLocation] T4 (NOLOCK) ON T4.[OrdersLocationID] = T1.[OrdersLocationID]) LEFT JOIN [CreditReason] T5 (NOLOCK) ON T5.[CreditReasonID] = T1.[CreditReasonID]) WHERE T1.[CreditReasonID] = @CreditReasonID " & _
                                "ORDER BY T1.[OrderID]" & _
                                ") " & _
                            "ORDER BY T1.[OrderID]" & _
                            ") ORDER BY T1.[OrderID]"
            End If

        Else
            ' With a negative maxRows every order matching the key is returned in OrderID order,
            ' whatever startRow holds. This column list matches the two paged branches column for
            ' column, so the reader has the same shape on every path; a column added to one of the
            ' twelve select lists in this file must be added to all of them.
            scmdbuf = _
                    "SELECT T1.[OrderID], " & _
                        "T1.[OrderDiscount], " & _
                        "T1.[OrderNote], " & _
                        "T1.[OrderDelivery], " & _
                        "T1.[OrderExported], " & _
                        "T1.[OrderReady], " & _
                        "T1.[OrderPrinted], " & _
                        "T1.[OrderSlip], " & _
                        "T1.[OrderLocked], " & _
                        "T1.[OrderHalfPackaged], " & _
                        "T1.[OrderPackaged], " & _
                        "T1.[OrderPickup], " & _
                        "T2.[CompanyName], " & _
                        "T3.[FreightCompanyDescription], " & _
                        "T4.[OrdersLocationDescription], " & _
                        "T5.[CreditReasonDescription], " & _
                        "T1.[CreditInvoiceNum], " & _
                        "T1.[CreditNote], " & _
                        "T1.[OrderNo], " & _
                        "T1.[OrderedDate], " & _
                        "T1.[OrderInstructions], " & _
                        "T1.[OrderCartonCount], " & _
                        "T1.[OrderHookCount], " & _
                        "T1.[OrderCheckoutDate], " & _
                        "T1.[OrderAccountID], " & _
                        "T1.[OrderInactive], " & _
                        "T1.[OrderLockDateTime], " & _
                        "T1.[EmployeeID], " & _
                        "T1.[SalesRepID] AS SalesRepID, " & _
                        "T1.[CompanyID], " & _
                        "T1.[OrdersLocationID], " & _
                        "T1.[CreditReasonID], " & _
                        "T1.[FreightCompanyID] " & _
                    "FROM (((([Orders] T1 (NOLOCK) LEFT JOIN [Company] T2 (NOLOCK) ON T2.[CompanyID] = T1.[CompanyID]) LEFT JOIN [FreightCompany] T3 (NOLOCK) ON T3.[FreightCompanyID] = T1.[FreightCompanyID]) LEFT JOIN [OrdersLocation] T4 (NOLOCK) ON T4.[OrdersLocationID] = T1.[OrdersLocationID]) LEFT JOIN [CreditReason] T5 (NOLOCK) ON T5.[CreditReasonID] = T1.[CreditReasonID]) " & _
                    "WHERE T1.[CreditReasonID] = @CreditReasonID " & _
                    "ORDER BY T1.[OrderID] "
        End If

        ' Create Command and add the prarmeters
        cmOrdersSelect5 = connOrdersSelect5.GetCommand(scmdbuf, False)

        ' The parameter is added only when the command from GetCommand has none, so a command that
        ' already carries it does not get a second copy. The one named parameter serves every
        ' @CreditReasonID reference in the text, which occurs twice in the paged query.
        If cmOrdersSelect5.IDbCommand.Parameters.Count = 0 Then

            ' Declared as SqlDbType.Int with no value; the value is set below by position.
            cmOrdersSelect5.IDbCommand.Parameters.Add( _
                     New System.Data.SqlClient.SqlParameter _
                        ("@CreditReasonID", System.Data.SqlDbType.Int))

        End If

        ' Index 0 is the only parameter this method adds. The key comes from the shared rowOrders
        ' row, so the caller must have filled its CreditReasonID column before calling this scan,
        ' and the scan returns the orders sharing that value.
        cmOrdersSelect5.SetParameter(0, rowOrders("CreditReasonID"))

        ' Create the DataReader
        OrdersSelect5 = cmOrdersSelect5.FetchData()


        ' RcdFound14 is reset after the reader is opened and before ScanLoadOrders runs, so a
        ' value left over from an earlier scan on this instance does not carry into this one.
        RcdFound14 = 0

        ' Called only after the reader is open and RcdFound14 is reset, since both are held in
        ' fields rather than passed as arguments; moving this call earlier would leave
        ' OrdersSelect5 holding the previous scan's reader when it runs.
        ScanLoadOrders()

    End Sub

    '  Scan ByOrdersLocationID method
    '  The Scan method will find a range of Orders 
    Private Sub ScanByOrdersLocationID(ByVal startRow As Integer, ByVal maxRows As Integer)

        ' Initialize the connection
        connOrdersSelect5 = dsDefault.GetReadOnlyConnection

        ' Same split as the other scans: a maxRows below zero skips paging, otherwise startRow
        ' decides between the single-level and the nested query. For example maxRows -1 with
        ' startRow 30 still returns every order at the location.
        If Not maxRows < 0 Then
            ' Build the SQL statement
            If (startRow = 0) Then
                ' startRow 0 gives one TOP maxRows query. With maxRows 10 and a location holding 7
                ' orders, all 7 come back, because TOP only caps the count. Only the WHERE column
                ' differs from the other scans; the joins and the column list are the same text.
                scmdbuf = _
                    "SELECT TOP " & maxRows.ToString & "  " & _
                    "T1.[OrderID], " & _
                    "T1.[OrderDiscount], " & _
                    "T1.[OrderNote], " & _
                    "T1.[OrderDelivery], " & _
                    "T1.[OrderExported], " & _
                    "T1.[OrderReady], " & _
                    "T1.[OrderPrinted], " & _
                    "T1.[OrderSlip], " & _
                    "T1.[OrderLocked], " & _
                    "T1.[OrderHalfPackaged], " & _
                    "T1.[OrderPackaged], " & _
                    "T1.[OrderPickup], " & _
                    "T2.[CompanyName], " & _
                    "T3.[FreightCompanyDescription], " & _
                    "T4.[OrdersLocationDescription], " & _
                    "T5.[CreditReasonDescription], " & _
                    "T1.[CreditInvoiceNum], " & _
                    "T1.[CreditNote], " & _
                    "T1.[OrderNo], " & _
                    "T1.[OrderedDate], " & _
                    "T1.[OrderInstructions], " & _
                    "T1.[OrderCartonCount], " & _
                    "T1.[OrderHookCount], " & _
                    "T1.[OrderCheckoutDate], " & _
                    "T1.[OrderAccountID], " & _
                    "T1.[OrderInactive], " & _
                    "T1.[OrderLockDateTime], " & _
                    "T1.[EmployeeID], " & _
                    "T1.[SalesRepID] AS SalesRepID, " & _
                    "T1.[CompanyID], " & _
                    "T1.[OrdersLocationID], " & _
                    "T1.[CreditReasonID], " & _
                    "T1.[FreightCompanyID] " & _
                "FROM (((([Orders] T1 (NOLOCK) LEFT JOIN [Company] T2 (NOLOCK) ON T2.[CompanyID] = T1.[CompanyID]) LEFT JOIN [FreightCompany] T3 (NOLOCK) ON T3.[FreightCompanyID] = T1.[FreightCompanyID]) LEFT JOIN [OrdersLocation] T4 (NOLOCK) ON T4.[OrdersLocationID] = T1.[OrdersLocationID]) LEFT JOIN [CreditReason] T5 (NOLOCK) ON T5.[CreditReasonID] = T1.[CreditReasonID]) " & _
                "WHERE T1.[OrdersLocationID] = @OrdersLocationID " & _
                "ORDER BY T1.[OrderID]"
            Else
                ' Paged form for the location filter. With startRow 10 and maxRows 10, the
                ' innermost list holds the location's 10 lowest OrderIDs, the middle query takes
                ' the next 10 outside that list (matches 11 to 20), and the outer query returns
                ' their joined rows ordered by OrderID. If the location has no more than startRow
                ' orders, the NOT IN list holds all of them and the page comes back empty.
                scmdbuf = _
                      "SELECT T1.[OrderID], " & _
                        "T1.[OrderDiscount], " & _
                        "T1.[OrderNote], " & _
                        "T1.[OrderDelivery], " & _
                        "T1.[OrderExported], " & _
                        "T1.[OrderReady], " & _
                        "T1.[OrderPrinted], " & _
                        "T1.[OrderSlip], " & _
                        "T1.[OrderLocked], " & _
                        "T1.[OrderHalfPackaged], " & _
                        "T1.[OrderPackaged], " & _
                        "T1.[OrderPickup], " & _
                        "T2.[CompanyName], " & _
                        "T3.[FreightCompanyDescription], " & _
                        "T4.[OrdersLocationDescription], " & _
                        "T5.[CreditReasonDescription], " & _
                        "T1.[CreditInvoiceNum], " & _
                        "T1.[CreditNote], " & _
                        "T1.[OrderNo], " & _
                        "T1.[OrderedDate], " & _
                        "T1.[OrderInstructions], " & _
                        "T1.[OrderCartonCount], " & _
                        "T1.[OrderHookCount], " & _
                        "T1.[OrderCheckoutDate], " & _
                        "T1.[OrderAccountID], " & _
                        "T1.[OrderInactive], " & _
                        "T1.[OrderLockDateTime], " & _
                        "T1.[EmployeeID], " & _
                        "T1.[SalesRepID] AS SalesRepID, " & _
                        "T1.[CompanyID], " & _
                        "T1.[OrdersLocationID], " & _
                        "T1.[CreditReasonID], " & _
                        "T1.[FreightCompanyID] " & _
                    "FROM (((([Orders] T1 (NOLOCK) LEFT JOIN [Company] T2 (NOLOCK) ON T2.[CompanyID] = T1.[CompanyID]) LEFT JOIN [FreightCompany] T3 (NOLOCK) ON T3.[FreightCompanyID] = T1.[FreightCompanyID]) LEFT JOIN [OrdersLocation] T4 (NOLOCK) ON T4.[OrdersLocationID] = T1.[OrdersLocationID]) LEFT JOIN [CreditReason] T5 (NOLOCK) ON T5.[CreditReasonID] = T1.[CreditReasonID]) " & _
                    "WHERE T1.[OrderID] IN " & _
                            "( " & _
                                "SELECT TOP " & maxRows.ToString & " T1.[OrderID] " & _
                                " FROM (((([Orders] T1 (NOLOCK) LEFT JOIN [Company] T2 (NOLOCK) ON T2.[CompanyID] = T1.[CompanyID]) LEFT JOIN [FreightCompany] T3 (NOLOCK) ON T3.[FreightCompanyID] = T1.[FreightCompanyID]) LEFT JOIN [OrdersLocation] T4 (NOLOCK) ON T4.[OrdersLocationID] = T1.[OrdersLocationID]) LEFT JOIN [CreditReason] T5 (NOLOCK) ON T5.[CreditReasonID] = T1.[CreditReasonID]) WHERE T1.[OrdersLocationID] = @OrdersLocationID AND T1.[OrderID] NOT IN ( " & _
                                "SELECT TOP " & startRow.ToString
                ' Appends the tail after the startRow count. @OrdersLocationID appears in both
                ' subquery WHERE clauses so that the skipped IDs and the page come from the same
                ' set of orders; a change to the filter has to be made in both places in this
                ' branch.
                scmdbuf &= _
                                " T1.[OrderID] " & _
                                " FROM (((([Orders] T1 (NOLOCK) LEFT JOIN [Company] T2 (NOLOCK) ON T2.[CompanyID] = T1.[CompanyID]) LEFT JOIN [FreightCompany] T3 (NOLOCK) ON T3.[FreightCompanyID] = T1.[FreightCompanyID]) LEFT JOIN [OrdersLocation] T4 (NOLOCK) ON T4.[OrdersLocationID] = T1.[OrdersLocationID]) LEFT JOIN [CreditReason] T5 (NOLOCK) ON T5.[CreditReasonID] = T1.[CreditReasonID]) WHERE T1.[OrdersLocationID] = @OrdersLocationID " & _
                                "ORDER BY T1.[OrderID]" & _
                                ") " & _
                            "ORDER BY T1.[OrderID]" & _
                            ") ORDER BY T1.[OrderID]"
            End If

        Else
            ' Unbounded branch for the location filter: no TOP and no subqueries, returning every
            ' order at that location, lowest OrderID first.
            scmdbuf = _
                    "SELECT T1.[OrderID], " & _
                        "T1.[OrderDiscount], " & _
                        "T1.[OrderNote], " & _
                        "T1.[OrderDelivery], " & _
                        "T1.[OrderExported], " & _
                        "T1.[OrderReady], " & _
                        "T1.[OrderPrinted], " & _
                        "T1.[OrderSlip], " & _
                        "T1.[OrderLocked], " & _
                        "T1.[OrderHalfPackaged], " & _
                        "T1.[OrderPackaged], " & _
                        "T1.[OrderPickup], " & _
                        "T2.[CompanyName], " & _
                        "T3.[FreightCompanyDescription], " & _
                        "T4.[OrdersLocationDescription], " & _
                        "T5.[CreditReasonDescription], " & _
                        "T1.[CreditInvoiceNum], " & _
                        "T1.[CreditNote], " & _
                        "T1.[OrderNo], " & _
                        "T1.[OrderedDate], " & _
                        "T1.[OrderInstructions], " & _
                        "T1.[OrderCartonCount], " & _
                        "T1.[OrderHookCount], " & _
                        "T1.[OrderCheckoutDate], " & _
                        "T1.[OrderAccountID], " & _
                        "T1.[OrderInactive], " & _
                        "T1.[OrderLockDateTime], " & _
                        "T1.[EmployeeID], " & _
                        "T1.[SalesRepID] AS SalesRepID, " & _
                        "T1.[CompanyID], " & _
                        "T1.[OrdersLocationID], " & _
                        "T1.[CreditReasonID], " & _
                        "T1.[FreightCompanyID] " & _
                    "FROM (((([Orders] T1 (NOLOCK) LEFT JOIN [Company] T2 (NOLOCK) ON T2.[CompanyID] = T1.[CompanyID]) LEFT JOIN [FreightCompany] T3 (NOLOCK) ON T3.[FreightCompanyID] = T1.[FreightCompanyID]) LEFT JOIN [OrdersLocation] T4 (NOLOCK) ON T4.[OrdersLocationID] = T1.[OrdersLocationID]) LEFT JOIN [CreditReason] T5 (NOLOCK) ON T5.[CreditReasonID] = T1.[CreditReasonID]) " & _
                    "WHERE T1.[OrdersLocationID] = @OrdersLocationID " & _
                    "ORDER BY T1.[OrderID] "
        End If

        ' Create Command and add the prarmeters
        cmOrdersSelect5 = connOrdersSelect5.GetCommand(scmdbuf, False)

        ' Keeps @OrdersLocationID from being added twice when the returned command already has
        ' parameters; SetParameter below depends on it sitting at index 0.
        If cmOrdersSelect5.IDbCommand.Parameters.Count = 0 Then

            ' One parameter covers both @OrdersLocationID references in the paged text and the
            ' single one in the other two forms.
            cmOrdersSelect5.IDbCommand.Parameters.Add( _
                     New System.Data.SqlClient.SqlParameter _
                        ("@OrdersLocationID", System.Data.SqlDbType.Int))

        End If

        ' OrdersLocationID is read from rowOrders, so this scan returns the orders stored at the
        ' same location as the current row.
        cmOrdersSelect5.SetParameter(0, rowOrders("OrdersLocationID"))

        ' Create the DataReader
        OrdersSelect5 = cmOrdersSelect5.FetchData()


        ' Cleared here for the same reason as in the other scans: ScanLoadOrders runs next and
        ' must not see a value left by a previous scan.
        RcdFound14 = 0

        ' The last step, made once connOrdersSelect5, cmOrdersSelect5 and OrdersSelect5 all refer
        ' to this location query.
        ScanLoadOrders()

    End Sub

    '  Scan ByCompanyID method
    '  The Scan method will find a range of Orders 
    Private Sub ScanByCompanyID(ByVal startRow As Integer, ByVal maxRows As Integer)

        ' Initialize the connection
        connOrdersSelect5 = dsDefault.GetReadOnlyConnection

        ' maxRows decides first whether any limit applies; startRow is read only when maxRows is
        ' zero or more. maxRows 0 with startRow 0 produces TOP 0, an empty result.
        If Not maxRows < 0 Then
            ' Build the SQL statement
            If (startRow = 0) Then
                ' Unpaged first page for a company: TOP maxRows after ordering by OrderID. A
                ' maxRows of 50 returns at most the company's 50 lowest OrderIDs, with the company
                ' name taken from the joined Company row.
                scmdbuf = _
                    "SELECT TOP " & maxRows.ToString & "  " & _
                    "T1.[OrderID], " & _
                    "T1.[OrderDiscount], " & _
                    "T1.[OrderNote], " & _
                    "T1.[OrderDelivery], " & _
                    "T1.[OrderExported], " & _
                    "T1.[OrderReady], " & _
                    "T1.[OrderPrinted], " & _
                    "T1.[OrderSlip], " & _
                    "T1.[OrderLocked], " & _
                    "T1.[OrderHalfPackaged], " & _
                    "T1.[OrderPackaged], " & _
                    "T1.[OrderPickup], " & _
                    "T2.[CompanyName], " & _
                    "T3.[FreightCompanyDescription], " & _
                    "T4.[OrdersLocationDescription], " & _
                    "T5.[CreditReasonDescription], " & _
                    "T1.[CreditInvoiceNum], " & _
                    "T1.[CreditNote], " & _
                    "T1.[OrderNo], " & _
                    "T1.[OrderedDate], " & _
                    "T1.[OrderInstructions], " & _
                    "T1.[OrderCartonCount], " & _
                    "T1.[OrderHookCount], " & _
                    "T1.[OrderCheckoutDate], " & _
                    "T1.[OrderAccountID], " & _
                    "T1.[OrderInactive], " & _
                    "T1.[OrderLockDateTime], " & _
                    "T1.[EmployeeID], " & _
                    "T1.[SalesRepID] AS SalesRepID, " & _
                    "T1.[CompanyID], " & _
                    "T1.[OrdersLocationID], " & _
                    "T1.[CreditReasonID], " & _
                    "T1.[FreightCompanyID] " & _
                "FROM (((([Orders] T1 (NOLOCK) LEFT JOIN [Company] T2 (NOLOCK) ON T2.[CompanyID] = T1.[CompanyID]) LEFT JOIN [FreightCompany] T3 (NOLOCK) ON T3.[FreightCompanyID] = T1.[FreightCompanyID]) LEFT JOIN [OrdersLocation] T4 (NOLOCK) ON T4.[OrdersLocationID] = T1.[OrdersLocationID]) LEFT JOIN [CreditReason] T5 (NOLOCK) ON T5.[CreditReasonID] = T1.[CreditReasonID]) " & _
                "WHERE T1.[CompanyID] = @CompanyID " & _
                "ORDER BY T1.[OrderID]"
            Else
                ' Paging by exclusion for a company. Trace startRow 100 and maxRows 25: the inner
                ' TOP 100 lists the company's first 100 OrderIDs, the middle TOP 25 picks the
                ' lowest 25 of the rest, so matches 101 to 125, and the outer select joins in the
                ' company name and descriptions for those IDs. Each later page repeats the skip
                ' work, since the inner list grows with startRow.
                scmdbuf = _
                      "SELECT T1.[OrderID], " & _
                        "T1.[OrderDiscount], " & _
                        "T1.[OrderNote], " & _
                        "T1.[OrderDelivery], " & _
                        "T1.[OrderExported], " & _
                        "T1.[OrderReady], " & _
                        "T1.[OrderPrinted], " & _
                        "T1.[OrderSlip], " & _
                        "T1.[OrderLocked], " & _
                        "T1.[OrderHalfPackaged], " & _
                        "T1.[OrderPackaged], " & _
                        "T1.[OrderPickup], " & _
                        "T2.[CompanyName], " & _
                        "T3.[FreightCompanyDescription], " & _
                        "T4.[OrdersLocationDescription], " & _
                        "T5.[CreditReasonDescription], " & _
                        "T1.[CreditInvoiceNum], " & _
                        "T1.[CreditNote], " & _
                        "T1.[OrderNo], " & _
                        "T1.[OrderedDate], " & _
                        "T1.[OrderInstructions], " & _
                        "T1.[OrderCartonCount], " & _
                        "T1.[OrderHookCount], " & _
                        "T1.[OrderCheckoutDate], " & _
                        "T1.[OrderAccountID], " & _
                        "T1.[OrderInactive], " & _
                        "T1.[OrderLockDateTime], " & _
                        "T1.[EmployeeID], " & _
                        "T1.[SalesRepID] AS SalesRepID, " & _
                        "T1.[CompanyID], " & _
                        "T1.[OrdersLocationID], " & _
                        "T1.[CreditReasonID], " & _
                        "T1.[FreightCompanyID] " & _
                    "FROM (((([Orders] T1 (NOLOCK) LEFT JOIN [Company] T2 (NOLOCK) ON T2.[CompanyID] = T1.[CompanyID]) LEFT JOIN [FreightCompany] T3 (NOLOCK) ON T3.[FreightCompanyID] = T1.[FreightCompanyID]) LEFT JOIN [OrdersLocation] T4 (NOLOCK) ON T4.[OrdersLocationID] = T1.[OrdersLocationID]) LEFT JOIN [CreditReason] T5 (NOLOCK) ON T5.[CreditReasonID] = T1.[CreditReasonID]) " & _
                    "WHERE T1.[OrderID] IN " & _
                            "( " & _
                                "SELECT TOP " & maxRows.ToString & " T1.[OrderID] " & _
                                " FROM (((([Orders] T1 (NOLOCK) LEFT JOIN [Company] T2 (NOLOCK) ON T2.[CompanyID] = T1.[CompanyID]) LEFT JOIN [FreightCompany] T3 (NOLOCK) ON T3.[FreightCompanyID] = T1.[FreightCompanyID]) LEFT JOIN [OrdersLocation] T4 (NOLOCK) ON T4.[OrdersLocationID] = T1.[OrdersLocationID]) LEFT JOIN [CreditReason] T5 (NOLOCK) ON T5.[CreditReasonID] = T1.[CreditReasonID]) WHERE T1.[CompanyID] = @CompanyID AND T1.[OrderID] NOT IN ( " & _
                                "SELECT TOP " & startRow.ToString
                ' Completes the nested text; without this append the string would end mid-subquery
                ' after the startRow number and the command would not parse. The final ORDER BY is
                ' the one that fixes the order of the returned rows, because an IN filter does not
                ' carry over the order of its subquery.
                scmdbuf &= _
                                " T1.[OrderID] " & _
                                " FROM (((([Orders] T1 (NOLOCK) LEFT JOIN [Company] T2 (NOLOCK) ON T2.[CompanyID] = T1.[CompanyID]) LEFT JOIN [FreightCompany] T3 (NOLOCK) ON T3.[FreightCompanyID] = T1.[FreightCompanyID]) LEFT JOIN [OrdersLocation] T4 (NOLOCK) ON T4.[OrdersLocationID] = T1.[OrdersLocationID]) LEFT JOIN [CreditReason] T5 (NOLOCK) ON T5.[CreditReasonID] = T1.[CreditReasonID]) WHERE T1.[CompanyID] = @CompanyID " & _
                                "ORDER BY T1.[OrderID]" & _
                                ") " & _
                            "ORDER BY T1.[OrderID]" & _
                            ") ORDER BY T1.[OrderID]"
            End If

        Else
            ' No limit: every order for the company, ordered by OrderID, regardless of startRow.
            scmdbuf = _
                    "SELECT T1.[OrderID], " & _
                        "T1.[OrderDiscount], " & _
                        "T1.[OrderNote], " & _
                        "T1.[OrderDelivery], " & _
                        "T1.[OrderExported], " & _
                        "T1.[OrderReady], " & _
                        "T1.[OrderPrinted], " & _
                        "T1.[OrderSlip], " & _
                        "T1.[OrderLocked], " & _
                        "T1.[OrderHalfPackaged], " & _
                        "T1.[OrderPackaged], " & _
                        "T1.[OrderPickup], " & _
                        "T2.[CompanyName], " & _
                        "T3.[FreightCompanyDescription], " & _
                        "T4.[OrdersLocationDescription], " & _
                        "T5.[CreditReasonDescription], " & _
                        "T1.[CreditInvoiceNum], " & _
                        "T1.[CreditNote], " & _
                        "T1.[OrderNo], " & _
                        "T1.[OrderedDate], " & _
                        "T1.[OrderInstructions], " & _
                        "T1.[OrderCartonCount], " & _
                        "T1.[OrderHookCount], " & _
                        "T1.[OrderCheckoutDate], " & _
                        "T1.[OrderAccountID], " & _
                        "T1.[OrderInactive], " & _
                        "T1.[OrderLockDateTime], " & _
                        "T1.[EmployeeID], " & _
                        "T1.[SalesRepID] AS SalesRepID, " & _
                        "T1.[CompanyID], " & _
                        "T1.[OrdersLocationID], " & _
                        "T1.[CreditReasonID], " & _
                        "T1.[FreightCompanyID] " & _
                    "FROM (((([Orders] T1 (NOLOCK) LEFT JOIN [Company] T2 (NOLOCK) ON T2.[CompanyID] = T1.[CompanyID]) LEFT JOIN [FreightCompany] T3 (NOLOCK) ON T3.[FreightCompanyID] = T1.[FreightCompanyID]) LEFT JOIN [OrdersLocation] T4 (NOLOCK) ON T4.[OrdersLocationID] = T1.[OrdersLocationID]) LEFT JOIN [CreditReason] T5 (NOLOCK) ON T5.[CreditReasonID] = T1.[CreditReasonID]) " & _
                    "WHERE T1.[CompanyID] = @CompanyID " & _
                    "ORDER BY T1.[OrderID] "
        End If

        ' Create Command and add the prarmeters
        cmOrdersSelect5 = connOrdersSelect5.GetCommand(scmdbuf, False)

        ' Adds @CompanyID only to a command that has no parameters yet, so index 0 below always
        ' refers to it.
        If cmOrdersSelect5.IDbCommand.Parameters.Count = 0 Then

            ' Integer key parameter; its name must match the @CompanyID text in the query exactly,
            ' or SQL Server rejects the command for an undeclared variable.
            cmOrdersSelect5.IDbCommand.Parameters.Add( _
                     New System.Data.SqlClient.SqlParameter _
                        ("@CompanyID", System.Data.SqlDbType.Int))

        End If

        ' The CompanyID of the current rowOrders row becomes the filter value, so the scan lists
        ' the orders for the same company as that row.
        cmOrdersSelect5.SetParameter(0, rowOrders("CompanyID"))

        ' Create the DataReader
        OrdersSelect5 = cmOrdersSelect5.FetchData()


        ' Reset before loading, as in every scan in this file, so ScanLoadOrders starts from zero
        ' for this company query.
        RcdFound14 = 0

        ' Runs once the company query's reader is open in OrdersSelect5 and the shared fields all
        ' belong to this scan.
        ScanLoadOrders()

    End Sub

    '  Scan ByEmployeeID method
    '  The Scan method will find a range of Orders 
    Private Sub ScanByEmployeeID(ByVal startRow As Integer, ByVal maxRows As Integer)

        ' Initialize the connection
        connOrdersSelect5 = dsDefault.GetReadOnlyConnection

        ' Negative maxRows returns all of the employee's orders; otherwise startRow 0 takes the
        ' simple form and any other startRow takes the nested form. maxRows 15 with startRow 0
        ' therefore goes through the first branch below.
        If Not maxRows < 0 Then
            ' Build the SQL statement
            If (startRow = 0) Then
                ' First page of an employee's orders: at most maxRows rows, lowest OrderID first.
                ' With maxRows 15 and an employee with 40 orders, the 15 lowest OrderIDs come back
                ' and the remaining 25 are reached through later pages.
                scmdbuf = _
                    "SELECT TOP " & maxRows.ToString & "  " & _
                    "T1.[OrderID], " & _
                    "T1.[OrderDiscount], " & _
                    "T1.[OrderNote], " & _
                    "T1.[OrderDelivery], " & _
                    "T1.[OrderExported], " & _
                    "T1.[OrderReady], " & _
                    "T1.[OrderPrinted], " & _
                    "T1.[OrderSlip], " & _
                    "T1.[OrderLocked], " & _
                    "T1.[OrderHalfPackaged], " & _
                    "T1.[OrderPackaged], " & _
                    "T1.[OrderPickup], " & _
                    "T2.[CompanyName], " & _
                    "T3.[FreightCompanyDescription], " & _
                    "T4.[OrdersLocationDescription], " & _
                    "T5.[CreditReasonDescription], " & _
                    "T1.[CreditInvoiceNum], " & _
                    "T1.[CreditNote], " & _
                    "T1.[OrderNo], " & _
                    "T1.[OrderedDate], " & _
                    "T1.[OrderInstructions], " & _
                    "T1.[OrderCartonCount], " & _
                    "T1.[OrderHookCount], " & _
                    "T1.[OrderCheckoutDate], " & _
                    "T1.[OrderAccountID], " & _
                    "T1.[OrderInactive], " & _
                    "T1.[OrderLockDateTime], " & _
                    "T1.[EmployeeID], " & _
                    "T1.[SalesRepID] AS SalesRepID, " & _
                    "T1.[CompanyID], " & _
                    "T1.[OrdersLocationID], " & _
                    "T1.[CreditReasonID], " & _
                    "T1.[FreightCompanyID] " & _
                "FROM (((([Orders] T1 (NOLOCK) LEFT JOIN [Company] T2 (NOLOCK) ON T2.[CompanyID] = T1.[CompanyID]) LEFT JOIN [FreightCompany] T3 (NOLOCK) ON T3.[FreightCompanyID] = T1.[FreightCompanyID]) LEFT JOIN [OrdersLocation] T4 (NOLOCK) ON T4.[OrdersLocationID] = T1.[OrdersLocationID]) LEFT JOIN [CreditReason] T5 (NOLOCK) ON T5.[CreditReasonID] = T1.[CreditReasonID]) " & _
                "WHERE T1.[EmployeeID] = @EmployeeID " & _
                "ORDER BY T1.[OrderID]"
            Else
                ' Nested paging for the employee filter. Continuing the example with startRow 15
                ' and maxRows 15: the inner TOP 15 excludes the first 15 OrderIDs, the middle TOP
                ' 15 returns matches 16 to 30, and a following call with startRow 30 would return
                ' matches 31 to 40, only 10 rows since the employee has 40 orders. startRow counts
                ' rows, not pages, so the caller advances it by maxRows each time.
                scmdbuf = _
                      "SELECT T1.[OrderID], " & _
                        "T1.[OrderDiscount], " & _
                        "T1.[OrderNote], " & _
                        "T1.[OrderDelivery], " & _
                        "T1.[OrderExported], " & _
                        "T1.[OrderReady], " & _
                        "T1.[OrderPrinted], " & _
                        "T1.[OrderSlip], " & _
                        "T1.[OrderLocked], " & _
                        "T1.[OrderHalfPackaged], " & _
                        "T1.[OrderPackaged], " & _
                        "T1.[OrderPickup], " & _
                        "T2.[CompanyName], " & _
                        "T3.[FreightCompanyDescription], " & _
                        "T4.[OrdersLocationDescription], " & _
                        "T5.[CreditReasonDescription], " & _
                        "T1.[CreditInvoiceNum], " & _
                        "T1.[CreditNote], " & _
                        "T1.[OrderNo], " & _
                        "T1.[OrderedDate], " & _
                        "T1.[OrderInstructions], " & _
                        "T1.[OrderCartonCount], " & _
                        "T1.[OrderHookCount], " & _
                        "T1.[OrderCheckoutDate], " & _
                        "T1.[OrderAccountID], " & _
                        "T1.[OrderInactive], " & _
                        "T1.[OrderLockDateTime], " & _
                        "T1.[EmployeeID], " & _
                        "T1.[SalesRepID] AS SalesRepID, " & _
                        "T1.[CompanyID], " & _
                        "T1.[OrdersLocationID], " & _
                        "T1.[CreditReasonID], " & _
                        "T1.[FreightCompanyID] " & _
                    "FROM (((([Orders] T1 (NOLOCK) LEFT JOIN [Company] T2 (NOLOCK) ON T2.[CompanyID] = T1.[CompanyID]) LEFT JOIN [FreightCompany] T3 (NOLOCK) ON T3.[FreightCompanyID] = T1.[FreightCompanyID]) LEFT JOIN [OrdersLocation] T4 (NOLOCK) ON T4.[OrdersLocationID] = T1.[OrdersLocationID]) LEFT JOIN [CreditReason] T5 (NOLOCK) ON T5.[CreditReasonID] = T1.[CreditReasonID]) " & _
                    "WHERE T1.[OrderID] IN " & _
                            "( " & _
                                "SELECT TOP " & maxRows.ToString & " T1.[OrderID] " & _
                                " FROM (((([Orders] T1 (NOLOCK) LEFT JOIN [Company] T2 (NOLOCK) ON T2.[CompanyID] = T1.[CompanyID]) LEFT JOIN [FreightCompany] T3 (NOLOCK) ON T3.[FreightCompanyID] = T1.[FreightCompanyID]) LEFT JOIN [OrdersLocation] T4 (NOLOCK) ON T4.[OrdersLocationID] = T1.[OrdersLocationID]) LEFT JOIN [CreditReason] T5 (NOLOCK) ON T5.[CreditReasonID] = T1.[CreditReasonID]) WHERE T1.[EmployeeID] = @EmployeeID AND T1.[OrderID] NOT IN ( " & _
                                "SELECT TOP " & startRow.ToString
                ' Closes both subqueries and adds the outer sort. The @EmployeeID filter inside
                ' this tail belongs to the innermost skip list; the one before the split belongs
                ' to the page query, and both must stay identical for the page boundaries to line
                ' up.
                scmdbuf &= _
                                " T1.[OrderID] " & _
                                " FROM (((([Orders] T1 (NOLOCK) LEFT JOIN [Company] T2 (NOLOCK) ON T2.[CompanyID] = T1.[CompanyID]) LEFT JOIN [FreightCompany] T3 (NOLOCK) ON T3.[FreightCompanyID] = T1.[FreightCompanyID]) LEFT JOIN [OrdersLocation] T4 (NOLOCK) ON T4.[OrdersLocationID] = T1.[OrdersLocationID]) LEFT JOIN [CreditReason] T5 (NOLOCK) ON T5.[CreditReasonID] = T1.[CreditReasonID]) WHERE T1.[EmployeeID] = @EmployeeID " & _
                                "ORDER BY T1.[OrderID]" & _
                                ") " & _
                            "ORDER BY T1.[OrderID]" & _
                            ") ORDER BY T1.[OrderID]"
            End If

        Else
            ' Unlimited form: every order with this EmployeeID, in OrderID order, and startRow has
            ' no effect here.
            scmdbuf = _
                    "SELECT T1.[OrderID], " & _
                        "T1.[OrderDiscount], " & _
                        "T1.[OrderNote], " & _
                        "T1.[OrderDelivery], " & _
                        "T1.[OrderExported], " & _
                        "T1.[OrderReady], " & _
                        "T1.[OrderPrinted], " & _
                        "T1.[OrderSlip], " & _
                        "T1.[OrderLocked], " & _
                        "T1.[OrderHalfPackaged], " & _
                        "T1.[OrderPackaged], " & _
                        "T1.[OrderPickup], " & _
                        "T2.[CompanyName], " & _
                        "T3.[FreightCompanyDescription], " & _
                        "T4.[OrdersLocationDescription], " & _
                        "T5.[CreditReasonDescription], " & _
                        "T1.[CreditInvoiceNum], " & _
                        "T1.[CreditNote], " & _
                        "T1.[OrderNo], " & _
                        "T1.[OrderedDate], " & _
                        "T1.[OrderInstructions], " & _
                        "T1.[OrderCartonCount], " & _
                        "T1.[OrderHookCount], " & _
                        "T1.[OrderCheckoutDate], " & _
                        "T1.[OrderAccountID], " & _
                        "T1.[OrderInactive], " & _
                        "T1.[OrderLockDateTime], " & _
                        "T1.[EmployeeID], " & _
                        "T1.[SalesRepID] AS SalesRepID, " & _
                        "T1.[CompanyID], " & _
                        "T1.[OrdersLocationID], " & _
                        "T1.[CreditReasonID], " & _
                        "T1.[FreightCompanyID] " & _
                    "FROM (((([Orders] T1 (NOLOCK) LEFT JOIN [Company] T2 (NOLOCK) ON T2.[CompanyID] = T1.[CompanyID]) LEFT JOIN [FreightCompany] T3 (NOLOCK) ON T3.[FreightCompanyID] = T1.[FreightCompanyID]) LEFT JOIN [OrdersLocation] T4 (NOLOCK) ON T4.[OrdersLocationID] = T1.[OrdersLocationID]) LEFT JOIN [CreditReason] T5 (NOLOCK) ON T5.[CreditReasonID] = T1.[CreditReasonID]) " & _
                    "WHERE T1.[EmployeeID] = @EmployeeID " & _
                    "ORDER BY T1.[OrderID] "
        End If

        ' Create Command and add the prarmeters
        cmOrdersSelect5 = connOrdersSelect5.GetCommand(scmdbuf, False)

        ' Adds @EmployeeID only when the command arrives without parameters, which keeps the
        ' positional SetParameter call below pointing at it.
        If cmOrdersSelect5.IDbCommand.Parameters.Count = 0 Then

            ' Int parameter named to match every @EmployeeID reference in whichever of the three
            ' query texts was built.
            cmOrdersSelect5.IDbCommand.Parameters.Add( _
                     New System.Data.SqlClient.SqlParameter _
                        ("@EmployeeID", System.Data.SqlDbType.Int))

        End If

        ' The filter value is rowOrders' EmployeeID, so the orders returned are those recorded
        ' against the same employee as the current row.
        cmOrdersSelect5.SetParameter(0, rowOrders("EmployeeID"))

        ' Create the DataReader
        OrdersSelect5 = cmOrdersSelect5.FetchData()


        ' Reset between opening the reader and loading, matching the order used by the other three
        ' scans.
        RcdFound14 = 0

        ' Hands off to ScanLoadOrders with OrdersSelect5 open on the employee query; nothing is
        ' returned from this method itself.
        ScanLoadOrders()

    End Sub

#End Region

End Class
