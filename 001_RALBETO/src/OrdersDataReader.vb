' Runs one fixed query over the Orders table and returns the raw IDataReader, ordered by OrderID.
' The query LEFT JOINs Company, OrdersLocation, CreditReason and FreightCompany to add their name
' or description columns. Open returns all orders, and each OpenBy method adds a WHERE on one
' integer column bound through a single parameter. Every Open goes through init_reader, takes a
' connection from a fresh DataStore, builds the command and executes it with
' CommandBehavior.CloseConnection. The caller reads the returned reader and then calls Close or
' Dispose, which closes the reader, then the connection, then disposes the store.
Option Explicit On
Option Strict On

Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports Deklarit.Data

Public Class OrdersDataReader
	Implements IDisposable
	
	''' <summary>
	''' Set to True at the start of Dispose so teardown runs at most once per Open. init_reader sets
	''' it back to False after building a new store, so the resources of the next Open are released
	''' again.
	''' </summary>
	Private m_Disposed As Boolean
	
	''' <summary>
	''' Recreated on every Open. A non-Nothing value is what tells init_reader that an earlier Open
	''' may still hold resources.
	''' </summary>
	Private dsDefault As DataStore
	''' <summary>
	''' Connection taken from the current store. It is closed in Dispose after the reader and before
	''' the store is disposed.
	''' </summary>
	Private connDefault As ReadWriteConnection
	Private cmOrdersSelect6 As ReadWriteCommand
	''' <summary>
	''' The same object that the Open methods return. Closing the instance through Dispose or Close
	''' therefore also closes the reader the caller is holding.
	''' </summary>
	Private OrdersSelect6 As IDataReader
	
	''' <summary>
	''' Every Open method calls this first, so each call releases the reader, connection and store
	''' of an earlier Open and builds a new DataStore. One instance holds one open reader at a time.
	''' </summary>
	Private Sub init_reader()
		' Cleanup disposes the store but leaves dsDefault set, so this test is true on every Open
		' after the first. After an explicit Close, m_Disposed is already True and this Dispose
		' does nothing. Only an Open that follows another Open without a Close actually closes the
		' old reader and connection here.
		If dsDefault IsNot Nothing Then Dispose()
		Initialize()
		' Configuration.ConnectionString is read again on each Open, not stored once for the
		' instance.
		dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
		' Cleared only after the new store exists, so the next Dispose releases this Open's
		' resources.
		m_Disposed = False
	End Sub
	
	''' <summary>
	''' Because the joins are LEFT JOINs, an order whose CreditReasonID matches no CreditReason row
	''' is still returned, with DBNull in CreditReasonDescription. The same holds for the other
	''' three joined tables.
	''' </summary>
	Public Function Open() As IDataReader
		init_reader()
		connDefault = dsDefault.GetReadWriteConnection()
		' The column list and joins are repeated word for word in every Open method, so every
		' returned reader has the same columns in the same order. Editing one copy without the
		' others would give readers of different layouts.
		cmOrdersSelect6 = connDefault.GetCommand( _
			"SELECT T1.[OrderID], T1.[OrderDiscount], T1.[OrderNote], T1.[OrderDelivery], " & _
			"T1.[OrderExported], T1.[OrderReady], T1.[OrderPrinted], T1.[OrderSlip], T1.[OrderLocked], " & _
			"T1.[OrderHalfPackaged], T1.[OrderPackaged], T1.[OrderPickup], " & _
			"T2.[CompanyName], " & _
			"T5.[FreightCompanyDescription], " & _
			"T3.[OrdersLocationDescription], " & _
			"T4.[CreditReasonDescription], T1.[CreditInvoiceNum], T1.[CreditNote], " & _
			"T1.[OrderNo], T1.[OrderedDate], " & _
			"T1.[OrderInstructions], T1.[OrderCartonCount], T1.[OrderHookCount], " & _
			"T1.[OrderCheckoutDate], T1.[OrderAccountID], T1.[OrderInactive], " & _
			"T1.[OrderLockDateTime], T1.[EmployeeID], T1.[SalesRepID] AS SalesRepID, T1.[CompanyID], " & _
			"T1.[OrdersLocationID], T1.[CreditReasonID], T1.[FreightCompanyID] " & _
			"FROM (((([Orders] T1 LEFT JOIN [Company] T2 ON T2.[CompanyID] = T1.[CompanyID]) " & _
			"LEFT JOIN [OrdersLocation] T3 ON T3.[OrdersLocationID] = T1.[OrdersLocationID]) " & _
			"LEFT JOIN [CreditReason] T4 ON T4.[CreditReasonID] = T1.[CreditReasonID]) " & _
			"LEFT JOIN [FreightCompany] T5 ON T5.[FreightCompanyID] = T1.[FreightCompanyID]) " & _
			"ORDER BY T1.[OrderID] " _
			, False)
		
		' CloseConnection asks for the connection to close when the caller closes the reader.
		' Dispose also closes the connection itself.
		OrdersSelect6 = cmOrdersSelect6.ExecuteReader(CommandBehavior.CloseConnection)
		Return OrdersSelect6
	End Function
	
	'select by primary key
	Public Function OpenByOrderID(ByVal orderID As Int32) As IDataReader
		init_reader()
		connDefault = dsDefault.GetReadWriteConnection()
		cmOrdersSelect6 = connDefault.GetCommand( _
			"SELECT T1.[OrderID], T1.[OrderDiscount], T1.[OrderNote], T1.[OrderDelivery], " & _
			"T1.[OrderExported], T1.[OrderReady], T1.[OrderPrinted], T1.[OrderSlip], T1.[OrderLocked], " & _
			"T1.[OrderHalfPackaged], T1.[OrderPackaged], T1.[OrderPickup], " & _
			"T2.[CompanyName], " & _
			"T5.[FreightCompanyDescription], " & _
			"T3.[OrdersLocationDescription], " & _
			"T4.[CreditReasonDescription], T1.[CreditInvoiceNum], T1.[CreditNote], " & _
			"T1.[OrderNo], T1.[OrderedDate], " & _
			"T1.[OrderInstructions], T1.[OrderCartonCount], T1.[OrderHookCount], " & _
			"T1.[OrderCheckoutDate], T1.[OrderAccountID], T1.[OrderInactive], " & _
			"T1.[OrderLockDateTime], T1.[EmployeeID], T1.[SalesRepID] AS SalesRepID, T1.[CompanyID], " & _
			"T1.[OrdersLocationID], T1.[CreditReasonID], T1.[FreightCompanyID] " & _
			"FROM (((([Orders] T1 LEFT JOIN [Company] T2 ON T2.[CompanyID] = T1.[CompanyID]) " & _
			"LEFT JOIN [OrdersLocation] T3 ON T3.[OrdersLocationID] = T1.[OrdersLocationID]) " & _
			"LEFT JOIN [CreditReason] T4 ON T4.[CreditReasonID] = T1.[CreditReasonID]) " & _
			"LEFT JOIN [FreightCompany] T5 ON T5.[FreightCompanyID] = T1.[FreightCompanyID]) " & _
			"WHERE T1.[OrderID] = @OrderID " & _
			"ORDER BY T1.[OrderID] " _
			, False)
		
		' A parameter is added only when the command has none, so a command that already carries
		' @OrderID does not get a second one. SetParameter below sets the value by position, so
		' this parameter has to be at index 0.
		If cmOrdersSelect6.IDbCommand.Parameters.Count = 0 Then
			cmOrdersSelect6.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@OrderID", SqlDbType.Int))
		End If
		' Sets the value by position 0, the single parameter of this query. The same pattern is
		' used in every OpenBy method.
		cmOrdersSelect6.SetParameter(0, orderID)
		OrdersSelect6 = cmOrdersSelect6.ExecuteReader(CommandBehavior.CloseConnection)
		Return OrdersSelect6
	End Function
	
	'select by
	Public Function OpenByFreightCompanyID(ByVal freightCompanyID As Int32) As IDataReader
		init_reader()
		connDefault = dsDefault.GetReadWriteConnection()
		cmOrdersSelect6 = connDefault.GetCommand( _
			"SELECT T1.[OrderID], T1.[OrderDiscount], T1.[OrderNote], T1.[OrderDelivery], " & _
			"T1.[OrderExported], T1.[OrderReady], T1.[OrderPrinted], T1.[OrderSlip], T1.[OrderLocked], " & _
			"T1.[OrderHalfPackaged], T1.[OrderPackaged], T1.[OrderPickup], " & _
			"T2.[CompanyName], " & _
			"T5.[FreightCompanyDescription], " & _
			"T3.[OrdersLocationDescription], " & _
			"T4.[CreditReasonDescription], T1.[CreditInvoiceNum], T1.[CreditNote], " & _
			"T1.[OrderNo], T1.[OrderedDate], " & _
			"T1.[OrderInstructions], T1.[OrderCartonCount], T1.[OrderHookCount], " & _
			"T1.[OrderCheckoutDate], T1.[OrderAccountID], T1.[OrderInactive], " & _
			"T1.[OrderLockDateTime], T1.[EmployeeID], T1.[SalesRepID] AS SalesRepID, T1.[CompanyID], " & _
			"T1.[OrdersLocationID], T1.[CreditReasonID], T1.[FreightCompanyID] " & _
			"FROM (((([Orders] T1 LEFT JOIN [Company] T2 ON T2.[CompanyID] = T1.[CompanyID]) " & _
			"LEFT JOIN [OrdersLocation] T3 ON T3.[OrdersLocationID] = T1.[OrdersLocationID]) " & _
			"LEFT JOIN [CreditReason] T4 ON T4.[CreditReasonID] = T1.[CreditReasonID]) " & _
			"LEFT JOIN [FreightCompany] T5 ON T5.[FreightCompanyID] = T1.[FreightCompanyID]) " & _
			"WHERE T1.[FreightCompanyID] = @FreightCompanyID " & _
			"ORDER BY T1.[OrderID] " _
			, False)
		
		' Same guard as in OpenByOrderID, here for @FreightCompanyID.
		If cmOrdersSelect6.IDbCommand.Parameters.Count = 0 Then
			cmOrdersSelect6.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@FreightCompanyID", SqlDbType.Int))
		End If
		cmOrdersSelect6.SetParameter(0, freightCompanyID)
		OrdersSelect6 = cmOrdersSelect6.ExecuteReader(CommandBehavior.CloseConnection)
		Return OrdersSelect6
	End Function
	
	'select by
	Public Function OpenBySalesRepID(ByVal salesRepID As Int32) As IDataReader
		init_reader()
		connDefault = dsDefault.GetReadWriteConnection()
		cmOrdersSelect6 = connDefault.GetCommand( _
			"SELECT T1.[OrderID], T1.[OrderDiscount], T1.[OrderNote], T1.[OrderDelivery], " & _
			"T1.[OrderExported], T1.[OrderReady], T1.[OrderPrinted], T1.[OrderSlip], T1.[OrderLocked], " & _
			"T1.[OrderHalfPackaged], T1.[OrderPackaged], T1.[OrderPickup], " & _
			"T2.[CompanyName], " & _
			"T5.[FreightCompanyDescription], " & _
			"T3.[OrdersLocationDescription], " & _
			"T4.[CreditReasonDescription], T1.[CreditInvoiceNum], T1.[CreditNote], " & _
			"T1.[OrderNo], T1.[OrderedDate], " & _
			"T1.[OrderInstructions], T1.[OrderCartonCount], T1.[OrderHookCount], " & _
			"T1.[OrderCheckoutDate], T1.[OrderAccountID], T1.[OrderInactive], " & _
			"T1.[OrderLockDateTime], T1.[EmployeeID], T1.[SalesRepID] AS SalesRepID, T1.[CompanyID], " & _
			"T1.[OrdersLocationID], T1.[CreditReasonID], T1.[FreightCompanyID] " & _
			"FROM (((([Orders] T1 LEFT JOIN [Company] T2 ON T2.[CompanyID] = T1.[CompanyID]) " & _
			"LEFT JOIN [OrdersLocation] T3 ON T3.[OrdersLocationID] = T1.[OrdersLocationID]) " & _
			"LEFT JOIN [CreditReason] T4 ON T4.[CreditReasonID] = T1.[CreditReasonID]) " & _
			"LEFT JOIN [FreightCompany] T5 ON T5.[FreightCompanyID] = T1.[FreightCompanyID]) " & _
			"WHERE T1.[SalesRepID] = @SalesRepID " & _
			"ORDER BY T1.[OrderID] " _
			, False)
		
		' Same guard as in the other OpenBy methods, here for @SalesRepID, which SetParameter then
		' fills at index 0.
		If cmOrdersSelect6.IDbCommand.Parameters.Count = 0 Then
			cmOrdersSelect6.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@SalesRepID", SqlDbType.Int))
		End If
		cmOrdersSelect6.SetParameter(0, salesRepID)
		OrdersSelect6 = cmOrdersSelect6.ExecuteReader(CommandBehavior.CloseConnection)
		Return OrdersSelect6
	End Function
	
	'select by
	Public Function OpenByCreditReasonID(ByVal creditReasonID As Int32) As IDataReader
		init_reader()
		connDefault = dsDefault.GetReadWriteConnection()
		cmOrdersSelect6 = connDefault.GetCommand( _
			"SELECT T1.[OrderID], T1.[OrderDiscount], T1.[OrderNote], T1.[OrderDelivery], " & _
			"T1.[OrderExported], T1.[OrderReady], T1.[OrderPrinted], T1.[OrderSlip], T1.[OrderLocked], " & _
			"T1.[OrderHalfPackaged], T1.[OrderPackaged], T1.[OrderPickup], " & _
			"T2.[CompanyName], " & _
			"T5.[FreightCompanyDescription], " & _
			"T3.[OrdersLocationDescription], " & _
			"T4.[CreditReasonDescription], T1.[CreditInvoiceNum], T1.[CreditNote], " & _
			"T1.[OrderNo], T1.[OrderedDate], " & _
			"T1.[OrderInstructions], T1.[OrderCartonCount], T1.[OrderHookCount], " & _
			"T1.[OrderCheckoutDate], T1.[OrderAccountID], T1.[OrderInactive], " & _
			"T1.[OrderLockDateTime], T1.[EmployeeID], T1.[SalesRepID] AS SalesRepID, T1.[CompanyID], " & _
			"T1.[OrdersLocationID], T1.[CreditReasonID], T1.[FreightCompanyID] " & _
			"FROM (((([Orders] T1 LEFT JOIN [Company] T2 ON T2.[CompanyID] = T1.[CompanyID]) " & _
			"LEFT JOIN [OrdersLocation] T3 ON T3.[OrdersLocationID] = T1.[OrdersLocationID]) " & _
			"LEFT JOIN [CreditReason] T4 ON T4.[CreditReasonID] = T1.[CreditReasonID]) " & _
			"LEFT JOIN [FreightCompany] T5 ON T5.[FreightCompanyID] = T1.[FreightCompanyID]) " & _
			"WHERE T1.[CreditReasonID] = @CreditReasonID " & _
			"ORDER BY T1.[OrderID] " _
			, False)
		
		If cmOrdersSelect6.IDbCommand.Parameters.Count = 0 Then
			cmOrdersSelect6.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@CreditReasonID", SqlDbType.Int))
		End If
		cmOrdersSelect6.SetParameter(0, creditReasonID)
		OrdersSelect6 = cmOrdersSelect6.ExecuteReader(CommandBehavior.CloseConnection)
		Return OrdersSelect6
	End Function
	
	'select by
	Public Function OpenByOrdersLocationID(ByVal ordersLocationID As Int32) As IDataReader
		init_reader()
		connDefault = dsDefault.GetReadWriteConnection()
		cmOrdersSelect6 = connDefault.GetCommand( _
			"SELECT T1.[OrderID], T1.[OrderDiscount], T1.[OrderNote], T1.[OrderDelivery], " & _
			"T1.[OrderExported], T1.[OrderReady], T1.[OrderPrinted], T1.[OrderSlip], T1.[OrderLocked], " & _
			"T1.[OrderHalfPackaged], T1.[OrderPackaged], T1.[OrderPickup], " & _
			"T2.[CompanyName], " & _
			"T5.[FreightCompanyDescription], " & _
			"T3.[OrdersLocationDescription], " & _
			"T4.[CreditReasonDescription], T1.[CreditInvoiceNum], T1.[CreditNote], " & _
			"T1.[OrderNo], T1.[OrderedDate], " & _
			"T1.[OrderInstructions], T1.[OrderCartonCount], T1.[OrderHookCount], " & _
			"T1.[OrderCheckoutDate], T1.[OrderAccountID], T1.[OrderInactive], " & _
			"T1.[OrderLockDateTime], T1.[EmployeeID], T1.[SalesRepID] AS SalesRepID, T1.[CompanyID], " & _
			"T1.[OrdersLocationID], T1.[CreditReasonID], T1.[FreightCompanyID] " & _
			"FROM (((([Orders] T1 LEFT JOIN [Company] T2 ON T2.[CompanyID] = T1.[CompanyID]) " & _
			"LEFT JOIN [OrdersLocation] T3 ON T3.[OrdersLocationID] = T1.[OrdersLocationID]) " & _
			"LEFT JOIN [CreditReason] T4 ON T4.[CreditReasonID] = T1.[CreditReasonID]) " & _
			"LEFT JOIN [FreightCompany] T5 ON T5.[FreightCompanyID] = T1.[FreightCompanyID]) " & _
			"WHERE T1.[OrdersLocationID] = @OrdersLocationID " & _
			"ORDER BY T1.[OrderID] " _
			, False)
		
		If cmOrdersSelect6.IDbCommand.Parameters.Count = 0 Then
			cmOrdersSelect6.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@OrdersLocationID", SqlDbType.Int))
		End If
		cmOrdersSelect6.SetParameter(0, ordersLocationID)
		OrdersSelect6 = cmOrdersSelect6.ExecuteReader(CommandBehavior.CloseConnection)
		Return OrdersSelect6
	End Function
	
	'select by
	Public Function OpenByCompanyID(ByVal companyID As Int32) As IDataReader
		init_reader()
		connDefault = dsDefault.GetReadWriteConnection()
		cmOrdersSelect6 = connDefault.GetCommand( _
			"SELECT T1.[OrderID], T1.[OrderDiscount], T1.[OrderNote], T1.[OrderDelivery], " & _
			"T1.[OrderExported], T1.[OrderReady], T1.[OrderPrinted], T1.[OrderSlip], T1.[OrderLocked], " & _
			"T1.[OrderHalfPackaged], T1.[OrderPackaged], T1.[OrderPickup], " & _
			"T2.[CompanyName], " & _
			"T5.[FreightCompanyDescription], " & _
			"T3.[OrdersLocationDescription], " & _
			"T4.[CreditReasonDescription], T1.[CreditInvoiceNum], T1.[CreditNote], " & _
			"T1.[OrderNo], T1.[OrderedDate], " & _
			"T1.[OrderInstructions], T1.[OrderCartonCount], T1.[OrderHookCount], " & _
			"T1.[OrderCheckoutDate], T1.[OrderAccountID], T1.[OrderInactive], " & _
			"T1.[OrderLockDateTime], T1.[EmployeeID], T1.[SalesRepID] AS SalesRepID, T1.[CompanyID], " & _
			"T1.[OrdersLocationID], T1.[CreditReasonID], T1.[FreightCompanyID] " & _
			"FROM (((([Orders] T1 LEFT JOIN [Company] T2 ON T2.[CompanyID] = T1.[CompanyID]) " & _
			"LEFT JOIN [OrdersLocation] T3 ON T3.[OrdersLocationID] = T1.[OrdersLocationID]) " & _
			"LEFT JOIN [CreditReason] T4 ON T4.[CreditReasonID] = T1.[CreditReasonID]) " & _
			"LEFT JOIN [FreightCompany] T5 ON T5.[FreightCompanyID] = T1.[FreightCompanyID]) " & _
			"WHERE T1.[CompanyID] = @CompanyID " & _
			"ORDER BY T1.[OrderID] " _
			, False)
		
		If cmOrdersSelect6.IDbCommand.Parameters.Count = 0 Then
			cmOrdersSelect6.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@CompanyID", SqlDbType.Int))
		End If
		cmOrdersSelect6.SetParameter(0, companyID)
		OrdersSelect6 = cmOrdersSelect6.ExecuteReader(CommandBehavior.CloseConnection)
		Return OrdersSelect6
	End Function
	
	'select by
	Public Function OpenByEmployeeID(ByVal employeeID As Int32) As IDataReader
		init_reader()
		connDefault = dsDefault.GetReadWriteConnection()
		cmOrdersSelect6 = connDefault.GetCommand( _
			"SELECT T1.[OrderID], T1.[OrderDiscount], T1.[OrderNote], T1.[OrderDelivery], " & _
			"T1.[OrderExported], T1.[OrderReady], T1.[OrderPrinted], T1.[OrderSlip], T1.[OrderLocked], " & _
			"T1.[OrderHalfPackaged], T1.[OrderPackaged], T1.[OrderPickup], " & _
			"T2.[CompanyName], " & _
			"T5.[FreightCompanyDescription], " & _
			"T3.[OrdersLocationDescription], " & _
			"T4.[CreditReasonDescription], T1.[CreditInvoiceNum], T1.[CreditNote], " & _
			"T1.[OrderNo], T1.[OrderedDate], " & _
			"T1.[OrderInstructions], T1.[OrderCartonCount], T1.[OrderHookCount], " & _
			"T1.[OrderCheckoutDate], T1.[OrderAccountID], T1.[OrderInactive], " & _
			"T1.[OrderLockDateTime], T1.[EmployeeID], T1.[SalesRepID] AS SalesRepID, T1.[CompanyID], " & _
			"T1.[OrdersLocationID], T1.[CreditReasonID], T1.[FreightCompanyID] " & _
			"FROM (((([Orders] T1 LEFT JOIN [Company] T2 ON T2.[CompanyID] = T1.[CompanyID]) " & _
			"LEFT JOIN [OrdersLocation] T3 ON T3.[OrdersLocationID] = T1.[OrdersLocationID]) " & _
			"LEFT JOIN [CreditReason] T4 ON T4.[CreditReasonID] = T1.[CreditReasonID]) " & _
			"LEFT JOIN [FreightCompany] T5 ON T5.[FreightCompanyID] = T1.[FreightCompanyID]) " & _
			"WHERE T1.[EmployeeID] = @EmployeeID " & _
			"ORDER BY T1.[OrderID] " _
			, False)
		
		If cmOrdersSelect6.IDbCommand.Parameters.Count = 0 Then
			cmOrdersSelect6.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@EmployeeID", SqlDbType.Int))
		End If
		cmOrdersSelect6.SetParameter(0, employeeID)
		OrdersSelect6 = cmOrdersSelect6.ExecuteReader(CommandBehavior.CloseConnection)
		Return OrdersSelect6
	End Function
	
	''' <summary>
	''' The nested Try/Finally blocks make the steps run in order: reader close, then connection
	''' close, then Cleanup. A failure in one step still runs the later ones, and the exception then
	''' reaches the caller. The flag is set before any step, so a second call, even after a throw,
	''' does nothing.
	''' </summary>
	Public Sub Dispose() Implements IDisposable.Dispose
		If Not m_Disposed Then
			m_Disposed = True
			Try
				' The reader is closed before its connection, because closing the connection first
				' would cut off a reader that is still open.
				If OrdersSelect6 IsNot Nothing Then OrdersSelect6.Close()
			Finally
				Try
					If connDefault IsNot Nothing Then connDefault.Close()
				Finally
					Cleanup()
				End Try
			End Try
		End If
	End Sub
	
	''' <summary>
	''' Same effect as Dispose, for callers that end a read with Close. After it returns, a new Open
	''' on this instance starts clean.
	''' </summary>
	Public Sub Close() 
		Dispose()
	End Sub
	
	''' <summary>
	''' Disposes the store but leaves dsDefault set. init_reader depends on that reference to detect
	''' an earlier Open, and m_Disposed makes the repeated Dispose it triggers a no-op.
	''' </summary>
	Protected Sub Cleanup()
		If dsDefault IsNot Nothing Then dsDefault.Dispose()
	End Sub


	
	''' <summary>
	''' Only clears the disposed flag. init_reader calls it after any earlier resources have been
	''' released and before the new store is created.
	''' </summary>
	Private Sub Initialize()
		m_Disposed = False
	End Sub
	
End Class
