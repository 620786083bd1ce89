' Validates and fills one Orders row, held in rowOrders, against the database. The extended check
' calls the total helpers for the current OrderID and keeps Previous copies of the totals. It also
' replaces each optional lookup key with its description from the matching table. The integrity
' check confirms that the employee and sales rep references exist. The primary-key read copies the
' stored order into rowOrders and sets RcdFound14. The concurrency check rereads the stored row
' under an update lock and compares it with the m__...Original values captured earlier.
Imports Deklarit.Utils
Imports Deklarit.Data
Imports System.Globalization
Imports System.Data.SqlClient
Imports System.Resources


Partial Public Class OrdersDataAdapter
    Inherits MarshalByRefObject
    Implements System.Data.IDataAdapter
    Implements IOrdersDataAdapter

#Region "Initialization"
    ''' <summary>
    ''' Runs the total helpers for the current OrderID and records Previous copies of the totals. It
    ''' then turns each optional lookup key into its description column and finally recomputes the
    ''' discounted cost. A null key sets its description to an empty string without querying. A key
    ''' with a matching row copies that row's description.
    ''' </summary>
    Private Sub CheckExtendedTableOrders()
        ' The Previous snapshot below is taken after this call, so it holds the weight and cost as
        ' this call leaves them. Swapping the call and the snapshot would capture different
        ' values.
        GetOrderTotalWeight(rowOrders.OrderID)
        'save the extended property value(name+value) that is based on a column for the update process
        '(do not remove this!)
        m__OrderTotalWeightPrevious = rowOrders.OrderTotalWeight
        m__OrderTotalCostPrevious = rowOrders.OrderTotalCost
        rowOrders.OrderTotalWeight = rowOrders.OrderTotalWeight
        rowOrders.OrderTotalCost = rowOrders.OrderTotalCost
        ' The item-count snapshot below must also follow this call, in the same way as the weight
        ' step.
        GetOrderTotalItemOrdered(rowOrders.OrderID)
        'save the extended property value(name+value) that is based on a column for the update process
        '(do not remove this!)
        m__OrderTotalItemOrderedPrevious = rowOrders.OrderTotalItemOrdered
        m__OrderTotalItemPickedPrevious = rowOrders.OrderTotalItemPicked
        rowOrders.OrderTotalItemOrdered = rowOrders.OrderTotalItemOrdered
        rowOrders.OrderTotalItemPicked = rowOrders.OrderTotalItemPicked
        ' Picked weight keeps the same call-then-snapshot order as the two steps above.
        GetOrderTotalItemPickedWeight(rowOrders.OrderID)
        'save the extended property value(name+value) that is based on a column for the update process
        '(do not remove this!)
        m__OrderTotalItemPickedWeightPrevious = rowOrders.OrderTotalItemPickedWeight
        rowOrders.OrderTotalItemPickedWeight = rowOrders.OrderTotalItemPickedWeight
        ' CompanyID is optional. A null value skips the query entirely and leaves CompanyName
        ' empty.
        If Not rowOrders.IsCompanyIDNull() Then
            Dim c As Deklarit.Data.ReadOnlyCommand
            Dim reader As IDataReader
            Dim roConnection As Deklarit.Data.ReadOnlyConnection
            roConnection = dsDefault.GetReadOnlyConnection()
            ' NOLOCK reads without waiting on other transactions' locks. The result is used to
            ' confirm that the key exists and to copy the company name.
            c = roConnection.GetCommand("SELECT [CompanyName] FROM [Company] (NOLOCK) WHERE [CompanyID] = @CompanyID ", False)
            ' The parameter is added only when the command has none, so a command that already
            ' carries @CompanyID never gets a second one.
            If c.IDbCommand.Parameters.Count = 0 Then
                c.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@CompanyID", SqlDbType.Int))
            End If
            c.SetParameter(0, rowOrders.Item("CompanyID"))
            reader = c.FetchData()
            ' A missing company is an error only for a nonzero key. CompanyID 7 with no Company
            ' row throws CompanyForeignKeyNotFoundException. CompanyID 0 with no row passes on to
            ' the read below.
            If Not c.HasMoreRows() Then
                If rowOrders.CompanyID <> 0 Then
                    reader.Close()
                    dsDefault.CloseConnection(roConnection)
                    ' The reader and the read-only connection are closed first, since the throw
                    ' leaves the method. The message is built from the inex resource with the
                    ' table name as its argument.
                    Throw New CompanyForeignKeyNotFoundException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("inex"), "Company"))
                End If
            End If
            rowOrders("CompanyName") = dsDefault.Db.GetString(reader, 0)
            reader.Close()
            dsDefault.CloseConnection(roConnection)
        Else
            rowOrders("CompanyName") = ""
        End If
        ' FreightCompanyID follows the same rules as CompanyID. Null blanks the description, a
        ' nonzero key with no row throws, and zero with no row is let through.
        If Not rowOrders.IsFreightCompanyIDNull() Then
            Dim c As Deklarit.Data.ReadOnlyCommand
            Dim reader As IDataReader
            Dim roConnection As Deklarit.Data.ReadOnlyConnection
            roConnection = dsDefault.GetReadOnlyConnection()
            ' Same NOLOCK lookup and parameter guard as the company query, reading the
            ' FreightCompany description column.
            c = roConnection.GetCommand("SELECT [FreightCompanyDescription] FROM [FreightCompany] (NOLOCK) WHERE [FreightCompanyID] = @FreightCompanyID ", False)
            If c.IDbCommand.Parameters.Count = 0 Then
                c.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@FreightCompanyID", SqlDbType.Int))
            End If
            c.SetParameter(0, rowOrders.Item("FreightCompanyID"))
            reader = c.FetchData()
            If Not c.HasMoreRows() Then
                If rowOrders.FreightCompanyID <> 0 Then
                    reader.Close()
                    dsDefault.CloseConnection(roConnection)
                    Throw New FreightCompanyForeignKeyNotFoundException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("inex"), "FreightCompany"))
                End If
            End If
            rowOrders("FreightCompanyDescription") = dsDefault.Db.GetString(reader, 0)
            reader.Close()
            dsDefault.CloseConnection(roConnection)
        Else
            rowOrders("FreightCompanyDescription") = ""
        End If
        ' OrdersLocationID uses the same null, zero and nonzero rules, and a failure raises
        ' OrdersLocationForeignKeyNotFoundException.
        If Not rowOrders.IsOrdersLocationIDNull() Then
            Dim c As Deklarit.Data.ReadOnlyCommand
            Dim reader As IDataReader
            Dim roConnection As Deklarit.Data.ReadOnlyConnection
            roConnection = dsDefault.GetReadOnlyConnection()
            c = roConnection.GetCommand("SELECT [OrdersLocationDescription] FROM [OrdersLocation] (NOLOCK) WHERE [OrdersLocationID] = @OrdersLocationID ", False)
            If c.IDbCommand.Parameters.Count = 0 Then
                c.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@OrdersLocationID", SqlDbType.Int))
            End If
            c.SetParameter(0, rowOrders.Item("OrdersLocationID"))
            reader = c.FetchData()
            If Not c.HasMoreRows() Then
                If rowOrders.OrdersLocationID <> 0 Then
                    reader.Close()
                    dsDefault.CloseConnection(roConnection)
                    Throw New OrdersLocationForeignKeyNotFoundException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("inex"), "OrdersLocation"))
                End If
            End If
            rowOrders("OrdersLocationDescription") = dsDefault.Db.GetString(reader, 0)
            reader.Close()
            dsDefault.CloseConnection(roConnection)
        Else
            rowOrders("OrdersLocationDescription") = ""
        End If
        ' CreditReasonID uses the same rules, and a nonzero key with no match raises
        ' CreditReasonForeignKeyNotFoundException.
        If Not rowOrders.IsCreditReasonIDNull() Then
            Dim c As Deklarit.Data.ReadOnlyCommand
            Dim reader As IDataReader
            Dim roConnection As Deklarit.Data.ReadOnlyConnection
            roConnection = dsDefault.GetReadOnlyConnection()
            c = roConnection.GetCommand("SELECT [CreditReasonDescription] FROM [CreditReason] (NOLOCK) WHERE [CreditReasonID] = @CreditReasonID ", False)
            If c.IDbCommand.Parameters.Count = 0 Then
                c.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@CreditReasonID", SqlDbType.Int))
            End If
            c.SetParameter(0, rowOrders.Item("CreditReasonID"))
            reader = c.FetchData()
            If Not c.HasMoreRows() Then
                If rowOrders.CreditReasonID <> 0 Then
                    reader.Close()
                    dsDefault.CloseConnection(roConnection)
                    Throw New CreditReasonForeignKeyNotFoundException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("inex"), "CreditReason"))
                End If
            End If
            rowOrders("CreditReasonDescription") = dsDefault.Db.GetString(reader, 0)
            reader.Close()
            dsDefault.CloseConnection(roConnection)
        Else
            rowOrders("CreditReasonDescription") = ""
        End If
        ' m_OrderTotalCostWithDiscount is set only when both inputs are present. For example, cost
        ' 120.00 and discount 15.00 give 105.00. If either value is null, the field keeps whatever
        ' it held before.
        If Not rowOrders.IsOrderTotalCostNull() AndAlso Not rowOrders.IsOrderDiscountNull() Then
            m_OrderTotalCostWithDiscount = rowOrders.OrderTotalCost - rowOrders.OrderDiscount
        End If
    End Sub

    ''' <summary>
    ''' Confirms that the required EmployeeID and the optional SalesRepID exist in Employee. Both
    ''' references point at the same table, so a failure on either raises
    ''' EmployeeForeignKeyNotFoundException. Every path ends in an exception: when both lookups
    ''' succeed, the last statement throws ForeignKeyNotFoundException with the refinterror message.
    ''' </summary>
    Private Sub CheckIntegrityErrorsOrders()
        Dim c As Deklarit.Data.ReadOnlyCommand
        Dim reader As IDataReader
        Dim roConnection As Deklarit.Data.ReadOnlyConnection
        roConnection = dsDefault.GetReadOnlyConnection()
        ' EmployeeID has no null check and no zero exemption. Any value without a matching
        ' Employee row throws.
        c = roConnection.GetCommand("SELECT [EmployeeID] FROM [Employee] (NOLOCK) WHERE [EmployeeID] = @EmployeeID ", False)
        If c.IDbCommand.Parameters.Count = 0 Then
            c.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@EmployeeID", SqlDbType.Int))
        End If
        c.SetParameter(0, rowOrders.Item("EmployeeID"))
        reader = c.FetchData()
        If Not c.HasMoreRows() Then
            reader.Close()
            dsDefault.CloseConnection(roConnection)
            Throw New EmployeeForeignKeyNotFoundException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("inex"), "Employee"))
        Else
            reader.Close()
            dsDefault.CloseConnection(roConnection)
        End If
        ' SalesRepID is optional. A null value skips the check, and a zero value with no match is
        ' let through.
        If Not rowOrders.IsSalesRepIDNull() Then
            Dim c1 As Deklarit.Data.ReadOnlyCommand
            Dim reader1 As IDataReader
            Dim roConnection1 As Deklarit.Data.ReadOnlyConnection
            roConnection1 = dsDefault.GetReadOnlyConnection()
            ' The alias returns the column as SalesRepID, although the value is read from
            ' Employee.EmployeeID.
            c1 = roConnection1.GetCommand("SELECT [EmployeeID] AS SalesRepID FROM [Employee] (NOLOCK) WHERE [EmployeeID] = @SalesRepID ", False)
            If c1.IDbCommand.Parameters.Count = 0 Then
                c1.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@SalesRepID", SqlDbType.Int))
            End If
            c1.SetParameter(0, rowOrders.Item("SalesRepID"))
            reader1 = c1.FetchData()
            If Not c1.HasMoreRows() Then
                If rowOrders.SalesRepID <> 0 Then
                    reader1.Close()
                    dsDefault.CloseConnection(roConnection1)
                    Throw New EmployeeForeignKeyNotFoundException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("inex"), "Employee"))
                End If
            End If
            reader1.Close()
            dsDefault.CloseConnection(roConnection1)
        End If
        Throw New ForeignKeyNotFoundException(resourceManager.GetString("refinterror"))
    End Sub

    ''' <summary>
    ''' Reads the stored order whose OrderID matches rowOrders and copies it into rowOrders column
    ''' by column, in SELECT order. Reader index 0 is OrderID and index 28 is FreightCompanyID.
    ''' RcdFound14 reports the outcome: 1 when the row exists, 0 when it does not. When no row
    ''' exists, rowOrders is left as it was.
    ''' </summary>
    Private Sub GetByPrimaryKey()
        Dim c As Deklarit.Data.ReadOnlyCommand
        Dim reader As IDataReader
        Dim roConnection As Deklarit.Data.ReadOnlyConnection
        roConnection = dsDefault.GetReadOnlyConnection()
        ' NOLOCK here means the read neither waits for nor holds locks. The locking reread happens
        ' only in the concurrency check.
        c = roConnection.GetCommand("SELECT [OrderID], [OrderDiscount], [OrderNote], [OrderDelivery], [OrderExported], [OrderReady], [OrderPrinted], [OrderSlip], [OrderLocked], [OrderHalfPackaged], [OrderPackaged], [OrderPickup], [CreditInvoiceNum], [CreditNote], [OrderNo], [OrderedDate], [OrderInstructions], [OrderCartonCount], [OrderHookCount], [OrderCheckoutDate], [OrderAccountID], [OrderInactive], [OrderLockDateTime], [EmployeeID], [SalesRepID] AS SalesRepID, [CompanyID], [OrdersLocationID], [CreditReasonID], [FreightCompanyID] FROM [Orders] (NOLOCK) WHERE [OrderID] = @OrderID ", False)
        If c.IDbCommand.Parameters.Count = 0 Then
            c.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@OrderID", SqlDbType.Int))
        End If
        c.SetParameter(0, rowOrders.Item("OrderID"))
        reader = c.FetchData()
        If c.HasMoreRows() Then
            RcdFound14 = 1
            ' Each Db getter index must match the column position in the SELECT above. Adding a
            ' column means shifting every later index in this method and in the concurrency check.
            rowOrders("OrderID") = dsDefault.Db.GetInt32(reader, 0)
            rowOrders("OrderDiscount") = dsDefault.Db.GetDecimal(reader, 1)
            rowOrders("OrderNote") = dsDefault.Db.GetString(reader, 2)
            rowOrders("OrderDelivery") = dsDefault.Db.GetBoolean(reader, 3)
            rowOrders("OrderExported") = dsDefault.Db.GetBoolean(reader, 4)
            rowOrders("OrderReady") = dsDefault.Db.GetBoolean(reader, 5)
            rowOrders("OrderPrinted") = dsDefault.Db.GetBoolean(reader, 6)
            rowOrders("OrderSlip") = dsDefault.Db.GetBoolean(reader, 7)
            rowOrders("OrderLocked") = dsDefault.Db.GetBoolean(reader, 8)
            rowOrders("OrderHalfPackaged") = dsDefault.Db.GetBoolean(reader, 9)
            rowOrders("OrderPackaged") = dsDefault.Db.GetBoolean(reader, 10)
            rowOrders("OrderPickup") = dsDefault.Db.GetBoolean(reader, 11)
            rowOrders("CreditInvoiceNum") = dsDefault.Db.GetString(reader, 12)
            rowOrders("CreditNote") = dsDefault.Db.GetString(reader, 13)
            rowOrders("OrderNo") = dsDefault.Db.GetString(reader, 14)
            rowOrders("OrderedDate") = dsDefault.Db.GetDateTime(reader, 15)
            rowOrders("OrderInstructions") = dsDefault.Db.GetString(reader, 16)
            rowOrders("OrderCartonCount") = dsDefault.Db.GetInt32(reader, 17)
            rowOrders("OrderHookCount") = dsDefault.Db.GetInt32(reader, 18)
            rowOrders("OrderCheckoutDate") = dsDefault.Db.GetDateTime(reader, 19)
            rowOrders("OrderAccountID") = dsDefault.Db.GetString(reader, 20)
            rowOrders("OrderInactive") = dsDefault.Db.GetBoolean(reader, 21)
            rowOrders("OrderLockDateTime") = dsDefault.Db.GetDateTime(reader, 22)
            rowOrders("EmployeeID") = dsDefault.Db.GetInt32(reader, 23)
            rowOrders("SalesRepID") = dsDefault.Db.GetInt32(reader, 24)
            rowOrders("CompanyID") = dsDefault.Db.GetInt32(reader, 25)
            rowOrders("OrdersLocationID") = dsDefault.Db.GetInt32(reader, 26)
            rowOrders("CreditReasonID") = dsDefault.Db.GetInt32(reader, 27)
            rowOrders("FreightCompanyID") = dsDefault.Db.GetInt32(reader, 28)
            ' Gx_mode is switched to Select only around the LoadOrders call and is then restored
            ' from sMode14. This leaves the caller's mode unchanged afterwards.
            sMode14 = Gx_mode
            Gx_mode = StatementType.Select
            LoadOrders()
            Gx_mode = sMode14
        Else
            RcdFound14 = 0
        End If
        reader.Close()
        dsDefault.CloseConnection(roConnection)
    End Sub

    ''' <summary>
    ''' Detects whether the stored order changed since the m__...Original fields were captured.
    ''' Insert mode skips the check, since no stored row exists yet to compare. Otherwise the row is
    ''' reread with UPDLOCK on connDefault. Inside a transaction, this holds an update lock so that
    ''' others cannot change the row between this check and the write.
    ''' </summary>
    Private Sub CheckOptimisticConcurrencyOrders()
        If Not (Gx_mode = StatementType.Insert) Then
            Dim c As Deklarit.Data.ReadWriteCommand
            Dim reader As IDataReader
            c = connDefault.GetCommand("SELECT [OrderID], [OrderDiscount], [OrderNote], [OrderDelivery], [OrderExported], [OrderReady], [OrderPrinted], [OrderSlip], [OrderLocked], [OrderHalfPackaged], [OrderPackaged], [OrderPickup], [CreditInvoiceNum], [CreditNote], [OrderNo], [OrderedDate], [OrderInstructions], [OrderCartonCount], [OrderHookCount], [OrderCheckoutDate], [OrderAccountID], [OrderInactive], [OrderLockDateTime], [EmployeeID], [SalesRepID] AS SalesRepID, [CompanyID], [OrdersLocationID], [CreditReasonID], [FreightCompanyID] FROM [Orders] (UPDLOCK) WHERE [OrderID] = @OrderID ", False)
            If c.IDbCommand.Parameters.Count = 0 Then
                c.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@OrderID", SqlDbType.Int))
            End If
            c.SetParameter(0, rowOrders.Item("OrderID"))
            reader = c.FetchData()
            ' If the command reports the row as locked, OrdersDataLockedException is raised before
            ' any column is compared.
            If c.Locked Then
                reader.Close()
                Throw New OrdersDataLockedException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("lock"), "Orders"))
            End If
            ' _Condition becomes True at the first difference. Every later check is guarded by Not
            ' _Condition, so once it is set, no further columns are read or compared.
            _Condition = False
            ' A missing row counts as a change, so an order deleted by someone else also ends in
            ' OrdersDataChangedException.
            If Not c.HasMoreRows Then
                _Condition = True
            End If
            If Not _Condition Then
                ' Comparisons start at reader index 1. OrderID at index 0 is the lookup key and is
                ' never compared.
                If Not (m__OrderDiscountOriginal.Equals(dsDefault.Db.GetDecimal(reader, 1))) Then
                    _Condition = True
                End If
            End If
            If Not _Condition Then
                ' String columns are compared with StringUtil.ObjectStringEquals and date columns
                ' with DateTimeUtil.ObjectDateTimeEquals. Numeric and boolean columns use the
                ' Original value's own Equals.
                If Not (StringUtil.ObjectStringEquals(m__OrderNoteOriginal, dsDefault.Db.GetString(reader, 2))) Then
                    _Condition = True
                End If
            End If
            If Not _Condition Then
                If Not (m__OrderDeliveryOriginal.Equals(dsDefault.Db.GetBoolean(reader, 3))) Then
                    _Condition = True
                End If
            End If
            If Not _Condition Then
                If Not (m__OrderExportedOriginal.Equals(dsDefault.Db.GetBoolean(reader, 4))) Then
                    _Condition = True
                End If
            End If
            If Not _Condition Then
                If Not (m__OrderReadyOriginal.Equals(dsDefault.Db.GetBoolean(reader, 5))) Then
                    _Condition = True
                End If
            End If
            If Not _Condition Then
                If Not (m__OrderPrintedOriginal.Equals(dsDefault.Db.GetBoolean(reader, 6))) Then
                    _Condition = True
                End If
            End If
            If Not _Condition Then
                If Not (m__OrderSlipOriginal.Equals(dsDefault.Db.GetBoolean(reader, 7))) Then
                    _Condition = True
                End If
            End If
            If Not _Condition Then
                If Not (m__OrderLockedOriginal.Equals(dsDefault.Db.GetBoolean(reader, 8))) Then
                    _Condition = True
                End If
            End If
            If Not _Condition Then
                If Not (m__OrderHalfPackagedOriginal.Equals(dsDefault.Db.GetBoolean(reader, 9))) Then
                    _Condition = True
                End If
            End If
            If Not _Condition Then
                If Not (m__OrderPackagedOriginal.Equals(dsDefault.Db.GetBoolean(reader, 10))) Then
                    _Condition = True
                End If
            End If
            If Not _Condition Then
                If Not (m__OrderPickupOriginal.Equals(dsDefault.Db.GetBoolean(reader, 11))) Then
                    _Condition = True
                End If
            End If
            If Not _Condition Then
                If Not (StringUtil.ObjectStringEquals(m__CreditInvoiceNumOriginal, dsDefault.Db.GetString(reader, 12))) Then
                    _Condition = True
                End If
            End If
            If Not _Condition Then
                If Not (StringUtil.ObjectStringEquals(m__CreditNoteOriginal, dsDefault.Db.GetString(reader, 13))) Then
                    _Condition = True
                End If
            End If
            If Not _Condition Then
                If Not (StringUtil.ObjectStringEquals(m__OrderNoOriginal, dsDefault.Db.GetString(reader, 14))) Then
                    _Condition = True
                End If
            End If
            If Not _Condition Then
                If Not (DateTimeUtil.ObjectDateTimeEquals(m__OrderedDateOriginal, dsDefault.Db.GetDateTime(reader, 15))) Then
                    _Condition = True
                End If
            End If
            If Not _Condition Then
                If Not (StringUtil.ObjectStringEquals(m__OrderInstructionsOriginal, dsDefault.Db.GetString(reader, 16))) Then
                    _Condition = True
                End If
            End If
            If Not _Condition Then
                If Not (m__OrderCartonCountOriginal.Equals(dsDefault.Db.GetInt32(reader, 17))) Then
                    _Condition = True
                End If
            End If
            If Not _Condition Then
                If Not (m__OrderHookCountOriginal.Equals(dsDefault.Db.GetInt32(reader, 18))) Then
                    _Condition = True
                End If
            End If
            If Not _Condition Then
                If Not (DateTimeUtil.ObjectDateTimeEquals(m__OrderCheckoutDateOriginal, dsDefault.Db.GetDateTime(reader, 19))) Then
                    _Condition = True
                End If
            End If
            If Not _Condition Then
                If Not (StringUtil.ObjectStringEquals(m__OrderAccountIDOriginal, dsDefault.Db.GetString(reader, 20))) Then
                    _Condition = True
                End If
            End If
            If Not _Condition Then
                If Not (m__OrderInactiveOriginal.Equals(dsDefault.Db.GetBoolean(reader, 21))) Then
                    _Condition = True
                End If
            End If
            If Not _Condition Then
                If Not (DateTimeUtil.ObjectDateTimeEquals(m__OrderLockDateTimeOriginal, dsDefault.Db.GetDateTime(reader, 22))) Then
                    _Condition = True
                End If
            End If
            If Not _Condition Then
                ' Key columns are compared like every other field, so a changed EmployeeID or
                ' CompanyID alone is enough to count as a change.
                If Not (m__EmployeeIDOriginal.Equals(dsDefault.Db.GetInt32(reader, 23))) Then
                    _Condition = True
                End If
            End If
            If Not _Condition Then
                If Not (m__SalesRepIDOriginal.Equals(dsDefault.Db.GetInt32(reader, 24))) Then
                    _Condition = True
                End If
            End If
            If Not _Condition Then
                If Not (m__CompanyIDOriginal.Equals(dsDefault.Db.GetInt32(reader, 25))) Then
                    _Condition = True
                End If
            End If
            If Not _Condition Then
                If Not (m__OrdersLocationIDOriginal.Equals(dsDefault.Db.GetInt32(reader, 26))) Then
                    _Condition = True
                End If
            End If
            If Not _Condition Then
                If Not (m__CreditReasonIDOriginal.Equals(dsDefault.Db.GetInt32(reader, 27))) Then
                    _Condition = True
                End If
            End If
            If Not _Condition Then
                If Not (m__FreightCompanyIDOriginal.Equals(dsDefault.Db.GetInt32(reader, 28))) Then
                    _Condition = True
                End If
            End If
            ' For example, suppose OrderReady went from False to True in the database after the
            ' Original values were taken. Index 5 then differs, _Condition turns True, and
            ' OrdersDataChangedException is thrown with the waschg message.
            If _Condition Then
                reader.Close()
                Throw New OrdersDataChangedException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("waschg"), "Orders"))
            End If
            ' Only the reader is closed on this path, and connDefault stays open after the check.
            reader.Close()
        End If
    End Sub
#End Region

End Class
