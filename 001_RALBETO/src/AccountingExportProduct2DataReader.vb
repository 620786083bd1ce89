Imports Deklarit.Data

''' <summary>
''' Builds and runs one SQL query over order lines joined to their product, species, order and
''' company, and hands back the open data reader; the sort order is built from Order and an optional
''' filter from Filter.
''' </summary>
Public Class AccountingExportProduct2DataReader

Inherits Object
Implements IDisposable

' FIELDS
Public Enum Attribute As Integer
  ''' <summary>
  ''' Each member's value is its index into attributeNames, so OrderID (0) maps to T1.[OrderID] and
  ''' ProductWeightBased (13) to T2.[ProductWeightBased].
  ''' </summary>
  OrderID = 0
  OrderAccountID = 1
  OrderNo = 2
  OrderedDate = 3
  OrderCheckoutDate = 4
  CompanyName = 5
  CompanyTruckRunNo = 6
  SpecieDescription = 7
  ProductPLUCode = 8
  ProductDescription = 9
  ItemUnitPrice = 10
  OrderItemWeight = 11
  OrderItemQuantity = 12
  ProductWeightBased = 13
End Enum

''' <summary>
''' Holds the table-alias-qualified column text that goes into the ORDER BY clause, indexed by
''' Attribute.
''' </summary>
Private Shared attributeNames() As String

Shared Sub New()
  ' ReDim with upper bound 13 gives 14 slots, 0 to 13, one for each Attribute member.
  ReDim attributeNames(13)

  attributeNames(0) = "T1.[OrderID]"
  attributeNames(1) = "T4.[OrderAccountID]"
  attributeNames(2) = "T4.[OrderNo]"
  attributeNames(3) = "T4.[OrderedDate]"
  attributeNames(4) = "T4.[OrderCheckoutDate]"
  attributeNames(5) = "T5.[CompanyName]"
  attributeNames(6) = "T5.[CompanyTruckRunNo]"
  attributeNames(7) = "T3.[SpecieDescription]"
  attributeNames(8) = "T2.[ProductPLUCode]"
  attributeNames(9) = "T2.[ProductDescription]"
  attributeNames(10) = "T1.[ItemUnitPrice]"
  attributeNames(11) = "T1.[OrderItemWeight]"
  attributeNames(12) = "T1.[OrderItemQuantity]"
  attributeNames(13) = "T2.[ProductWeightBased]"

End Sub

''' <summary>
''' filterCondition keeps the text given to Filter, and filterString keeps what
''' QueryHelper.AddFilterString returned for it; Open uses only filterString.
''' </summary>
Private filterCondition As String
Private filterString As String
Private filterStringCond As String
Private orderString As String
Private orderArray As System.Collections.ArrayList


' CONSTRUCTOR
Public Sub New()
  ' Order must hold a list before GetOrderString runs, because that method reads ListOrder.Count.
  Init_order_Ordersdetails()
  orderString = GetOrderString(Me.Order)
End Sub

''' <summary>
''' Joins the list into an ORDER BY clause, or returns an empty string for an empty list; for
''' example, OrderNo ascending then ItemUnitPrice descending gives " ORDER BY  T4.[OrderNo],
''' T1.[ItemUnitPrice] DESC".
''' </summary>
Shared Function GetOrderString(ByVal ListOrder As System.Collections.ArrayList) As String
  Dim strAux As String = ""
  Dim strDelim As String = ""
  If ListOrder.Count > 0 Then strDelim = " ORDER BY "
  Dim orderItem As OrderAttribute

  For Each orderItem In ListOrder
    If orderItem.OrderAttributeAscending Then
      strAux = strAux & strDelim & " " & orderItem.OrderAttributeString
    Else
      strAux = strAux & strDelim & " " & orderItem.OrderAttributeString & " DESC"
    End If
    strDelim = ", "
  Next
  Return strAux
End Function


' METHODS
Private Sub init_reader()
  ' Releases any reader, connection and store left over from an earlier Open before new ones are
  ' created.
  If dsDefault IsNot Nothing Then Dispose()
  Initialize()
  ' The order text is rebuilt here, so changes to Order made after construction take effect on the
  ' next Open.
  orderString = GetOrderString(Me.Order)
  dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
  m_Disposed = False
End Sub


