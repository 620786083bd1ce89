Imports System.Data
Imports System.Data.SqlClient

Imports Deklarit.Data


''' <summary>
''' Forward-only reader over the Product table joined to its eight lookup tables. Each Open method
''' runs the same column list and join, ordered by ProductID, and differs only in its WHERE filter.
''' The instance keeps the reader it returned and releases it, its connection and its data store in
''' Dispose, so callers should close this object and not just the reader.
''' </summary>
Public Class ProductDataReader
	Implements System.IDisposable


#Region " Protected Data "

	''' <summary>
	''' Set True at the start of Dispose so later Dispose or Close calls return at once. Every Open
	''' clears it again through init_reader, so an instance closed and then reopened is released
	''' again by the next Dispose.
	''' </summary>
	Private m_Disposed As Boolean

#End Region

#Region " Constructors/Finalizers "

	''' <summary>
	''' Allocates nothing. The data store, connection, command and reader are created only when an
	''' Open method runs.
	''' </summary>
	Public Sub New()
    End Sub

    ''' <summary>
    ''' Runs at the start of every Open method. It builds a new DataStore from
    ''' Configuration.ConnectionString on each call and marks the instance as not disposed.
    ''' </summary>
    Private Sub init_reader()
        ' The store, connection and reader of an earlier Open are released before the fields are
        ' overwritten.
        Dispose()
        ' Initialize must come after the Dispose call, because Dispose leaves the flag True. On a
        ' fresh instance that Dispose finds all four resource fields still Nothing, so it only
        ' sets the flag, and this call clears it again before the new store is built.
        Initialize()

		' A new store is built on every Open, and the one from any earlier Open was disposed just
		' above, so this instance holds at most one live store. Configuration.ConnectionString is
		' read on each call, so a changed value takes effect from the next Open. No connection is
		' taken here; that happens when the Open method calls GetReadWriteConnection.
		dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
		' The flag is cleared again after the store exists, so from here on the instance counts as
		' open and a Dispose takes the full release path.
		m_Disposed = False
	End Sub

#End Region

#Region " Open Methods "

	''' <summary>
	''' Returns every product row, inactive ones included, because there is no WHERE clause. Rows
	''' are sorted by ProductID. The reader stays owned by this instance until Dispose or Close.
	''' </summary>
	Public Function Open() As IDataReader
        ' This must be the first step. It releases the previous reader, connection and store of
        ' this instance, and it creates the dsDefault that the next line uses. On a fresh instance
        ' dsDefault stays Nothing until this call runs. A reader that a caller got from an earlier
        ' Open on the same instance is closed here, so one instance serves only one open reader at
        ' a time.
        init_reader()
		' The connection is kept in a field because Dispose closes it after the reader.
		connDefault = dsDefault.GetReadWriteConnection()

		' The SQL is a fixed literal built fresh on each call. This method takes no argument, so
		' no caller value reaches the statement text.
		Dim expression As String

        ' The column list is identical in every Open method, so a caller can read by ordinal
        ' whatever filter was used. A change here must be made in all ten methods in the same
        ' order. There are 71 columns in all. ProductID is ordinal 0. PriceLvlN is ordinal N + 4,
        ' so PriceLvl1 is 5 and PriceLvl30 is 34. ProductPLUCode is 35 and UnitOfMeasureID, the
        ' last, is 70. The lookup columns are not in table-alias order: CompanyTypeDesc (T4) comes
        ' before ProductTypeOrder, and ProductGroupDescription (T8) comes before SpecieDescription
        ' (T7). Ordinal readers depend on that exact sequence. Every join is a LEFT JOIN, so a
        ' product whose key is NULL or has no matching lookup row is still returned, and that
        ' lookup's description column comes back as NULL. The eight opening brackets after FROM
        ' pair with the eight joins, so adding or removing a join means changing both.
        expression = " SELECT T1.[ProductID], " & _
                    "T1.[ProductTax], " & _
                    "T1.[ProductInactive], " & _
                    "T1.[ProductWeightBased], " & _
                    "T1.[ProductWeight], " & _
                    "T1.[PriceLvl1], " & _
                    "T1.[PriceLvl2], " & _
                    "T1.[PriceLvl3], " & _
                    "T1.[PriceLvl4], " & _
                    "T1.[PriceLvl5], " & _
                    "T1.[PriceLvl6], " & _
                    "T1.[PriceLvl7], " & _
                    "T1.[PriceLvl8], " & _
                    "T1.[PriceLvl9], " & _
                    "T1.[PriceLvl10], " & _
                    "T1.[PriceLvl11], " & _
                    "T1.[PriceLvl12], " & _
                    "T1.[PriceLvl13], " & _
                    "T1.[PriceLvl14], " & _
                    "T1.[PriceLvl15], " & _
                    "T1.[PriceLvl16], " & _
                    "T1.[PriceLvl17], " & _
                    "T1.[PriceLvl18], " & _
                    "T1.[PriceLvl19], " & _
                    "T1.[PriceLvl20], " & _
                    "T1.[PriceLvl21], " & _
                    "T1.[PriceLvl22], " & _
                    "T1.[PriceLvl23], " & _
                    "T1.[PriceLvl24], " & _
                    "T1.[PriceLvl25], " & _
                    "T1.[PriceLvl26], " & _
                    "T1.[PriceLvl27], " & _
                    "T1.[PriceLvl28], " & _
                    "T1.[PriceLvl29], " & _
                    "T1.[PriceLvl30], " & _
                    "T1.[ProductPLUCode], " & _
                    "T1.[ProductEANBarcode], " & _
                    "T1.[ProductAccountingCode], " & _
                    "T1.[ProductCustomerCode], " & _
                    "T1.[ProductDescription], " & _
                    "T1.[ProductBrandName], " & _
                    "T4.[CompanyTypeDesc], " & _
                    "T1.[ProductTypeOrder], " & _
                    "T2.[ProductType], " & _
                    "T3.[ProductPackaging], " & _
                    "T5.[ProductLocationDescription], " & _
                    "T6.[ProductAreaDescription], " & _
                    "T8.[ProductGroupDescription], " & _
                    "T7.[SpecieDescription], " & _
                    "T9.[UnitOfMeasureDescription], " & _
                    "T1.[ProductCost], " & _
                    "T1.[ProductPrice], " & _
                    "T1.[ProductOrderWarn], " & _
                    "T1.[ProductCustomText1], " & _
                    "T1.[ProductCustomText2], " & _
                    "T1.[ProductCustomText3], " & _
                    "T1.[ProductCustomText4], " & _
                    "T1.[ProductCustomText5], " & _
                    "T1.[ProductReplacementCode1], " & _
                    "T1.[ProductReplacementCode2], " & _
                    "T1.[ProductCurrentQTY], " & _
                    "T1.[ProductCurrentWeight], " & _
                    "T1.[ProductTypeID], " & _
                    "T1.[ProductPackagingID], " & _
                    "T1.[CompanyTypeID], " & _
                    "T1.[CyhperType], " & _
                    "T1.[ProductLocationID], " & _
                    "T1.[ProductAreaID], " & _
                    "T1.[SpecieCode], " & _
                    "T1.[ProductGroupID], " & _
                    "T1.[UnitOfMeasureID] " & _
                    "FROM (((((((([Product] T1 " & _
                    "LEFT JOIN [ProductType] T2 ON T2.[ProductTypeID] = T1.[ProductTypeID]) " & _
                    "LEFT JOIN [ProductPackaging] T3 ON T3.[ProductPackagingID] = T1.[ProductPackagingID]) " & _
                    "LEFT JOIN [CompanyType] T4 ON T4.[CompanyTypeID] = T1.[CompanyTypeID]) " & _
                    "LEFT JOIN [ProductLocation] T5 ON T5.[ProductLocationID] = T1.[ProductLocationID])  " & _
                    "LEFT JOIN [ProductArea] T6 ON T6.[ProductAreaID] = T1.[ProductAreaID]) " & _
                    "LEFT JOIN [Specie] T7 ON T7.[SpecieCode] = T1.[SpecieCode]) " & _
                    "LEFT JOIN [ProductGroup] T8 ON T8.[ProductGroupID] = T1.[ProductGroupID]) " & _
                    "LEFT JOIN [UnitOfMeasure] T9 ON T9.[UnitOfMeasureID] = T1.[UnitOfMeasureID]) " & _
                    "ORDER BY T1.[ProductID] "

		' The second argument is passed as False in every Open method.
		cmProductSelect6 = connDefault.GetCommand(expression, False)
        ' With CloseConnection, closing the returned reader also closes its connection. A caller
        ' that only closes the reader still leaves the data store for Dispose to release.
        ProductSelect6 = cmProductSelect6.ExecuteReader(CommandBehavior.CloseConnection)
		
        ' The caller gets the same reader object that this instance keeps in ProductSelect6. It is
        ' positioned before the first row, so Read must be called before any column is read. An
        ' empty Product table gives a reader whose first Read returns False, not an exception.
        Return ProductSelect6

	End Function

	''' <summary>
	''' Returns the products whose ProductID equals the argument, using the same columns and order
	''' as Open.
	''' </summary>
	Public Function OpenByProductID(ByVal productID As Integer) As IDataReader
        ' As in Open, this releases whatever the previous Open of this instance returned and
        ' builds a new data store. It must run before dsDefault is used on the next line.
        init_reader()
		' The connection comes from the store that init_reader just built. It is kept in a field
		' so Dispose can close this wrapper after the reader.
		connDefault = dsDefault.GetReadWriteConnection()

		' Only the WHERE line differs from Open. The select list and the joins must stay the same
		' as in the other ten Open methods so that ordinal readers keep working.
		Dim expression As String
        ' ProductID is ordinal 0, so every row this reader returns holds the argument there. If no
        ' product has that ProductID, the reader's first Read returns False.
        expression = " SELECT T1.[ProductID], " & _
                    "T1.[ProductTax], " & _
                    "T1.[ProductInactive], " & _
                    "T1.[ProductWeightBased], " & _
                    "T1.[ProductWeight], " & _
                    "T1.[PriceLvl1], " & _
                    "T1.[PriceLvl2], " & _
                    "T1.[PriceLvl3], " & _
                    "T1.[PriceLvl4], " & _
                    "T1.[PriceLvl5], " & _
                    "T1.[PriceLvl6], " & _
                    "T1.[PriceLvl7], " & _
                    "T1.[PriceLvl8], " & _
                    "T1.[PriceLvl9], " & _
                    "T1.[PriceLvl10], " & _
                    "T1.[PriceLvl11], " & _
                    "T1.[PriceLvl12], " & _
                    "T1.[PriceLvl13], " & _
                    "T1.[PriceLvl14], " & _
                    "T1.[PriceLvl15], " & _
                    "T1.[PriceLvl16], " & _
                    "T1.[PriceLvl17], " & _
                    "T1.[PriceLvl18], " & _
                    "T1.[PriceLvl19], " & _
                    "T1.[PriceLvl20], " & _
                    "T1.[PriceLvl21], " & _
                    "T1.[PriceLvl22], " & _
                    "T1.[PriceLvl23], " & _
                    "T1.[PriceLvl24], " & _
                    "T1.[PriceLvl25], " & _
                    "T1.[PriceLvl26], " & _
                    "T1.[PriceLvl27], " & _
                    "T1.[PriceLvl28], " & _
                    "T1.[PriceLvl29], " & _
                    "T1.[PriceLvl30], " & _
                    "T1.[ProductPLUCode], " & _
                    "T1.[ProductEANBarcode], " & _
                    "T1.[ProductAccountingCode], " & _
                    "T1.[ProductCustomerCode], " & _
                    "T1.[ProductDescription], " & _
                    "T1.[ProductBrandName], " & _
                    "T4.[CompanyTypeDesc], " & _
                    "T1.[ProductTypeOrder], " & _
                    "T2.[ProductType], " & _
                    "T3.[ProductPackaging], " & _
                    "T5.[ProductLocationDescription], " & _
                    "T6.[ProductAreaDescription], " & _
                    "T8.[ProductGroupDescription], " & _
                    "T7.[SpecieDescription], " & _
                    "T9.[UnitOfMeasureDescription], " & _
                    "T1.[ProductCost], " & _
                    "T1.[ProductPrice], " & _
                    "T1.[ProductOrderWarn], " & _
                    "T1.[ProductCustomText1], " & _
                    "T1.[ProductCustomText2], " & _
                    "T1.[ProductCustomText3], " & _
                    "T1.[ProductCustomText4], " & _
                    "T1.[ProductCustomText5], " & _
                    "T1.[ProductReplacementCode1], " & _
                    "T1.[ProductReplacementCode2], " & _
                    "T1.[ProductCurrentQTY], " & _
                    "T1.[ProductCurrentWeight], " & _
                    "T1.[ProductTypeID], " & _
                    "T1.[ProductPackagingID], " & _
                    "T1.[CompanyTypeID], " & _
                    "T1.[CyhperType], " & _
                    "T1.[ProductLocationID], " & _
                    "T1.[ProductAreaID], " & _
                    "T1.[SpecieCode], " & _
                    "T1.[ProductGroupID], " & _
                    "T1.[UnitOfMeasureID] " & _
                    "FROM (((((((([Product] T1 " & _
                    "LEFT JOIN [ProductType] T2 ON T2.[ProductTypeID] = T1.[ProductTypeID]) " & _
                    "LEFT JOIN [ProductPackaging] T3 ON T3.[ProductPackagingID] = T1.[ProductPackagingID]) " & _
                    "LEFT JOIN [CompanyType] T4 ON T4.[CompanyTypeID] = T1.[CompanyTypeID]) " & _
                    "LEFT JOIN [ProductLocation] T5 ON T5.[ProductLocationID] = T1.[ProductLocationID])  " & _
                    "LEFT JOIN [ProductArea] T6 ON T6.[ProductAreaID] = T1.[ProductAreaID]) " & _
                    "LEFT JOIN [Specie] T7 ON T7.[SpecieCode] = T1.[SpecieCode]) " & _
                    "LEFT JOIN [ProductGroup] T8 ON T8.[ProductGroupID] = T1.[ProductGroupID]) " & _
                    "LEFT JOIN [UnitOfMeasure] T9 ON T9.[UnitOfMeasureID] = T1.[UnitOfMeasureID]) " & _
                    "WHERE T1.[ProductID] = @ProductID " & _
                    "ORDER BY T1.[ProductID] "

		' The command is prepared with the same False second argument as the unfiltered Open. The
		' filter value is bound as a parameter further down and is not pasted into the SQL text,
		' so the argument cannot change the statement.
		cmProductSelect6 = connDefault.GetCommand(expression, False)

		' The parameter is added only when the command has none, so a command that already carries
		' it is not given a second copy. The same guard appears in every filtered Open method.
		If cmProductSelect6.IDbCommand.Parameters.Count = 0 Then
			' Declared as Int to match the Integer argument. The name given here, the @ProductID
			' in the WHERE clause and index 0 in SetParameter below must all refer to the same
			' single parameter.
			cmProductSelect6.IDbCommand.Parameters.Add(New SqlParameter("@ProductID", SqlDbType.Int))
		End If

		' The filter value is set by position, so the single parameter must stay at index 0. The
		' SQL name in the WHERE clause must match the SqlParameter name added above.
		cmProductSelect6.SetParameter(0, productID)
        ' With CloseConnection, the underlying connection closes when either the caller or Dispose
        ' closes this reader.
        ProductSelect6 = cmProductSelect6.ExecuteReader(CommandBehavior.CloseConnection)

        ' This instance keeps ownership of the reader. Closing the instance, and not just the
        ' reader, also disposes the data store that init_reader built.
        Return ProductSelect6

	End Function

	''' <summary>
	''' Returns the products whose UnitOfMeasureID equals the argument. Products with a NULL
	''' UnitOfMeasureID never match the equality test and are not returned.
	''' </summary>
	Public Function OpenByUnitOfMeasureID(ByVal unitOfMeasureID As Integer) As IDataReader
        ' This releases the reader, connection and store of any earlier Open on this instance
        ' before the unit-of-measure query is prepared, and it creates the store used next.
        init_reader()
		' This connection is tied to the store created a line earlier. Dispose closes it after the
		' reader and before the store.
		connDefault = dsDefault.GetReadWriteConnection()

		' The statement matches Open except for its WHERE line, which compares T1.UnitOfMeasureID
		' with the bound parameter.
		Dim expression As String
        ' UnitOfMeasureID is ordinal 70, and its description from T9 is ordinal 49. For example,
        ' with an argument of 3 every row has 3 at ordinal 70. If no UnitOfMeasure row has ID 3,
        ' those products are still returned because the join is a LEFT JOIN, and ordinal 49 is
        ' NULL.
        expression = " SELECT T1.[ProductID], " & _
                    "T1.[ProductTax], " & _
                    "T1.[ProductInactive], " & _
                    "T1.[ProductWeightBased], " & _
                    "T1.[ProductWeight], " & _
                    "T1.[PriceLvl1], " & _
                    "T1.[PriceLvl2], " & _
                    "T1.[PriceLvl3], " & _
                    "T1.[PriceLvl4], " & _
                    "T1.[PriceLvl5], " & _
                    "T1.[PriceLvl6], " & _
                    "T1.[PriceLvl7], " & _
                    "T1.[PriceLvl8], " & _
                    "T1.[PriceLvl9], " & _
                    "T1.[PriceLvl10], " & _
                    "T1.[PriceLvl11], " & _
                    "T1.[PriceLvl12], " & _
                    "T1.[PriceLvl13], " & _
                    "T1.[PriceLvl14], " & _
                    "T1.[PriceLvl15], " & _
                    "T1.[PriceLvl16], " & _
                    "T1.[PriceLvl17], " & _
                    "T1.[PriceLvl18], " & _
                    "T1.[PriceLvl19], " & _
                    "T1.[PriceLvl20], " & _
                    "T1.[PriceLvl21], " & _
                    "T1.[PriceLvl22], " & _
                    "T1.[PriceLvl23], " & _
                    "T1.[PriceLvl24], " & _
                    "T1.[PriceLvl25], " & _
                    "T1.[PriceLvl26], " & _
                    "T1.[PriceLvl27], " & _
                    "T1.[PriceLvl28], " & _
                    "T1.[PriceLvl29], " & _
                    "T1.[PriceLvl30], " & _
                    "T1.[ProductPLUCode], " & _
                    "T1.[ProductEANBarcode], " & _
                    "T1.[ProductAccountingCode], " & _
                    "T1.[ProductCustomerCode], " & _
                    "T1.[ProductDescription], " & _
                    "T1.[ProductBrandName], " & _
                    "T4.[CompanyTypeDesc], " & _
                    "T1.[ProductTypeOrder], " & _
                    "T2.[ProductType], " & _
                    "T3.[ProductPackaging], " & _
                    "T5.[ProductLocationDescription], " & _
                    "T6.[ProductAreaDescription], " & _
                    "T8.[ProductGroupDescription], " & _
                    "T7.[SpecieDescription], " & _
                    "T9.[UnitOfMeasureDescription], " & _
                    "T1.[ProductCost], " & _
                    "T1.[ProductPrice], " & _
                    "T1.[ProductOrderWarn], " & _
                    "T1.[ProductCustomText1], " & _
                    "T1.[ProductCustomText2], " & _
                    "T1.[ProductCustomText3], " & _
                    "T1.[ProductCustomText4], " & _
                    "T1.[ProductCustomText5], " & _
                    "T1.[ProductReplacementCode1], " & _
                    "T1.[ProductReplacementCode2], " & _
                    "T1.[ProductCurrentQTY], " & _
                    "T1.[ProductCurrentWeight], " & _
                    "T1.[ProductTypeID], " & _
                    "T1.[ProductPackagingID], " & _
                    "T1.[CompanyTypeID], " & _
                    "T1.[CyhperType], " & _
                    "T1.[ProductLocationID], " & _
                    "T1.[ProductAreaID], " & _
                    "T1.[SpecieCode], " & _
                    "T1.[ProductGroupID], " & _
                    "T1.[UnitOfMeasureID] " & _
                    "FROM (((((((([Product] T1 " & _
                    "LEFT JOIN [ProductType] T2 ON T2.[ProductTypeID] = T1.[ProductTypeID]) " & _
                    "LEFT JOIN [ProductPackaging] T3 ON T3.[ProductPackagingID] = T1.[ProductPackagingID]) " & _
                    "LEFT JOIN [CompanyType] T4 ON T4.[CompanyTypeID] = T1.[CompanyTypeID]) " & _
                    "LEFT JOIN [ProductLocation] T5 ON T5.[ProductLocationID] = T1.[ProductLocationID])  " & _
                    "LEFT JOIN [ProductArea] T6 ON T6.[ProductAreaID] = T1.[ProductAreaID]) " & _
                    "LEFT JOIN [Specie] T7 ON T7.[SpecieCode] = T1.[SpecieCode]) " & _
                    "LEFT JOIN [ProductGroup] T8 ON T8.[ProductGroupID] = T1.[ProductGroupID]) " & _
                    "LEFT JOIN [UnitOfMeasure] T9 ON T9.[UnitOfMeasureID] = T1.[UnitOfMeasureID]) " & _
                    "WHERE T1.[UnitOfMeasureID] = @UnitOfMeasureID " & _
                    "ORDER BY T1.[ProductID] "

        ' The command is built from this method's statement, so its text differs from the other
        ' Open methods only in the WHERE line.
        cmProductSelect6 = connDefault.GetCommand(expression, False)

		' The guard looks at the parameter collection of the underlying IDbCommand, the same
		' collection the next line adds to.
		If cmProductSelect6.IDbCommand.Parameters.Count = 0 Then
			' Int matches the Integer argument. The name must stay the same as @UnitOfMeasureID in
			' the WHERE clause.
			cmProductSelect6.IDbCommand.Parameters.Add(New SqlParameter("@UnitOfMeasureID", SqlDbType.Int))
		End If

		' The value is bound at position 0, the only parameter this command carries.
		cmProductSelect6.SetParameter(0, unitOfMeasureID)
        ' The query runs here. The connection taken above then belongs to the reader and closes
        ' with it.
        ProductSelect6 = cmProductSelect6.ExecuteReader(CommandBehavior.CloseConnection)

        ' The reader returned here is the one Dispose closes, so a caller should close this
        ' instance once the rows have been read.
        Return ProductSelect6

	End Function

	''' <summary>
	''' Returns the products whose ProductGroupID equals the argument. Rows with a NULL
	''' ProductGroupID never satisfy the equality and are left out.
	''' </summary>
	Public Function OpenByProductGroupID(ByVal productGroupID As Integer) As IDataReader
        ' This runs first for the same reasons as in the other Open methods: it releases the
        ' previous Open's resources and creates dsDefault.
        init_reader()
		' This takes a connection from the newly built store and keeps it in a field for Dispose.
		connDefault = dsDefault.GetReadWriteConnection()

		' The product-group filter is the only part of this statement that differs from Open.
		Dim expression As String
        ' ProductGroupID is ordinal 69, and the group description from T8 is ordinal 47. That
        ' description comes before SpecieDescription even though Specie has the lower alias T7. A
        ' product whose group ID has no ProductGroup row still matches the filter and returns NULL
        ' at ordinal 47.
        expression = " SELECT T1.[ProductID], " & _
                    "T1.[ProductTax], " & _
                    "T1.[ProductInactive], " & _
                    "T1.[ProductWeightBased], " & _
                    "T1.[ProductWeight], " & _
                    "T1.[PriceLvl1], " & _
                    "T1.[PriceLvl2], " & _
                    "T1.[PriceLvl3], " & _
                    "T1.[PriceLvl4], " & _
                    "T1.[PriceLvl5], " & _
                    "T1.[PriceLvl6], " & _
                    "T1.[PriceLvl7], " & _
                    "T1.[PriceLvl8], " & _
                    "T1.[PriceLvl9], " & _
                    "T1.[PriceLvl10], " & _
                    "T1.[PriceLvl11], " & _
                    "T1.[PriceLvl12], " & _
                    "T1.[PriceLvl13], " & _
                    "T1.[PriceLvl14], " & _
                    "T1.[PriceLvl15], " & _
                    "T1.[PriceLvl16], " & _
                    "T1.[PriceLvl17], " & _
                    "T1.[PriceLvl18], " & _
                    "T1.[PriceLvl19], " & _
                    "T1.[PriceLvl20], " & _
                    "T1.[PriceLvl21], " & _
                    "T1.[PriceLvl22], " & _
                    "T1.[PriceLvl23], " & _
                    "T1.[PriceLvl24], " & _
                    "T1.[PriceLvl25], " & _
                    "T1.[PriceLvl26], " & _
                    "T1.[PriceLvl27], " & _
                    "T1.[PriceLvl28], " & _
                    "T1.[PriceLvl29], " & _
                    "T1.[PriceLvl30], " & _
                    "T1.[ProductPLUCode], " & _
                    "T1.[ProductEANBarcode], " & _
                    "T1.[ProductAccountingCode], " & _
                    "T1.[ProductCustomerCode], " & _
                    "T1.[ProductDescription], " & _
                    "T1.[ProductBrandName], " & _
                    "T4.[CompanyTypeDesc], " & _
                    "T1.[ProductTypeOrder], " & _
                    "T2.[ProductType], " & _
                    "T3.[ProductPackaging], " & _
                    "T5.[ProductLocationDescription], " & _
                    "T6.[ProductAreaDescription], " & _
                    "T8.[ProductGroupDescription], " & _
                    "T7.[SpecieDescription], " & _
                    "T9.[UnitOfMeasureDescription], " & _
                    "T1.[ProductCost], " & _
                    "T1.[ProductPrice], " & _
                    "T1.[ProductOrderWarn], " & _
                    "T1.[ProductCustomText1], " & _
                    "T1.[ProductCustomText2], " & _
                    "T1.[ProductCustomText3], " & _
                    "T1.[ProductCustomText4], " & _
                    "T1.[ProductCustomText5], " & _
                    "T1.[ProductReplacementCode1], " & _
                    "T1.[ProductReplacementCode2], " & _
                    "T1.[ProductCurrentQTY], " & _
                    "T1.[ProductCurrentWeight], " & _
                    "T1.[ProductTypeID], " & _
                    "T1.[ProductPackagingID], " & _
                    "T1.[CompanyTypeID], " & _
                    "T1.[CyhperType], " & _
                    "T1.[ProductLocationID], " & _
                    "T1.[ProductAreaID], " & _
                    "T1.[SpecieCode], " & _
                    "T1.[ProductGroupID], " & _
                    "T1.[UnitOfMeasureID] " & _
                    "FROM (((((((([Product] T1 " & _
                    "LEFT JOIN [ProductType] T2 ON T2.[ProductTypeID] = T1.[ProductTypeID]) " & _
                    "LEFT JOIN [ProductPackaging] T3 ON T3.[ProductPackagingID] = T1.[ProductPackagingID]) " & _
                    "LEFT JOIN [CompanyType] T4 ON T4.[CompanyTypeID] = T1.[CompanyTypeID]) " & _
                    "LEFT JOIN [ProductLocation] T5 ON T5.[ProductLocationID] = T1.[ProductLocationID])  " & _
                    "LEFT JOIN [ProductArea] T6 ON T6.[ProductAreaID] = T1.[ProductAreaID]) " & _
                    "LEFT JOIN [Specie] T7 ON T7.[SpecieCode] = T1.[SpecieCode]) " & _
                    "LEFT JOIN [ProductGroup] T8 ON T8.[ProductGroupID] = T1.[ProductGroupID]) " & _
                    "LEFT JOIN [UnitOfMeasure] T9 ON T9.[UnitOfMeasureID] = T1.[UnitOfMeasureID]) " & _
                    "WHERE T1.[ProductGroupID] = @ProductGroupID " & _
                    "ORDER BY T1.[ProductID] "

        ' The statement is passed to GetCommand with False, as in every Open method. The parameter
        ' is then attached to the command this call returns.
        cmProductSelect6 = connDefault.GetCommand(expression, False)

		' A parameter is added only when the command has none yet, so the collection holds exactly
		' one entry at index 0.
		If cmProductSelect6.IDbCommand.Parameters.Count = 0 Then
			' The Int type agrees with the Integer argument. The name must match @ProductGroupID
			' in the WHERE clause.
			cmProductSelect6.IDbCommand.Parameters.Add(New SqlParameter("@ProductGroupID", SqlDbType.Int))
		End If

		' The value is bound by position, so the group ID fills the only parameter in the
		' collection.
		cmProductSelect6.SetParameter(0, productGroupID)
        ' The query runs here, and the returned reader owns the connection until it is closed.
        ProductSelect6 = cmProductSelect6.ExecuteReader(CommandBehavior.CloseConnection)

        ' This instance holds the same reader, so the next Open or a Dispose on this instance
        ' closes it.
        Return ProductSelect6

	End Function

	''' <summary>
	''' Returns the products whose ProductAreaID equals the argument. Rows with a NULL ProductAreaID
	''' are left out by the equality test.
	''' </summary>
	Public Function OpenByProductAreaID(ByVal productAreaID As Integer) As IDataReader
        ' This releases the previous Open's reader, connection and store, then creates the store
        ' this method uses.
        init_reader()
		' The connection comes from the fresh store and is kept for Dispose.
		connDefault = dsDefault.GetReadWriteConnection()

		' Only the WHERE line, on ProductAreaID, differs from the unfiltered query.
		Dim expression As String
        ' ProductAreaID is ordinal 67, and its description from T6 is ordinal 46. Example: an
        ' argument of 12 returns every product whose area key is 12, sorted by ProductID. Ordinal
        ' 46 is NULL for each of them if no ProductArea row has ID 12.
        expression = " SELECT T1.[ProductID], " & _
                    "T1.[ProductTax], " & _
                    "T1.[ProductInactive], " & _
                    "T1.[ProductWeightBased], " & _
                    "T1.[ProductWeight], " & _
                    "T1.[PriceLvl1], " & _
                    "T1.[PriceLvl2], " & _
                    "T1.[PriceLvl3], " & _
                    "T1.[PriceLvl4], " & _
                    "T1.[PriceLvl5], " & _
                    "T1.[PriceLvl6], " & _
                    "T1.[PriceLvl7], " & _
                    "T1.[PriceLvl8], " & _
                    "T1.[PriceLvl9], " & _
                    "T1.[PriceLvl10], " & _
                    "T1.[PriceLvl11], " & _
                    "T1.[PriceLvl12], " & _
                    "T1.[PriceLvl13], " & _
                    "T1.[PriceLvl14], " & _
                    "T1.[PriceLvl15], " & _
                    "T1.[PriceLvl16], " & _
                    "T1.[PriceLvl17], " & _
                    "T1.[PriceLvl18], " & _
                    "T1.[PriceLvl19], " & _
                    "T1.[PriceLvl20], " & _
                    "T1.[PriceLvl21], " & _
                    "T1.[PriceLvl22], " & _
                    "T1.[PriceLvl23], " & _
                    "T1.[PriceLvl24], " & _
                    "T1.[PriceLvl25], " & _
                    "T1.[PriceLvl26], " & _
                    "T1.[PriceLvl27], " & _
                    "T1.[PriceLvl28], " & _
                    "T1.[PriceLvl29], " & _
                    "T1.[PriceLvl30], " & _
                    "T1.[ProductPLUCode], " & _
                    "T1.[ProductEANBarcode], " & _
                    "T1.[ProductAccountingCode], " & _
                    "T1.[ProductCustomerCode], " & _
                    "T1.[ProductDescription], " & _
                    "T1.[ProductBrandName], " & _
                    "T4.[CompanyTypeDesc], " & _
                    "T1.[ProductTypeOrder], " & _
                    "T2.[ProductType], " & _
                    "T3.[ProductPackaging], " & _
                    "T5.[ProductLocationDescription], " & _
                    "T6.[ProductAreaDescription], " & _
                    "T8.[ProductGroupDescription], " & _
                    "T7.[SpecieDescription], " & _
                    "T9.[UnitOfMeasureDescription], " & _
                    "T1.[ProductCost], " & _
                    "T1.[ProductPrice], " & _
                    "T1.[ProductOrderWarn], " & _
                    "T1.[ProductCustomText1], " & _
                    "T1.[ProductCustomText2], " & _
                    "T1.[ProductCustomText3], " & _
                    "T1.[ProductCustomText4], " & _
                    "T1.[ProductCustomText5], " & _
                    "T1.[ProductReplacementCode1], " & _
                    "T1.[ProductReplacementCode2], " & _
                    "T1.[ProductCurrentQTY], " & _
                    "T1.[ProductCurrentWeight], " & _
                    "T1.[ProductTypeID], " & _
                    "T1.[ProductPackagingID], " & _
                    "T1.[CompanyTypeID], " & _
                    "T1.[CyhperType], " & _
                    "T1.[ProductLocationID], " & _
                    "T1.[ProductAreaID], " & _
                    "T1.[SpecieCode], " & _
                    "T1.[ProductGroupID], " & _
                    "T1.[UnitOfMeasureID] " & _
                    "FROM (((((((([Product] T1 " & _
                    "LEFT JOIN [ProductType] T2 ON T2.[ProductTypeID] = T1.[ProductTypeID]) " & _
                    "LEFT JOIN [ProductPackaging] T3 ON T3.[ProductPackagingID] = T1.[ProductPackagingID]) " & _
                    "LEFT JOIN [CompanyType] T4 ON T4.[CompanyTypeID] = T1.[CompanyTypeID]) " & _
                    "LEFT JOIN [ProductLocation] T5 ON T5.[ProductLocationID] = T1.[ProductLocationID])  " & _
                    "LEFT JOIN [ProductArea] T6 ON T6.[ProductAreaID] = T1.[ProductAreaID]) " & _
                    "LEFT JOIN [Specie] T7 ON T7.[SpecieCode] = T1.[SpecieCode]) " & _
                    "LEFT JOIN [ProductGroup] T8 ON T8.[ProductGroupID] = T1.[ProductGroupID]) " & _
                    "LEFT JOIN [UnitOfMeasure] T9 ON T9.[UnitOfMeasureID] = T1.[UnitOfMeasureID]) " & _
                    "WHERE T1.[ProductAreaID] = @ProductAreaID " & _
                    "ORDER BY T1.[ProductID] "

        ' The command is built from this statement, and its one parameter is attached below.
        cmProductSelect6 = connDefault.GetCommand(expression, False)

		' The guard keeps the collection at a single parameter, which SetParameter addresses by
		' index 0.
		If cmProductSelect6.IDbCommand.Parameters.Count = 0 Then
			' Int matches the Integer argument, and the name must stay the same as @ProductAreaID
			' in the SQL.
			cmProductSelect6.IDbCommand.Parameters.Add(New SqlParameter("@ProductAreaID", SqlDbType.Int))
		End If

		' The area ID is bound to the only parameter before the query runs.
		cmProductSelect6.SetParameter(0, productAreaID)
        ' With CloseConnection, closing this reader also closes the connection taken above.
        ProductSelect6 = cmProductSelect6.ExecuteReader(CommandBehavior.CloseConnection)

        ' The caller receives the reader that this instance keeps for Dispose.
        Return ProductSelect6

	End Function

	''' <summary>
	''' Filters on SpecieCode. The argument is Int16 and the parameter SmallInt, so the type passed
	''' and the type sent agree. Changing one means changing the other.
	''' </summary>
	Public Function OpenBySpecieCode(ByVal specieCode As Int16) As IDataReader
        ' This must run before dsDefault is used. It releases the previous Open's objects and
        ' builds a new store from the configured connection string.
        init_reader()
		' The connection comes from the store just created and is kept for Dispose.
		connDefault = dsDefault.GetReadWriteConnection()

		' Only the WHERE line, which compares SpecieCode, differs from Open.
		Dim expression As String
        ' SpecieCode is ordinal 68, and SpecieDescription from T7 is ordinal 48, placed after
        ' ProductGroupDescription at 47. Specie is joined on SpecieCode, not on an ID column, so
        ' the description at 48 is NULL when no Specie row has the product's code.
        expression = " SELECT T1.[ProductID], " & _
                    "T1.[ProductTax], " & _
                    "T1.[ProductInactive], " & _
                    "T1.[ProductWeightBased], " & _
                    "T1.[ProductWeight], " & _
                    "T1.[PriceLvl1], " & _
                    "T1.[PriceLvl2], " & _
                    "T1.[PriceLvl3], " & _
                    "T1.[PriceLvl4], " & _
                    "T1.[PriceLvl5], " & _
                    "T1.[PriceLvl6], " & _
                    "T1.[PriceLvl7], " & _
                    "T1.[PriceLvl8], " & _
                    "T1.[PriceLvl9], " & _
                    "T1.[PriceLvl10], " & _
                    "T1.[PriceLvl11], " & _
                    "T1.[PriceLvl12], " & _
                    "T1.[PriceLvl13], " & _
                    "T1.[PriceLvl14], " & _
                    "T1.[PriceLvl15], " & _
                    "T1.[PriceLvl16], " & _
                    "T1.[PriceLvl17], " & _
                    "T1.[PriceLvl18], " & _
                    "T1.[PriceLvl19], " & _
                    "T1.[PriceLvl20], " & _
                    "T1.[PriceLvl21], " & _
                    "T1.[PriceLvl22], " & _
                    "T1.[PriceLvl23], " & _
                    "T1.[PriceLvl24], " & _
                    "T1.[PriceLvl25], " & _
                    "T1.[PriceLvl26], " & _
                    "T1.[PriceLvl27], " & _
                    "T1.[PriceLvl28], " & _
                    "T1.[PriceLvl29], " & _
                    "T1.[PriceLvl30], " & _
                    "T1.[ProductPLUCode], " & _
                    "T1.[ProductEANBarcode], " & _
                    "T1.[ProductAccountingCode], " & _
                    "T1.[ProductCustomerCode], " & _
                    "T1.[ProductDescription], " & _
                    "T1.[ProductBrandName], " & _
                    "T4.[CompanyTypeDesc], " & _
                    "T1.[ProductTypeOrder], " & _
                    "T2.[ProductType], " & _
                    "T3.[ProductPackaging], " & _
                    "T5.[ProductLocationDescription], " & _
                    "T6.[ProductAreaDescription], " & _
                    "T8.[ProductGroupDescription], " & _
                    "T7.[SpecieDescription], " & _
                    "T9.[UnitOfMeasureDescription], " & _
                    "T1.[ProductCost], " & _
                    "T1.[ProductPrice], " & _
                    "T1.[ProductOrderWarn], " & _
                    "T1.[ProductCustomText1], " & _
                    "T1.[ProductCustomText2], " & _
                    "T1.[ProductCustomText3], " & _
                    "T1.[ProductCustomText4], " & _
                    "T1.[ProductCustomText5], " & _
                    "T1.[ProductReplacementCode1], " & _
                    "T1.[ProductReplacementCode2], " & _
                    "T1.[ProductCurrentQTY], " & _
                    "T1.[ProductCurrentWeight], " & _
                    "T1.[ProductTypeID], " & _
                    "T1.[ProductPackagingID], " & _
                    "T1.[CompanyTypeID], " & _
                    "T1.[CyhperType], " & _
                    "T1.[ProductLocationID], " & _
                    "T1.[ProductAreaID], " & _
                    "T1.[SpecieCode], " & _
                    "T1.[ProductGroupID], " & _
                    "T1.[UnitOfMeasureID] " & _
                    "FROM (((((((([Product] T1 " & _
                    "LEFT JOIN [ProductType] T2 ON T2.[ProductTypeID] = T1.[ProductTypeID]) " & _
                    "LEFT JOIN [ProductPackaging] T3 ON T3.[ProductPackagingID] = T1.[ProductPackagingID]) " & _
                    "LEFT JOIN [CompanyType] T4 ON T4.[CompanyTypeID] = T1.[CompanyTypeID]) " & _
                    "LEFT JOIN [ProductLocation] T5 ON T5.[ProductLocationID] = T1.[ProductLocationID])  " & _
                    "LEFT JOIN [ProductArea] T6 ON T6.[ProductAreaID] = T1.[ProductAreaID]) " & _
                    "LEFT JOIN [Specie] T7 ON T7.[SpecieCode] = T1.[SpecieCode]) " & _
                    "LEFT JOIN [ProductGroup] T8 ON T8.[ProductGroupID] = T1.[ProductGroupID]) " & _
                    "LEFT JOIN [UnitOfMeasure] T9 ON T9.[UnitOfMeasureID] = T1.[UnitOfMeasureID]) " & _
                    "WHERE T1.[SpecieCode] = @SpecieCode " & _
                    "ORDER BY T1.[ProductID] "

        ' The command is built from this statement, with the False argument shared by every Open
        ' method.
        cmProductSelect6 = connDefault.GetCommand(expression, False)

		' The guard allows only one parameter, so index 0 in SetParameter always refers to
		' @SpecieCode.
		If cmProductSelect6.IDbCommand.Parameters.Count = 0 Then
			' SmallInt matches the Int16 argument of this method.
			cmProductSelect6.IDbCommand.Parameters.Add(New SqlParameter("@SpecieCode", SqlDbType.SmallInt))
		End If

		' The argument is an Int16, so a caller holding an Integer must narrow it first. Values
		' outside -32768 to 32767 cannot reach this call.
		cmProductSelect6.SetParameter(0, specieCode)
        ' The query runs here, and the reader takes over the connection.
        ProductSelect6 = cmProductSelect6.ExecuteReader(CommandBehavior.CloseConnection)

        ' This instance keeps ownership of the reader it returns here.
        Return ProductSelect6

    End Function

	''' <summary>
	''' Returns the products whose ProductLocationID equals the argument. Rows with a NULL
	''' ProductLocationID are not returned.
	''' </summary>
	Public Function OpenByProductLocationID(ByVal productLocationID As Integer) As IDataReader
        ' This releases the previous Open's reader, connection and store and builds the store used
        ' next.
        init_reader()
		' This takes the connection that the reader will own and keeps it in a field for Dispose.
		connDefault = dsDefault.GetReadWriteConnection()

		' The location filter is the only difference from the unfiltered statement.
		Dim expression As String
        ' ProductLocationID is ordinal 66, and its description from T5 is ordinal 45. Example: an
        ' argument of 4 returns only products with 4 at ordinal 66. Ordinal 45 holds the matching
        ' ProductLocation description, or NULL if that table has no row 4.
        expression = " SELECT T1.[ProductID], " & _
                    "T1.[ProductTax], " & _
                    "T1.[ProductInactive], " & _
                    "T1.[ProductWeightBased], " & _
                    "T1.[ProductWeight], " & _
                    "T1.[PriceLvl1], " & _
                    "T1.[PriceLvl2], " & _
                    "T1.[PriceLvl3], " & _
                    "T1.[PriceLvl4], " & _
                    "T1.[PriceLvl5], " & _
                    "T1.[PriceLvl6], " & _
                    "T1.[PriceLvl7], " & _
                    "T1.[PriceLvl8], " & _
                    "T1.[PriceLvl9], " & _
                    "T1.[PriceLvl10], " & _
                    "T1.[PriceLvl11], " & _
                    "T1.[PriceLvl12], " & _
                    "T1.[PriceLvl13], " & _
                    "T1.[PriceLvl14], " & _
                    "T1.[PriceLvl15], " & _
                    "T1.[PriceLvl16], " & _
                    "T1.[PriceLvl17], " & _
                    "T1.[PriceLvl18], " & _
                    "T1.[PriceLvl19], " & _
                    "T1.[PriceLvl20], " & _
                    "T1.[PriceLvl21], " & _
                    "T1.[PriceLvl22], " & _
                    "T1.[PriceLvl23], " & _
                    "T1.[PriceLvl24], " & _
                    "T1.[PriceLvl25], " & _
                    "T1.[PriceLvl26], " & _
                    "T1.[PriceLvl27], " & _
                    "T1.[PriceLvl28], " & _
                    "T1.[PriceLvl29], " & _
                    "T1.[PriceLvl30], " & _
                    "T1.[ProductPLUCode], " & _
                    "T1.[ProductEANBarcode], " & _
                    "T1.[ProductAccountingCode], " & _
                    "T1.[ProductCustomerCode], " & _
                    "T1.[ProductDescription], " & _
                    "T1.[ProductBrandName], " & _
                    "T4.[CompanyTypeDesc], " & _
                    "T1.[ProductTypeOrder], " & _
                    "T2.[ProductType], " & _
                    "T3.[ProductPackaging], " & _
                    "T5.[ProductLocationDescription], " & _
                    "T6.[ProductAreaDescription], " & _
                    "T8.[ProductGroupDescription], " & _
                    "T7.[SpecieDescription], " & _
                    "T9.[UnitOfMeasureDescription], " & _
                    "T1.[ProductCost], " & _
                    "T1.[ProductPrice], " & _
                    "T1.[ProductOrderWarn], " & _
                    "T1.[ProductCustomText1], " & _
                    "T1.[ProductCustomText2], " & _
                    "T1.[ProductCustomText3], " & _
                    "T1.[ProductCustomText4], " & _
                    "T1.[ProductCustomText5], " & _
                    "T1.[ProductReplacementCode1], " & _
                    "T1.[ProductReplacementCode2], " & _
                    "T1.[ProductCurrentQTY], " & _
                    "T1.[ProductCurrentWeight], " & _
                    "T1.[ProductTypeID], " & _
                    "T1.[ProductPackagingID], " & _
                    "T1.[CompanyTypeID], " & _
                    "T1.[CyhperType], " & _
                    "T1.[ProductLocationID], " & _
                    "T1.[ProductAreaID], " & _
                    "T1.[SpecieCode], " & _
                    "T1.[ProductGroupID], " & _
                    "T1.[UnitOfMeasureID] " & _
                    "FROM (((((((([Product] T1 " & _
                    "LEFT JOIN [ProductType] T2 ON T2.[ProductTypeID] = T1.[ProductTypeID]) " & _
                    "LEFT JOIN [ProductPackaging] T3 ON T3.[ProductPackagingID] = T1.[ProductPackagingID]) " & _
                    "LEFT JOIN [CompanyType] T4 ON T4.[CompanyTypeID] = T1.[CompanyTypeID]) " & _
                    "LEFT JOIN [ProductLocation] T5 ON T5.[ProductLocationID] = T1.[ProductLocationID])  " & _
                    "LEFT JOIN [ProductArea] T6 ON T6.[ProductAreaID] = T1.[ProductAreaID]) " & _
                    "LEFT JOIN [Specie] T7 ON T7.[SpecieCode] = T1.[SpecieCode]) " & _
                    "LEFT JOIN [ProductGroup] T8 ON T8.[ProductGroupID] = T1.[ProductGroupID]) " & _
                    "LEFT JOIN [UnitOfMeasure] T9 ON T9.[UnitOfMeasureID] = T1.[UnitOfMeasureID]) " & _
                    "WHERE T1.[ProductLocationID] = @ProductLocationID " & _
                    "ORDER BY T1.[ProductID] "

        ' The command is built from this statement, and its single parameter is attached below.
        cmProductSelect6 = connDefault.GetCommand(expression, False)

		' A parameter is added only to an empty collection, so @ProductLocationID is the one at
		' index 0.
		If cmProductSelect6.IDbCommand.Parameters.Count = 0 Then
			' Int matches the Integer argument. The name must match the WHERE clause.
			cmProductSelect6.IDbCommand.Parameters.Add(New SqlParameter("@ProductLocationID", SqlDbType.Int))
		End If

		' The location ID is bound by position to the only parameter.
		cmProductSelect6.SetParameter(0, productLocationID)
        ' The query runs here, and the connection closes when this reader is closed.
        ProductSelect6 = cmProductSelect6.ExecuteReader(CommandBehavior.CloseConnection)

        ' The caller receives the reader that Dispose later closes.
        Return ProductSelect6

	End Function

	''' <summary>
	''' Filters on the string column CyhperType. It is the only text filter among the Open methods;
	''' the others all take integer keys.
	''' </summary>
	Public Function OpenByCyhperType(ByVal cyhperType As String) As IDataReader
        ' This releases the previous Open's resources and creates the store, as in every Open
        ' method.
        init_reader()
		' The connection comes from the new store and is kept for Dispose.
		connDefault = dsDefault.GetReadWriteConnection()

		' The statement differs from Open only in its WHERE line on CyhperType.
		Dim expression As String
        ' CyhperType is ordinal 65. Unlike the other filter columns it has no lookup join, so it
        ' has no matching description column. Under SQL Server's usual comparison rules, trailing
        ' spaces are ignored when varchar values are compared with =.
        expression = " SELECT T1.[ProductID], " & _
                    "T1.[ProductTax], " & _
                    "T1.[ProductInactive], " & _
                    "T1.[ProductWeightBased], " & _
                    "T1.[ProductWeight], " & _
                    "T1.[PriceLvl1], " & _
                    "T1.[PriceLvl2], " & _
                    "T1.[PriceLvl3], " & _
                    "T1.[PriceLvl4], " & _
                    "T1.[PriceLvl5], " & _
                    "T1.[PriceLvl6], " & _
                    "T1.[PriceLvl7], " & _
                    "T1.[PriceLvl8], " & _
                    "T1.[PriceLvl9], " & _
                    "T1.[PriceLvl10], " & _
                    "T1.[PriceLvl11], " & _
                    "T1.[PriceLvl12], " & _
                    "T1.[PriceLvl13], " & _
                    "T1.[PriceLvl14], " & _
                    "T1.[PriceLvl15], " & _
                    "T1.[PriceLvl16], " & _
                    "T1.[PriceLvl17], " & _
                    "T1.[PriceLvl18], " & _
                    "T1.[PriceLvl19], " & _
                    "T1.[PriceLvl20], " & _
                    "T1.[PriceLvl21], " & _
                    "T1.[PriceLvl22], " & _
                    "T1.[PriceLvl23], " & _
                    "T1.[PriceLvl24], " & _
                    "T1.[PriceLvl25], " & _
                    "T1.[PriceLvl26], " & _
                    "T1.[PriceLvl27], " & _
                    "T1.[PriceLvl28], " & _
                    "T1.[PriceLvl29], " & _
                    "T1.[PriceLvl30], " & _
                    "T1.[ProductPLUCode], " & _
                    "T1.[ProductEANBarcode], " & _
                    "T1.[ProductAccountingCode], " & _
                    "T1.[ProductCustomerCode], " & _
                    "T1.[ProductDescription], " & _
                    "T1.[ProductBrandName], " & _
                    "T4.[CompanyTypeDesc], " & _
                    "T1.[ProductTypeOrder], " & _
                    "T2.[ProductType], " & _
                    "T3.[ProductPackaging], " & _
                    "T5.[ProductLocationDescription], " & _
                    "T6.[ProductAreaDescription], " & _
                    "T8.[ProductGroupDescription], " & _
                    "T7.[SpecieDescription], " & _
                    "T9.[UnitOfMeasureDescription], " & _
                    "T1.[ProductCost], " & _
                    "T1.[ProductPrice], " & _
                    "T1.[ProductOrderWarn], " & _
                    "T1.[ProductCustomText1], " & _
                    "T1.[ProductCustomText2], " & _
                    "T1.[ProductCustomText3], " & _
                    "T1.[ProductCustomText4], " & _
                    "T1.[ProductCustomText5], " & _
                    "T1.[ProductReplacementCode1], " & _
                    "T1.[ProductReplacementCode2], " & _
                    "T1.[ProductCurrentQTY], " & _
                    "T1.[ProductCurrentWeight], " & _
                    "T1.[ProductTypeID], " & _
                    "T1.[ProductPackagingID], " & _
                    "T1.[CompanyTypeID], " & _
                    "T1.[CyhperType], " & _
                    "T1.[ProductLocationID], " & _
                    "T1.[ProductAreaID], " & _
                    "T1.[SpecieCode], " & _
                    "T1.[ProductGroupID], " & _
                    "T1.[UnitOfMeasureID] " & _
                    "FROM (((((((([Product] T1 " & _
                    "LEFT JOIN [ProductType] T2 ON T2.[ProductTypeID] = T1.[ProductTypeID]) " & _
                    "LEFT JOIN [ProductPackaging] T3 ON T3.[ProductPackagingID] = T1.[ProductPackagingID]) " & _
                    "LEFT JOIN [CompanyType] T4 ON T4.[CompanyTypeID] = T1.[CompanyTypeID]) " & _
                    "LEFT JOIN [ProductLocation] T5 ON T5.[ProductLocationID] = T1.[ProductLocationID])  " & _
                    "LEFT JOIN [ProductArea] T6 ON T6.[ProductAreaID] = T1.[ProductAreaID]) " & _
                    "LEFT JOIN [Specie] T7 ON T7.[SpecieCode] = T1.[SpecieCode]) " & _
                    "LEFT JOIN [ProductGroup] T8 ON T8.[ProductGroupID] = T1.[ProductGroupID]) " & _
                    "LEFT JOIN [UnitOfMeasure] T9 ON T9.[UnitOfMeasureID] = T1.[UnitOfMeasureID]) " & _
                    "WHERE T1.[CyhperType] = @CyhperType " & _
                    "ORDER BY T1.[ProductID] "

        ' The command is prepared from this text with the same False argument as in the other Open
        ' methods.
        cmProductSelect6 = connDefault.GetCommand(expression, False)

		' The guard keeps exactly one parameter, so the string value goes to index 0.
		If cmProductSelect6.IDbCommand.Parameters.Count = 0 Then
			' The parameter is declared VarChar with a size of 20. A longer value is cut to that
			' size when sent, so only its first 20 characters take part in the comparison.
			cmProductSelect6.IDbCommand.Parameters.Add(New SqlParameter("@CyhperType", SqlDbType.VarChar, 20))
		End If

		' The string argument is bound to @CyhperType. It is sent with the VarChar size declared
		' above.
		cmProductSelect6.SetParameter(0, cyhperType)
        ' The query runs here, and the returned reader owns the connection.
        ProductSelect6 = cmProductSelect6.ExecuteReader(CommandBehavior.CloseConnection)

        ' This instance keeps the reader for Dispose, so the caller should close the instance and
        ' not only the reader.
        Return ProductSelect6

	End Function

	''' <summary>
	''' Filters on CompanyTypeID. The argument is Int16 to match the SmallInt parameter declared
	''' below.
	''' </summary>
	Public Function OpenByCompanyTypeID(ByVal companyTypeID As Int16) As IDataReader
        ' This must run first. It releases any earlier Open's reader, connection and store and
        ' creates dsDefault.
        init_reader()
		' The connection comes from the store that init_reader created and is kept in a field for
		' Dispose.
		connDefault = dsDefault.GetReadWriteConnection()

		' Only the WHERE line, on CompanyTypeID, differs from the unfiltered query.
		Dim expression As String
        ' CompanyTypeID is ordinal 64, and CompanyTypeDesc from T4 is ordinal 41, placed before
        ' ProductTypeOrder at 42. With an argument of 2, every row has 2 at ordinal 64, and
        ' ordinal 41 is NULL if no CompanyType row has ID 2.
        expression = " SELECT T1.[ProductID], " & _
                    "T1.[ProductTax], " & _
                    "T1.[ProductInactive], " & _
                    "T1.[ProductWeightBased], " & _
                    "T1.[ProductWeight], " & _
                    "T1.[PriceLvl1], " & _
                    "T1.[PriceLvl2], " & _
                    "T1.[PriceLvl3], " & _
                    "T1.[PriceLvl4], " & _
                    "T1.[PriceLvl5], " & _
                    "T1.[PriceLvl6], " & _
                    "T1.[PriceLvl7], " & _
                    "T1.[PriceLvl8], " & _
                    "T1.[PriceLvl9], " & _
                    "T1.[PriceLvl10], " & _
                    "T1.[PriceLvl11], " & _
                    "T1.[PriceLvl12], " & _
                    "T1.[PriceLvl13], " & _
                    "T1.[PriceLvl14], " & _
                    "T1.[PriceLvl15], " & _
                    "T1.[PriceLvl16], " & _
                    "T1.[PriceLvl17], " & _
                    "T1.[PriceLvl18], " & _
                    "T1.[PriceLvl19], " & _
                    "T1.[PriceLvl20], " & _
                    "T1.[PriceLvl21], " & _
                    "T1.[PriceLvl22], " & _
                    "T1.[PriceLvl23], " & _
                    "T1.[PriceLvl24], " & _
                    "T1.[PriceLvl25], " & _
                    "T1.[PriceLvl26], " & _
                    "T1.[PriceLvl27], " & _
                    "T1.[PriceLvl28], " & _
                    "T1.[PriceLvl29], " & _
                    "T1.[PriceLvl30], " & _
                    "T1.[ProductPLUCode], " & _
                    "T1.[ProductEANBarcode], " & _
                    "T1.[ProductAccountingCode], " & _
                    "T1.[ProductCustomerCode], " & _
                    "T1.[ProductDescription], " & _
                    "T1.[ProductBrandName], " & _
                    "T4.[CompanyTypeDesc], " & _
                    "T1.[ProductTypeOrder], " & _
                    "T2.[ProductType], " & _
                    "T3.[ProductPackaging], " & _
                    "T5.[ProductLocationDescription], " & _
                    "T6.[ProductAreaDescription], " & _
                    "T8.[ProductGroupDescription], " & _
                    "T7.[SpecieDescription], " & _
                    "T9.[UnitOfMeasureDescription], " & _
                    "T1.[ProductCost], " & _
                    "T1.[ProductPrice], " & _
                    "T1.[ProductOrderWarn], " & _
                    "T1.[ProductCustomText1], " & _
                    "T1.[ProductCustomText2], " & _
                    "T1.[ProductCustomText3], " & _
                    "T1.[ProductCustomText4], " & _
                    "T1.[ProductCustomText5], " & _
                    "T1.[ProductReplacementCode1], " & _
                    "T1.[ProductReplacementCode2], " & _
                    "T1.[ProductCurrentQTY], " & _
                    "T1.[ProductCurrentWeight], " & _
                    "T1.[ProductTypeID], " & _
                    "T1.[ProductPackagingID], " & _
                    "T1.[CompanyTypeID], " & _
                    "T1.[CyhperType], " & _
                    "T1.[ProductLocationID], " & _
                    "T1.[ProductAreaID], " & _
                    "T1.[SpecieCode], " & _
                    "T1.[ProductGroupID], " & _
                    "T1.[UnitOfMeasureID] " & _
                    "FROM (((((((([Product] T1 " & _
                    "LEFT JOIN [ProductType] T2 ON T2.[ProductTypeID] = T1.[ProductTypeID]) " & _
                    "LEFT JOIN [ProductPackaging] T3 ON T3.[ProductPackagingID] = T1.[ProductPackagingID]) " & _
                    "LEFT JOIN [CompanyType] T4 ON T4.[CompanyTypeID] = T1.[CompanyTypeID]) " & _
                    "LEFT JOIN [ProductLocation] T5 ON T5.[ProductLocationID] = T1.[ProductLocationID])  " & _
                    "LEFT JOIN [ProductArea] T6 ON T6.[ProductAreaID] = T1.[ProductAreaID]) " & _
                    "LEFT JOIN [Specie] T7 ON T7.[SpecieCode] = T1.[SpecieCode]) " & _
                    "LEFT JOIN [ProductGroup] T8 ON T8.[ProductGroupID] = T1.[ProductGroupID]) " & _
                    "LEFT JOIN [UnitOfMeasure] T9 ON T9.[UnitOfMeasureID] = T1.[UnitOfMeasureID]) " & _
                    "WHERE T1.[CompanyTypeID] = @CompanyTypeID " & _
                    "ORDER BY T1.[ProductID] "

        ' The command is built from this statement, and its one SmallInt parameter is attached
        ' below.
        cmProductSelect6 = connDefault.GetCommand(expression, False)

		' The guard adds the parameter only to an empty collection, so index 0 in SetParameter
		' refers to it.
		If cmProductSelect6.IDbCommand.Parameters.Count = 0 Then
			' SmallInt matches the Int16 argument. The other ID filters use Int with Integer
			' arguments.
			cmProductSelect6.IDbCommand.Parameters.Add(New SqlParameter("@CompanyTypeID", SqlDbType.SmallInt))
		End If

		' The Int16 argument is bound to @CompanyTypeID. Callers holding an Integer must narrow it
		' to the Int16 range first.
		cmProductSelect6.SetParameter(0, companyTypeID)
        ' The query runs here, and the reader closes the connection when it is closed.
        ProductSelect6 = cmProductSelect6.ExecuteReader(CommandBehavior.CloseConnection)

        ' The reader returned here is also held by this instance and is closed by the next Open or
        ' by Dispose.
        Return ProductSelect6

	End Function

	''' <summary>
	''' Returns the products whose ProductTypeID equals the argument. Rows with a NULL ProductTypeID
	''' are left out by the equality test.
	''' </summary>
	Public Function OpenByProductTypeID(ByVal productTypeID As Integer) As IDataReader
        ' This releases the previous Open's reader, connection and store and creates the store
        ' used on the next line.
        init_reader()
		' The connection comes from the new store and is kept so Dispose can close it.
		connDefault = dsDefault.GetReadWriteConnection()

		' Only the product-type filter differs from Open.
		Dim expression As String
        ' ProductTypeID is ordinal 62, and the type text from T2 is ordinal 43. ProductTypeOrder
        ' at 42 is a Product column, not a lookup column. With an argument of 5, products keyed to
        ' 5 are returned, and ordinal 43 is NULL if ProductType has no row 5.
        expression = " SELECT T1.[ProductID], " & _
                    "T1.[ProductTax], " & _
                    "T1.[ProductInactive], " & _
                    "T1.[ProductWeightBased], " & _
                    "T1.[ProductWeight], " & _
                    "T1.[PriceLvl1], " & _
                    "T1.[PriceLvl2], " & _
                    "T1.[PriceLvl3], " & _
                    "T1.[PriceLvl4], " & _
                    "T1.[PriceLvl5], " & _
                    "T1.[PriceLvl6], " & _
                    "T1.[PriceLvl7], " & _
                    "T1.[PriceLvl8], " & _
                    "T1.[PriceLvl9], " & _
                    "T1.[PriceLvl10], " & _
                    "T1.[PriceLvl11], " & _
                    "T1.[PriceLvl12], " & _
                    "T1.[PriceLvl13], " & _
                    "T1.[PriceLvl14], " & _
                    "T1.[PriceLvl15], " & _
                    "T1.[PriceLvl16], " & _
                    "T1.[PriceLvl17], " & _
                    "T1.[PriceLvl18], " & _
                    "T1.[PriceLvl19], " & _
                    "T1.[PriceLvl20], " & _
                    "T1.[PriceLvl21], " & _
                    "T1.[PriceLvl22], " & _
                    "T1.[PriceLvl23], " & _
                    "T1.[PriceLvl24], " & _
                    "T1.[PriceLvl25], " & _
                    "T1.[PriceLvl26], " & _
                    "T1.[PriceLvl27], " & _
                    "T1.[PriceLvl28], " & _
                    "T1.[PriceLvl29], " & _
                    "T1.[PriceLvl30], " & _
                    "T1.[ProductPLUCode], " & _
                    "T1.[ProductEANBarcode], " & _
                    "T1.[ProductAccountingCode], " & _
                    "T1.[ProductCustomerCode], " & _
                    "T1.[ProductDescription], " & _
                    "T1.[ProductBrandName], " & _
                    "T4.[CompanyTypeDesc], " & _
                    "T1.[ProductTypeOrder], " & _
                    "T2.[ProductType], " & _
                    "T3.[ProductPackaging], " & _
                    "T5.[ProductLocationDescription], " & _
                    "T6.[ProductAreaDescription], " & _
                    "T8.[ProductGroupDescription], " & _
                    "T7.[SpecieDescription], " & _
                    "T9.[UnitOfMeasureDescription], " & _
                    "T1.[ProductCost], " & _
                    "T1.[ProductPrice], " & _
                    "T1.[ProductOrderWarn], " & _
                    "T1.[ProductCustomText1], " & _
                    "T1.[ProductCustomText2], " & _
                    "T1.[ProductCustomText3], " & _
                    "T1.[ProductCustomText4], " & _
                    "T1.[ProductCustomText5], " & _
                    "T1.[ProductReplacementCode1], " & _
                    "T1.[ProductReplacementCode2], " & _
                    "T1.[ProductCurrentQTY], " & _
                    "T1.[ProductCurrentWeight], " & _
                    "T1.[ProductTypeID], " & _
                    "T1.[ProductPackagingID], " & _
                    "T1.[CompanyTypeID], " & _
                    "T1.[CyhperType], " & _
                    "T1.[ProductLocationID], " & _
                    "T1.[ProductAreaID], " & _
                    "T1.[SpecieCode], " & _
                    "T1.[ProductGroupID], " & _
                    "T1.[UnitOfMeasureID] " & _
                    "FROM (((((((([Product] T1 " & _
                    "LEFT JOIN [ProductType] T2 ON T2.[ProductTypeID] = T1.[ProductTypeID]) " & _
                    "LEFT JOIN [ProductPackaging] T3 ON T3.[ProductPackagingID] = T1.[ProductPackagingID]) " & _
                    "LEFT JOIN [CompanyType] T4 ON T4.[CompanyTypeID] = T1.[CompanyTypeID]) " & _
                    "LEFT JOIN [ProductLocation] T5 ON T5.[ProductLocationID] = T1.[ProductLocationID])  " & _
                    "LEFT JOIN [ProductArea] T6 ON T6.[ProductAreaID] = T1.[ProductAreaID]) " & _
                    "LEFT JOIN [Specie] T7 ON T7.[SpecieCode] = T1.[SpecieCode]) " & _
                    "LEFT JOIN [ProductGroup] T8 ON T8.[ProductGroupID] = T1.[ProductGroupID]) " & _
                    "LEFT JOIN [UnitOfMeasure] T9 ON T9.[UnitOfMeasureID] = T1.[UnitOfMeasureID]) " & _
                    "WHERE T1.[ProductTypeID] = @ProductTypeID " & _
                    "ORDER BY T1.[ProductID] "

        ' The command is built from this statement, with the same False argument as the other Open
        ' methods.
        cmProductSelect6 = connDefault.GetCommand(expression, False)

		' The guard keeps a single parameter at index 0 for SetParameter.
		If cmProductSelect6.IDbCommand.Parameters.Count = 0 Then
			' Int matches the Integer argument. The name must stay the same as @ProductTypeID in
			' the WHERE clause.
			cmProductSelect6.IDbCommand.Parameters.Add(New SqlParameter("@ProductTypeID", SqlDbType.Int))
		End If

		' The product type ID is bound by position to the only parameter.
		cmProductSelect6.SetParameter(0, productTypeID)
        ' The query runs here, and closing this reader also closes its connection.
        ProductSelect6 = cmProductSelect6.ExecuteReader(CommandBehavior.CloseConnection)

        ' This instance keeps the reader it returns here and releases it in Dispose.
        Return ProductSelect6

	End Function

	''' <summary>
	''' Returns the products whose ProductPackagingID equals the argument. Rows with a NULL
	''' ProductPackagingID are not returned.
	''' </summary>
	Public Function OpenByProductPackagingID(ByVal productPackagingID As Integer) As IDataReader
        ' This runs before dsDefault is used. It releases whatever an earlier Open on this
        ' instance returned and builds a new store.
        init_reader()
		' The connection comes from the store just built and is kept in a field for Dispose.
		connDefault = dsDefault.GetReadWriteConnection()

		' The statement matches Open except for its WHERE line on ProductPackagingID.
		Dim expression As String
        ' ProductPackagingID is ordinal 63, and the packaging text from T3 is ordinal 44. With an
        ' argument of 8, every row has 8 at ordinal 63. Ordinal 44 is NULL when ProductPackaging
        ' has no row 8, because the join is a LEFT JOIN.
        expression = " SELECT T1.[ProductID], " & _
                    "T1.[ProductTax], " & _
                    "T1.[ProductInactive], " & _
                    "T1.[ProductWeightBased], " & _
                    "T1.[ProductWeight], " & _
                    "T1.[PriceLvl1], " & _
                    "T1.[PriceLvl2], " & _
                    "T1.[PriceLvl3], " & _
                    "T1.[PriceLvl4], " & _
                    "T1.[PriceLvl5], " & _
                    "T1.[PriceLvl6], " & _
                    "T1.[PriceLvl7], " & _
                    "T1.[PriceLvl8], " & _
                    "T1.[PriceLvl9], " & _
                    "T1.[PriceLvl10], " & _
                    "T1.[PriceLvl11], " & _
                    "T1.[PriceLvl12], " & _
                    "T1.[PriceLvl13], " & _
                    "T1.[PriceLvl14], " & _
                    "T1.[PriceLvl15], " & _
                    "T1.[PriceLvl16], " & _
                    "T1.[PriceLvl17], " & _
                    "T1.[PriceLvl18], " & _
                    "T1.[PriceLvl19], " & _
                    "T1.[PriceLvl20], " & _
                    "T1.[PriceLvl21], " & _
                    "T1.[PriceLvl22], " & _
                    "T1.[PriceLvl23], " & _
                    "T1.[PriceLvl24], " & _
                    "T1.[PriceLvl25], " & _
                    "T1.[PriceLvl26], " & _
                    "T1.[PriceLvl27], " & _
                    "T1.[PriceLvl28], " & _
                    "T1.[PriceLvl29], " & _
                    "T1.[PriceLvl30], " & _
                    "T1.[ProductPLUCode], " & _
                    "T1.[ProductEANBarcode], " & _
                    "T1.[ProductAccountingCode], " & _
                    "T1.[ProductCustomerCode], " & _
                    "T1.[ProductDescription], " & _
                    "T1.[ProductBrandName], " & _
                    "T4.[CompanyTypeDesc], " & _
                    "T1.[ProductTypeOrder], " & _
                    "T2.[ProductType], " & _
                    "T3.[ProductPackaging], " & _
                    "T5.[ProductLocationDescription], " & _
                    "T6.[ProductAreaDescription], " & _
                    "T8.[ProductGroupDescription], " & _
                    "T7.[SpecieDescription], " & _
                    "T9.[UnitOfMeasureDescription], " & _
                    "T1.[ProductCost], " & _
                    "T1.[ProductPrice], " & _
                    "T1.[ProductOrderWarn], " & _
                    "T1.[ProductCustomText1], " & _
                    "T1.[ProductCustomText2], " & _
                    "T1.[ProductCustomText3], " & _
                    "T1.[ProductCustomText4], " & _
                    "T1.[ProductCustomText5], " & _
                    "T1.[ProductReplacementCode1], " & _
                    "T1.[ProductReplacementCode2], " & _
                    "T1.[ProductCurrentQTY], " & _
                    "T1.[ProductCurrentWeight], " & _
                    "T1.[ProductTypeID], " & _
                    "T1.[ProductPackagingID], " & _
                    "T1.[CompanyTypeID], " & _
                    "T1.[CyhperType], " & _
                    "T1.[ProductLocationID], " & _
                    "T1.[ProductAreaID], " & _
                    "T1.[SpecieCode], " & _
                    "T1.[ProductGroupID], " & _
                    "T1.[UnitOfMeasureID] " & _
                    "FROM (((((((([Product] T1 " & _
                    "LEFT JOIN [ProductType] T2 ON T2.[ProductTypeID] = T1.[ProductTypeID]) " & _
                    "LEFT JOIN [ProductPackaging] T3 ON T3.[ProductPackagingID] = T1.[ProductPackagingID]) " & _
                    "LEFT JOIN [CompanyType] T4 ON T4.[CompanyTypeID] = T1.[CompanyTypeID]) " & _
                    "LEFT JOIN [ProductLocation] T5 ON T5.[ProductLocationID] = T1.[ProductLocationID])  " & _
                    "LEFT JOIN [ProductArea] T6 ON T6.[ProductAreaID] = T1.[ProductAreaID]) " & _
                    "LEFT JOIN [Specie] T7 ON T7.[SpecieCode] = T1.[SpecieCode]) " & _
                    "LEFT JOIN [ProductGroup] T8 ON T8.[ProductGroupID] = T1.[ProductGroupID]) " & _
                    "LEFT JOIN [UnitOfMeasure] T9 ON T9.[UnitOfMeasureID] = T1.[UnitOfMeasureID]) " & _
                    "WHERE T1.[ProductPackagingID] = @ProductPackagingID " & _
                    "ORDER BY T1.[ProductID] "

        ' The command is built from this statement, and its one parameter is attached below.
        cmProductSelect6 = connDefault.GetCommand(expression, False)

		' A parameter is added only when none exists, so @ProductPackagingID sits at index 0.
		If cmProductSelect6.IDbCommand.Parameters.Count = 0 Then
			' Int matches the Integer argument. The name must match the WHERE clause.
			cmProductSelect6.IDbCommand.Parameters.Add(New SqlParameter("@ProductPackagingID", SqlDbType.Int))
		End If

		' The packaging ID is bound by position before the query runs.
		cmProductSelect6.SetParameter(0, productPackagingID)
        ' The query runs here, and the reader owns the connection until it is closed.
        ProductSelect6 = cmProductSelect6.ExecuteReader(CommandBehavior.CloseConnection)

        ' This instance still holds the reader, so Dispose on this instance closes it.
        Return ProductSelect6

	End Function

#End Region

	#Region " IDisposable Members "

	''' <summary>
	''' Releases the reader, the connection and the data store from the latest Open, in that order.
	''' A field that no Open has assigned is skipped.
	''' </summary>
	Public Sub Dispose() Implements IDisposable.Dispose
		' A repeated Dispose or Close does nothing once the first one has started.
		If m_Disposed Then Return

		' Set before any close runs, so the instance counts as disposed even if one of the closes
		' below throws.
		m_Disposed = True

		' The nested Try/Finally blocks make the connection close and the data store disposal run
		' even when closing the reader throws. If more than one step throws, the exception from
		' the last step is the one that reaches the caller.
		Try
            ' This closes the reader from the latest Open. The fields are not set back to Nothing
            ' afterwards, so they keep pointing at closed objects until the next Open replaces
            ' them. The disposed flag is what stops a second pass from closing them again.
            If ProductSelect6 IsNot Nothing Then ProductSelect6.Close()
		Finally
			' The reader was opened with CloseConnection, so closing it has already closed the
			' connection. This call closes the wrapper kept in connDefault.
			Try
				' This step is skipped while connDefault is Nothing, which stays true until an
				' Open gets past its GetReadWriteConnection call.
				If connDefault IsNot Nothing Then connDefault.Close()
			Finally
				' Because this sits in the innermost Finally, the data store is disposed after
				' both closes, whether or not either of them threw.
				Cleanup()
			End Try
		End Try

	End Sub

	''' <summary>
	''' Same effect as Dispose, for callers used to closing a reader. A second call returns at once.
	''' </summary>
	Public Sub Close()
		' Close keeps no state of its own and shares the disposed flag with Dispose. So Close
		' followed by Dispose, or the reverse, releases the resources only once.
		Dispose()
	End Sub

	#End Region

	''' <summary>
	''' Last step of Dispose. It disposes the DataStore built by the latest init_reader call.
	''' </summary>
	Protected Sub Cleanup()
		' dsDefault is Nothing only until the first Open builds a store, so the Dispose run by the
		' first init_reader reaches this line with Nothing and skips it. After that the field
		' keeps the disposed store until the next Open replaces it, and the disposed flag stops
		' this line from running on it twice.
		If dsDefault IsNot Nothing Then dsDefault.Dispose()
		
	End Sub

	''' <summary>
	''' Called by init_reader at the start of every Open, so a reopened instance can be disposed
	''' again.
	''' </summary>
	Private Sub Initialize()
		' This clears only the flag. It touches none of the four resource fields, which
		' init_reader and the Open method replace right after it.
		m_Disposed = False
		
	End Sub

    ''' <summary>
    ''' Class-level fields. Each Open method replaces all four, and Dispose releases the ones from
    ''' the latest call.
    ''' </summary>
    Dim dsDefault As DataStore
    ''' <summary>
    ''' This holds the connection wrapper that the latest Open took from dsDefault. The reader owns
    ''' the underlying connection, and Dispose also closes this wrapper after the reader.
    ''' </summary>
    Dim connDefault As ReadWriteConnection
    ''' <summary>
    ''' This holds the command of the latest Open. Each Open assigns a new one from GetCommand, and
    ''' the parameter guard checks its underlying IDbCommand. Dispose never touches this field
    ''' directly.
    ''' </summary>
    Dim cmProductSelect6 As ReadWriteCommand
    ''' <summary>
    ''' This is the same object that is returned to the caller. Because it is shared, the next Open
    ''' or a Dispose on this instance closes a reader the caller may still be reading.
    ''' </summary>
    Dim ProductSelect6 As IDataReader

End Class
