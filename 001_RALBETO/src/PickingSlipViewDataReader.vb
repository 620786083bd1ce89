''' <summary>
''' Builds and runs a SQL Server query that returns order-detail rows joined with their order,
''' company, product, product type and packaging, filtered by one company, ordered date and order
''' id, and hands the open reader to the caller. Open starts with init_reader, which disposes any
''' earlier store and then creates a new one. It then opens a connection, assembles the SELECT text
''' and executes it. Dispose closes the reader, then the connection, and then disposes the data
''' store. Nested Finally blocks let each later step run even if an earlier one throws, and
''' m_Disposed makes repeat calls do nothing. Close simply calls Dispose.
''' </summary>
Public Class PickingSlipViewDataReader : Implements IDisposable
	Dim scmdbuf As String
	Dim GXt_char2 As String
	Dim sWhereString As String
	Dim m_Disposed As Boolean
	Dim dsDefault As Deklarit.Data.DataStore
	Dim connDefault As Deklarit.Data.ReadWriteConnection
	Dim cmOrdersDetailsSelect3 As Deklarit.Data.ReadWriteCommand
	Dim OrdersDetailsSelect3 As System.Data.IDataReader
	Sub New()
	End Sub
	Private Sub init_reader()
		' Calling Open again on the same instance first closes the earlier reader and connection
		' through Dispose, so a reader returned earlier stops working.
		If dsDefault IsNot Nothing Then Dispose()
		Initialize()
		dsDefault = New Deklarit.Data.DataStore(New Deklarit.Data.SqlServerHandler, Configuration.ConnectionString)
		' Dispose left the flag True, so it is reset here to let the next Dispose run again.
		m_Disposed = False
	End Sub
	Public Function Open(ByVal intCompanyID As Integer, ByVal dtOrderedDate As Date, ByVal blnUpdateState As Boolean, ByVal intOrderID As Integer) _
	As System.Data.IDataReader

		init_reader()

		connDefault = dsDefault.GetReadWriteConnection()

		scmdbuf = "SELECT T1.[OrderID], T2.[EmployeeID], T2.[CompanyID], T3.[CompanyName], " &
				  "T2.[OrderNo], T2.[OrderedDate], T2.[OrderInstructions], T2.[OrderNote], " &
				  "T2.[OrderHalfPackaged], T2.[OrderPackaged], T2.[OrderPickup], " &
				  "T2.[OrderCheckoutDate], T2.[OrderInactive], T1.[ProductID], T4.[ProductPLUCode], " &
				  "T4.[ProductEANBarcode], T4.[ProductDescription], T4.[CyhperType], " &
				  "T5.[ProductType], T6.[ProductPackaging], T1.[ProductPick], T1.[OrderItemType], " &
				  "T1.[ItemUnitPrice], T1.[ItemQuantity], T1.[OrderItemWeight], " &
				  "T1.[OrderItemWeightBased], T1.[OrderItemNote], T1.[InPickingList], " &
				  "T4.[ProductTypeID], T4.[ProductPackagingID], T1.[OrderItemQuantity] " &
				  "FROM ((((([OrdersDetails] T1 " &
				  "INNER JOIN [Orders] T2 ON T2.[OrderID] = T1.[OrderID]) " &
				  "LEFT JOIN [Company] T3 ON T3.[CompanyID] = T2.[CompanyID]) " &
				  "INNER JOIN [Product] T4 ON T4.[ProductID] = T1.[ProductID]) " &
				  "INNER JOIN [ProductType] T5 ON T5.[ProductTypeID] = T4.[ProductTypeID]) " &
				  "INNER JOIN [ProductPackaging] T6 ON T6.[ProductPackagingID] = T4.[ProductPackagingID])"

		scmdbuf = scmdbuf & " WHERE (T2.[CompanyID] = " &
				  intCompanyID.ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"

		' Dates after 1 January 1753, the lower bound of SQL Server DATETIME, are formatted by
		' TToC and parsed with style 120. Any earlier or equal date becomes the fixed 1753-01-01
		' literal parsed with style 112.
		scmdbuf = scmdbuf & " and (T2.[OrderedDate] = " &
				  CStr(IIf(dtOrderedDate > Deklarit.Utils.DateTimeUtil.YMDToD(1753, 1, 1),
						   "convert( DATETIME,'" & Deklarit.Utils.DateTimeUtil.TToC(dtOrderedDate, 10, 8, 0, 0) &
									"',120)",
						   "convert( DATETIME, '17530101', 112 )")) & ")"

		scmdbuf = scmdbuf & " and (T1.[OrderID] = " &
				  intOrderID.ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"

		sWhereString = ""

		' When blnUpdateState is True, only rows not yet placed in a picking list are returned.
		If blnUpdateState Then
			sWhereString = sWhereString & " and (T1.[InPickingList] = 0)"
		End If

		scmdbuf = scmdbuf + sWhereString

		scmdbuf = scmdbuf + ""


		cmOrdersDetailsSelect3 = connDefault.GetCommand(scmdbuf, False)

		cmOrdersDetailsSelect3.ErrorMask = Deklarit.Data.ErrorMask.FINDERR

		' CloseConnection ties the connection to the reader, so closing the returned reader also
		' closes the connection.
		OrdersDetailsSelect3 = cmOrdersDetailsSelect3.ExecuteReader(System.Data.CommandBehavior.CloseConnection)
		Return OrdersDetailsSelect3

	End Function
	Public Sub Dispose() Implements IDisposable.Dispose
		If Not m_Disposed Then
			m_Disposed = True
			Try
				If OrdersDetailsSelect3 IsNot Nothing Then OrdersDetailsSelect3.Close()
			Finally
				Try
					If connDefault IsNot Nothing Then connDefault.Close()
				Finally
					Cleanup()
				End Try
			End Try
		End If
	End Sub
	Public Sub Close()
		Dispose()
	End Sub
	Protected Sub Cleanup()
		If dsDefault IsNot Nothing Then dsDefault.Dispose()
	End Sub
	Private Sub Initialize()
		m_Disposed = False
		scmdbuf = ""
		GXt_char2 = ""
		sWhereString = ""
	End Sub
End Class
