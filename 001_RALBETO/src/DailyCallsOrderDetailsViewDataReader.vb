' Streams the same joined order-detail query as the data adapter, but hands the caller a live
' IDataReader instead of filling a dataset. Open resets state, creates a data store, builds the
' SELECT with an optional order filter and executes it on a read-write connection. Dispose or
' Close then releases the reader, the connection and the data store, in that order. Calling Open
' again first disposes the previous reader.
Option Strict Off
Option Explicit On

Imports Deklarit.Data
Imports Deklarit.Utils
Imports System.Globalization


Public Class DailyCallsOrderDetailsViewDataReader
	Implements IDisposable
		''' <summary>
		''' Guards Dispose so that repeated Close or Dispose calls do nothing; Open clears it again.
		''' </summary>
		Private m_Disposed As Boolean
		Private OrdersDetailsSelect3 As IDataReader
		Private cmOrdersDetailsSelect3 As ReadWriteCommand
		Private connDefault As ReadWriteConnection
		Private scmdbuf As String
		Private sWhereString As String
		Private dsDefault As DataStore 

        Public Sub New()
            'Empty constructor
        End Sub
        
		Private Sub init_reader
            ' The reader, connection and data store from a previous Open are released before new
            ' ones are made.
            If dsDefault IsNot Nothing Then Dispose()
            OrdersDetailsSelect3 = Nothing : connDefault = Nothing
            Initialize()
            dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
            m_Disposed = False
        End Sub

        ''' <summary>
        ''' DailyCallsOrderDetailsView - Fetch rows from the data store table.
        ''' </summary>
		Public Function Open(intOrderID As Integer) As IDataReader
			init_reader()
			
            connDefault = dsDefault.GetReadWriteConnection()
            ' Unlike the adapter, there is no TOP or paging. All matching rows are streamed, and
            ' an intOrderID of zero returns every order's details.
            scmdbuf = "SELECT T1.[OrderID], T1.[ProductID], T2.[ProductPLUCode], T2.[ProductEANBarcode], T2.[ProductDescription], T2.[CyhperType], T3.[ProductType], T4.[ProductPackaging], T1.[OrderItemType], T1.[ItemUnitPrice], T1.[ItemQuantity], T1.[OrderItemWeight], T2.[ProductTypeID], T2.[ProductPackagingID], T1.[OrderItemWeightBased], T1.[OrderItemQuantity] FROM ((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) INNER JOIN [ProductType] T3 ON T3.[ProductTypeID] = T2.[ProductTypeID]) INNER JOIN [ProductPackaging] T4 ON T4.[ProductPackagingID] = T2.[ProductPackagingID])"
            sWhereString = ""
            If intOrderID <> 0 Then
                If String.Compare("".TrimEnd(" "c), sWhereString.TrimEnd(" "c), False, CultureInfo.CurrentCulture) <> 0 Then
                    sWhereString &= " and (T1.[OrderID] = " & intOrderID.ToString(CultureInfo.InvariantCulture) & ")"
                Else
                    sWhereString &= "T1.[OrderID] = " & intOrderID.ToString(CultureInfo.InvariantCulture)
                End If
            End If

            If (String.Compare("".TrimEnd(" "c), sWhereString.TrimEnd(" "c), False, CultureInfo.CurrentCulture) <> 0) Then
                scmdbuf &= " WHERE " & sWhereString
            End If

            scmdbuf &= ""
            cmOrdersDetailsSelect3 = connDefault.GetCommand(scmdbuf, False) : cmOrdersDetailsSelect3.ErrorMask = ErrorMask._INLIST
            ' CloseConnection ties the connection's lifetime to the returned reader, so closing
            ' that reader also closes the connection.
            OrdersDetailsSelect3 = cmOrdersDetailsSelect3.ExecuteReader(CommandBehavior.CloseConnection)
            Open = OrdersDetailsSelect3

        End Function
        Public Sub Dispose() Implements IDisposable.Dispose
            If Not m_Disposed Then
                m_Disposed = True
                ' The nested Finally blocks make sure the connection close and the data store
                ' disposal still run if an earlier step throws.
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
            scmdbuf = "" ' Set to empty string
            sWhereString = "" ' Set to empty string
        End Sub
	End class
