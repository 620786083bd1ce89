' Runs one SQL query over products, joined to their type and packaging (rows without these are
' dropped) and to company type, location, area, specie and group (these may be missing), and
' returns a live IDataReader. Callers may set Filter and Order first; Open then resets the object,
' rebuilds the ORDER BY text from Order, opens a new store connection and appends the filter and
' order text to the fixed query. The Attribute enum indexes attributeNames, which maps each
' sortable column to its aliased SQL name. Dispose closes the reader, then the connection, then
' the store.
Option Strict Off
Option Explicit On

Imports System.Data
Imports Deklarit.Data

Public Class ProductDataDataReader
	Implements IDisposable

	''' <summary>
	''' Values are positions in attributeNames, so both must stay in the same order; for example,
	''' ProductType = 5 picks "T2.[ProductType]".
	''' </summary>
	Public Enum Attribute
		ProductPLUCode = 0
		ProductEANBarcode
		ProductAccountingCode
		ProductDescription
		CompanyTypeDesc
		ProductType
		ProductTypeOrder
		ProductPackaging
		ProductLocationDescription
		ProductAreaDescription
		ProductGroupDescription
		SpecieDescription
		ProductCustomText1
		ProductCustomText2
		ProductCustomText3
		ProductCustomText4
		ProductCustomText5
		ProductPrice
		ProductTax
		ProductWeightBased
		ProductWeight
		ProductInactive
	End Enum

	''' <summary>
	''' One sort key. The SQL column text is looked up once, when the key is constructed.
	''' </summary>
	Public Class OrderAttribute
		Public OrderAttributeName As Attribute
		Public OrderAttributeAscending As Boolean
		Public OrderAttributeString As String

		Sub New(ByVal attributeName As Attribute, ascending As Boolean)
			MyBase.New
			Me.OrderAttributeName = attributeName
			Me.OrderAttributeAscending = ascending
			Me.OrderAttributeString = attributeNames(Me.OrderAttributeName)
		End Sub
		
		''' <summary>
		''' With no direction given, the key sorts ascending.
		''' </summary>
		Sub New(ByVal attributeName As Attribute)
			MyBase.New
			Me.OrderAttributeName = attributeName
			Me.OrderAttributeAscending = true
			Me.OrderAttributeString = attributeNames(Me.OrderAttributeName)
		End Sub
		
	End Class
	
	''' <summary>
	''' Order starts empty, so GetOrderString returns "" and the query has no ORDER BY.
	''' </summary>
	Public Sub New
		MyBase.New
		Init_order_Product ()
		orderString = GetOrderString (Order)
	End Sub

	''' <summary>
	''' Dispose first releases the reader, connection and store from any earlier Open. The order
	''' text is rebuilt so that changes to Order made after construction take effect.
	''' </summary>
	Private Sub init_reader()
		Dispose()
		initialize()
		Me.orderString = GetOrderString (Order)
		Me.dsDefault = New Deklarit.Data.DataStore(New Deklarit.Data.SqlServerHandler(), Configuration.ConnectionString)
		Me.m_Disposed = false
	End Sub
	
	Public Function [Open](  ) As IDataReader
		init_reader 
		Me.connDefault = Me.dsDefault.GetReadWriteConnection()
		' The filter and order text are appended to the SQL as they are, after the last join.
		Me.cmProductSelect3 = Me.connDefault.GetCommand( "SELECT T1.[ProductID], T1.[ProductPLUCode], T1.[ProductEANBarcode], T1.[ProductAccountingCode], T1.[ProductDescription], T4.[CompanyTypeDesc], T2.[ProductType], T1.[ProductTypeOrder], T3.[ProductPackaging], T5.[ProductLocationDescription], T6.[ProductAreaDescription], T8.[ProductGroupDescription], T7.[SpecieDescription], T1.[ProductCustomText1], T1.[ProductCustomText2], T1.[ProductCustomText3], T1.[ProductCustomText4], T1.[ProductCustomText5], T1.[ProductPrice], T1.[ProductTax], T1.[ProductWeightBased], T1.[ProductWeight], T1.[ProductInactive], T1.[ProductTypeID], T1.[ProductPackagingID], T1.[CompanyTypeID], T1.[ProductLocationID], T1.[ProductAreaID], T1.[SpecieCode], T1.[ProductGroupID] FROM ((((((([Product] T1 INNER JOIN [ProductType] T2 ON T2.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [ProductPackaging] T3 ON T3.[ProductPackagingID] = T1.[ProductPackagingID]) LEFT JOIN [CompanyType] T4 ON T4.[CompanyTypeID] = T1.[CompanyTypeID]) LEFT JOIN [ProductLocation] T5 ON T5.[ProductLocationID] = T1.[ProductLocationID]) LEFT JOIN [ProductArea] T6 ON T6.[ProductAreaID] = T1.[ProductAreaID]) LEFT JOIN [Specie] T7 ON T7.[SpecieCode] = T1.[SpecieCode]) LEFT JOIN [ProductGroup] T8 ON T8.[ProductGroupID] = T1.[ProductGroupID])" + filterString + "  " + orderString + "  " , false )
		Me.cmProductSelect3.ErrorMask = ErrorMask.Read
		' CloseConnection makes closing the returned reader also close its connection.
		Me.ProductSelect3 = Me.cmProductSelect3.ExecuteReader(CommandBehavior.CloseConnection)
		Return ProductSelect3
	End Function
	
	Public Sub Dispose() Implements IDisposable.Dispose
		' The flag makes repeated Dispose or Close calls do nothing until init_reader clears it
		' again.
		If Not Me.m_Disposed Then
			Me.m_Disposed = true
			' The nested Finally blocks still close the connection and dispose the store if
			' closing the reader throws.
			Try
				If Me.ProductSelect3 IsNot Nothing Then Me.ProductSelect3.Close()
			Finally
				Try
					If Me.connDefault IsNot Nothing Then Me.connDefault.Close
				Finally
					cleanup
				End Try
			End Try
		End If
	End Sub

	Public Sub Close()
		Dispose()
	End Sub
	
	Private dsDefault As Deklarit.Data.DataStore
	Private connDefault As Deklarit.Data.ReadWriteConnection
	Private cmProductSelect3 As Deklarit.Data.ReadWriteCommand
	Private ProductSelect3 As IDataReader
	
	Private filterCondition as String
	
	Private filterString as String
	Private filterStringCond as String
	
	Private orderString as String
	
	Private orderArray As ArrayList
	
	Public Property Order As ArrayList
		Get
			Return orderArray
		End Get
		Set (ByVal newOrder As ArrayList)
			orderArray = newOrder
		End Set
	End Property
	
	''' <summary>
	''' Entries must be OrderAttribute objects. For example, ProductDescription ascending then
	''' ProductPrice descending gives " ORDER BY  T1.[ProductDescription],  T1.[ProductPrice] DESC".
	''' An empty list gives "".
	''' </summary>
	Public Shared Function GetOrderString (ByVal ListOrder As ArrayList) As String
		
		Dim result As String = ""
		Dim separator As String = ""
		Dim oa As OrderAttribute
		If ListOrder.Count > 0 Then
			separator = " ORDER BY "
		End If
		
		For Each oa In ListOrder
			If oa.OrderAttributeAscending Then
				result = result + separator + " " + oa.OrderAttributeString
			Else
				result = result + separator + " " + oa.OrderAttributeString + " DESC"
			End If
			separator = ", "
		Next
		
		Return result
		
	End Function
	
	Public Property Filter As String
		Get
			Return filterCondition
		End Get
		Set (value As String)
			filterCondition = value
			' Both filter forms are computed when the filter is set, but Open uses only
			' filterString.
			filterString = Deklarit.Data.QueryHelper.GetFilterString(filterCondition)
			filterStringCond = Deklarit.Data.QueryHelper.AddFilterString(filterCondition)
		End Set
	End Property
	
	Private Sub Init_order_Product ()
		Order = New ArrayList
	End Sub
	
	''' <summary>
	''' There are 22 entries, one per Attribute member, each using the table alias from the query in
	''' Open.
	''' </summary>
	Private Shared attributeNames As String() = New String(){
		"T1.[ProductPLUCode]",
		"T1.[ProductEANBarcode]",
		"T1.[ProductAccountingCode]",
		"T1.[ProductDescription]",
		"T4.[CompanyTypeDesc]",
		"T2.[ProductType]",
		"T1.[ProductTypeOrder]",
		"T3.[ProductPackaging]",
		"T5.[ProductLocationDescription]",
		"T6.[ProductAreaDescription]",
		"T8.[ProductGroupDescription]",
		"T7.[SpecieDescription]",
		"T1.[ProductCustomText1]",
		"T1.[ProductCustomText2]",
		"T1.[ProductCustomText3]",
		"T1.[ProductCustomText4]",
		"T1.[ProductCustomText5]",
		"T1.[ProductPrice]",
		"T1.[ProductTax]",
		"T1.[ProductWeightBased]",
		"T1.[ProductWeight]",
		"T1.[ProductInactive]"
	}
	
	Public Shared Function GetAttributeName(attributeValue As Attribute) As String
		Return attributeNames(attributeValue)
	End Function
	
	''' <summary>
	''' Runs last in Dispose, after the reader and connection are closed.
	''' </summary>
	Protected Sub Cleanup()
		If Me.dsDefault IsNot Nothing Then Me.dsDefault.Dispose()
	End Sub
	
	Private Sub Initialize()
		Me.m_Disposed = false
	End Sub
	
	Private m_Disposed As Boolean

End Class
