' Opens a forward-only IDataReader over active products joined with their type, packaging and
' company type, keeping those whose company type description contains a search text, sorted by
' Order and narrowed by Filter. Open builds its query from filterString and orderString, so Filter
' and Order must be set before calling it. Each Open first disposes what the previous Open left
' open. The caller reads from the returned reader and then calls Dispose or Close, which close the
' reader and its connection and dispose the DataStore.
Option Strict On

Imports System
Imports System.Data

Imports Deklarit.Data
Imports Deklarit.Utils

Public Class ProductCompanyTypeViewDataReader
	Implements IDisposable

	' WHERE clause part of the Fill statement defined so far
	Private filterCondition As String
	' WHERE clause part of the Fill statement defined so far
	Private filterString As String
	' WHERE clause part of the Fill statement defined so far
	Private filterStringCond As String
	' ORDER clause part of the Fill statement defined so far
	Private orderString As String
	' ORDER clause part of the Fill statement defined so far
	Private orderArray As ArrayList

	''' <summary>
	''' Ensures Dispose releases the reader, connection and DataStore only once per Open;
	''' init_reader clears it again after each new setup.
	''' </summary>
	Private m_Disposed As Boolean
	' parameter variables
	Private lV8strComp As String
	' Default Datastore
	Dim dsDefault As DataStore
	' Default ReadWrite connection
	Private connDefault As ReadWriteConnection
	' Query commands for tables...
	Private cmProductSelect3 As ReadWriteCommand
	' Query data readers for tables...
	Private ProductSelect3 As System.Data.IDataReader
	Private Shared attributeNames As String() = {"T1.[ProductPLUCode]", "T1.[ProductEANBarcode]", "T1.[ProductDescription]", "T1.[CyhperType]", "T4.[CompanyTypeDesc]", "T2.[ProductType]", "T3.[ProductPackaging]", "T1.[ProductPrice]", "T1.[ProductWeightBased]", "T1.[ProductInactive]"}


#Region " Constructor "

	Public Sub New()

		MyBase.New()

		' Order
		Init_order_Product()
		orderString = GetOrderString(Order)

	End Sub