''' <summary>
''' Both dates are inclusive bounds on T4.[OrderCheckoutDate]; the caller owns the returned reader
''' and should close it or call Close or Dispose.
''' </summary>
Public Function Open(ByVal dteStartCheckoutDate As Date, ByVal dteEndCheckoutDate As Date) As System.Data.IDataReader
init_reader()
connDefault = dsDefault.GetReadWriteConnection()

 ' The filter text goes right after WHERE, and the date and CompanyCustomText5 conditions always
 ' follow it; rows with no company survive the LEFT JOIN because a null CompanyCustomText5 passes.
 cmOrdersDetailsSelect3 = _
  connDefault.GetCommand( _
     "SELECT " & _
     "T1.[OrderID], " & _
     "T4.[OrderAccountID], " & _
     "T4.[OrderNo], " & _
     "T4.[OrderedDate], " & _
     "T4.[OrderCheckoutDate], " & _
     "T5.[CompanyName], " & _
     "T5.[CompanyTruckRunNo], " & _
     "T3.[SpecieDescription], " & _
     "T2.[ProductPLUCode], " & _
     "T2.[ProductDescription], " & _
     "T1.[ItemUnitPrice], " & _
     "T1.[OrderItemWeight], " & _
     "T1.[OrderItemQuantity], " & _
     "T2.[ProductWeightBased], " & _
     "T4.[CompanyID], " & _
     "T1.[ProductID], " & _
     "T2.[SpecieCode], " & _
     "T5.[CompanyCustomText5], " & _
     "T1.[OrderItemWeightBased] " & _
   "FROM (((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) LEFT JOIN [Specie] T3 ON T3.[SpecieCode] = T2.[SpecieCode]) INNER JOIN [Orders] T4 ON T4.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T5 ON T5.[CompanyID] = T4.[CompanyID]) " & _
   "WHERE " & Me.filterString & " " & _
     " (T4.[OrderCheckoutDate] >= @dteStartCheckoutDate and T4.[OrderCheckoutDate] <= @dteEndCheckoutDate)" & _
     " AND" & _
     " (T5.[CompanyCustomText5] IS NULL OR T5.[CompanyCustomText5] <> 'Y')" & Me.orderString & "  ", _
   False _
  )


' The two parameters are added only when the command has none, so a command that already carries
' them does not get duplicates.
If cmOrdersDetailsSelect3.IDbCommand.Parameters.Count = 0 Then
  cmOrdersDetailsSelect3.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@dteStartCheckoutDate", System.Data.SqlDbType.DateTime ))
  cmOrdersDetailsSelect3.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@dteEndCheckoutDate", System.Data.SqlDbType.DateTime ))
End If

' Values are set by position, so index 0 is the start date and index 1 the end date, matching the
' order in which they were added.
cmOrdersDetailsSelect3.SetParameterDateTimeObject(0, dteStartCheckoutDate)
cmOrdersDetailsSelect3.SetParameterDateTimeObject(1, dteEndCheckoutDate)

cmOrdersDetailsSelect3.ErrorMask = CType(1, ErrorMask)

' CloseConnection makes closing the reader also close connDefault.
OrdersDetailsSelect3 = cmOrdersDetailsSelect3.ExecuteReader(System.Data.CommandBehavior.CloseConnection)

Return OrdersDetailsSelect3

End Function


''' <summary>
''' The nested Try/Finally blocks make the connection close and the store cleanup run even when an
''' earlier step throws, and m_Disposed makes repeat calls do nothing.
''' </summary>
Public Sub Dispose() Implements IDisposable.Dispose
  If Not m_Disposed Then
    m_Disposed = True

    Try
      If OrdersDetailsSelect3 IsNot Nothing Then OrdersDetailsSelect3.Close()
    Finally
      Try
        If connDefault IsNot Nothing Then connDefault.Close()
      Finally
        If dsDefault IsNot Nothing Then Cleanup()
      End Try
    End Try
  End If
End Sub


Public Sub Close()
  Dispose()
End Sub

''' <summary>
''' Holds OrderAttribute items, read as the sort keys in list order.
''' </summary>
Public Property Order() As System.Collections.ArrayList

  Get
    Return orderArray
  End Get

  Set(ByVal Value As System.Collections.ArrayList)
    orderArray = Value
  End Set

End Property


Public Property Filter() As String
  Get
    Return filterCondition
  End Get

  Set(ByVal Value As String)
    filterCondition = Value
    filterString = QueryHelper.AddFilterString(filterCondition)
  End Set
End Property

''' <summary>
''' Resolves the column text once, at construction, from the attribute given; the one-argument form
''' sorts ascending.
''' </summary>
Public Class OrderAttribute
  Public OrderAttributeName As AccountingExportProduct2DataReader.Attribute
  Public OrderAttributeAscending As Boolean
  Public OrderAttributeString As String

  Public Sub New(ByVal attributeName As Attribute, ByVal ascending As Boolean)
    Me.OrderAttributeName = attributeName
    Me.OrderAttributeAscending = ascending
    Me.OrderAttributeString = AccountingExportProduct2DataReader.attributeNames(Me.OrderAttributeName)
  End Sub

  Public Sub New(ByVal attributeName As Attribute)
    Me.OrderAttributeName = attributeName
    Me.OrderAttributeAscending = True
    Me.OrderAttributeString = AccountingExportProduct2DataReader.attributeNames(Me.OrderAttributeName)
  End Sub
End Class

Private Sub Init_order_Ordersdetails()
  Me.Order = New System.Collections.ArrayList()
End Sub

Public Shared Function GetAttributeName(ByVal attributeValue As Attribute) As String
  Return attributeNames(attributeValue)
End Function


Protected Sub Cleanup()
  dsDefault.Dispose()
End Sub

Private Sub Initialize()
  m_Disposed = False
End Sub

''' <summary>
''' These are set by init_reader and Open, and are released by Dispose.
''' </summary>
Dim dsDefault As DataStore
Dim connDefault As ReadWriteConnection
Dim cmOrdersDetailsSelect3 As ReadWriteCommand
Dim OrdersDetailsSelect3 As System.Data.IDataReader

Private m_Disposed As Boolean

End Class