#End Region

	''' <summary>
	''' On the first Open nothing is open yet, and Dispose tolerates the Nothing fields. A new
	''' DataStore is created for each Open because Dispose has disposed the old one.
	''' </summary>
	Private Sub init_reader()
		' Release the reader, connection and DataStore of an earlier Open
		Dispose()
		ProductSelect3 = Nothing
		connDefault = Nothing
		Initialize()

		' Order
		orderString = GetOrderString(Order)

		' Initialize the datastore
		dsDefault = New DataStore(New Deklarit.Data.SqlServerHandler(), Configuration.ConnectionString)

		m_Disposed = False

	End Sub

	' Open overload for Foreign Keys & normal Attributes
	Public Function Open(ByVal strCompanyType As String) As System.Data.IDataReader

		' Initialize
		init_reader()
		' Open the default configured read/write connection
		connDefault = dsDefault.GetReadWriteConnection()

		' A single query without paging, with the same joins, conditions and sort suffix as the
		' adapter's full fill.
		cmProductSelect3 = connDefault.GetCommand("SELECT T1.[ProductID], T1.[ProductPLUCode], T1.[ProductEANBarcode], T1.[ProductDescription], T1.[CyhperType], T4.[CompanyTypeDesc], T2.[ProductType], T3.[ProductPackaging], T1.[ProductPrice], T1.[ProductWeightBased], T1.[ProductInactive], T1.[ProductTypeID], T1.[ProductPackagingID], T1.[CompanyTypeID] FROM ((([Product] T1 INNER JOIN [ProductType] T2 ON T2.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [ProductPackaging] T3 ON T3.[ProductPackagingID] = T1.[ProductPackagingID]) LEFT JOIN [CompanyType] T4 ON T4.[CompanyTypeID] = T1.[CompanyTypeID]) WHERE " + filterString + "  (T4.[CompanyTypeDesc] like '%' + @strCompanyType + '%') AND (T1.[ProductInactive] = 0)" + orderString + "  ", False)
		If cmProductSelect3.IDbCommand.Parameters.Count = 0 Then
			cmProductSelect3.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@strCompanyType", System.Data.SqlDbType.VarChar, 50))
		End If

		' Trailing spaces are trimmed and the text is padded with '%' to the 50-character
		' parameter size, so the LIKE matches descriptions that contain the text.
		lV8strComp = StringUtil.PadRight(StringUtil.RTrim(strCompanyType), 50, "%")
		cmProductSelect3.SetParameter(0, lV8strComp)
		cmProductSelect3.ErrorMask = ErrorMask.SearchMode

		' CommandBehavior.CloseConnection makes closing the returned reader also close its
		' connection, but the DataStore is disposed only by Dispose.
		ProductSelect3 = cmProductSelect3.ExecuteReader(CommandBehavior.CloseConnection)

		Return ProductSelect3

	End Function
	' Close the DataReader and its connection
	Public Sub Dispose() Implements IDisposable.Dispose

		' Nested Finally blocks make each release step run even if the step before it throws.
		If Not m_Disposed Then

			m_Disposed = True

			Try
				If ProductSelect3 IsNot Nothing Then ProductSelect3.Close()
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

	' order
	Public Property Order() As ArrayList
		Get

			Return orderArray

		End Get
		Set(ByVal Value As ArrayList)

			orderArray = Value

		End Set
	End Property

	''' <summary>
	''' Builds the ORDER BY suffix exactly as the adapter's GetOrderString does; an empty list gives
	''' an empty string.
	''' </summary>
	Public Shared Function GetOrderString(ByVal ListOrder As ArrayList) As String
		GetOrderString = ""

		Dim separator As String
		separator = ""
		If ListOrder.Count > 0 Then
			separator = " ORDER BY "
		End If
		Dim item As OrderAttribute
		For Each item In ListOrder
			If (item.OrderAttributeAscending) Then
				GetOrderString += separator + " " + item.OrderAttributeString
			Else
				GetOrderString += separator + " " + item.OrderAttributeString + " DESC"
			End If
			separator = ", "
		Next

		Return GetOrderString

	End Function

	' Filter
	Public Property Filter() As String

		Get
			Return filterCondition

		End Get

		Set(ByVal Value As String)

			filterCondition = Value
			' Open places filterString directly before its fixed WHERE conditions; a Filter set
			' after Open affects only the next Open.
			filterString = Deklarit.Data.QueryHelper.AddFilterString(filterCondition)

		End Set
	End Property

	'
	' Initialize collection of order object
	'
	Private Sub Init_order_Product()

		' Replaces any previous list with the single default key, ProductDescription ascending.
		Order = New ArrayList()
		Order.Add(New OrderAttribute(Attribute.ProductDescription, True))

	End Sub

	Public Shared Function GetAttributeName(ByVal attribute As ProductCompanyTypeViewDataReader.Attribute) As String
		Return ProductCompanyTypeViewDataReader.attributeNames(CInt(attribute))
	End Function

	' Perform housekeeping
	Protected Sub Cleanup()
		If dsDefault IsNot Nothing Then dsDefault.Dispose()
	End Sub

	Private Sub Initialize()

		m_Disposed = False

		' dim parameter variables
		lV8strComp = ""

	End Sub

	Public Enum Attribute
		ProductPLUCode
		ProductEANBarcode
		ProductDescription
		CyhperType
		CompanyTypeDesc
		ProductType
		ProductPackaging
		ProductPrice
		ProductWeightBased
		ProductInactive
	End Enum

	Public Class OrderAttribute
		Public OrderAttributeName As Attribute
		Public OrderAttributeAscending As Boolean
		Public OrderAttributeString As String

		Public Sub New(ByVal orderAttributeName As Attribute, ByVal orderAttributeAscending As Boolean)
			Me.OrderAttributeName = orderAttributeName
			Me.OrderAttributeAscending = orderAttributeAscending
			Me.OrderAttributeString = ProductCompanyTypeViewDataReader.attributeNames(CType(Me.OrderAttributeName, Int32))
		End Sub

		Public Sub New(ByVal orderAttributeName As Attribute)
			Me.OrderAttributeName = orderAttributeName
			Me.OrderAttributeAscending = True
			Me.OrderAttributeString = ProductCompanyTypeViewDataReader.attributeNames(CType(Me.OrderAttributeName, Int32))
		End Sub
	End Class

End Class
