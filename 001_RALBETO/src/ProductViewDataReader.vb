' Runs a filtered product query against SQL Server and returns an open data reader over products
' joined to their type, packaging, area, group and company type. Open resets the instance through
' init_reader, opens a connection from a fresh DataStore, builds the SQL text from its filter
' arguments and executes it. Dispose, also reached through Close, closes the reader, then the
' connection, then disposes the DataStore; a later Open does the same before reusing the object.
Imports System
Imports System.Data
Imports Deklarit.Data
Imports Deklarit.Utils.StringUtil
Imports Deklarit.Utils.NumericUtil
Imports Deklarit.Utils.DateUtil  
Imports Resources

Public Class ProductViewDataReader
    Implements IDisposable

    Dim scmdbuf As String
    Dim sWhereString As String
    Private m_Disposed As Boolean
    Dim dsDefault As DataStore
    Dim connDefault As ReadWriteConnection
    Dim cmProductSelect3 As ReadWriteCommand
    Dim ProductSelect3 As IDataReader

    public sub New()
    end sub

   ''' <summary>
   ''' Dispose first releases whatever an earlier Open left open; Initialize then clears m_Disposed
   ''' so the next Dispose runs again.
   ''' </summary>
   private sub init_reader()
      Dispose()
      Initialize()
      dsDefault = new DataStore(new SqlServerHandler, Configuration.ConnectionString)
        m_Disposed = False
    end sub

    public function Open(strProductPLUCode as String, lngProductEANBarcode as Long, strProductDescription as String, strProductAccountingCode as String, blnInactive as Boolean, intProductType as Integer) as IDataReader

      init_reader()
    connDefault = dsDefault.GetReadWriteConnection()
        scmdbuf = "SELECT T1.[ProductID], T1.[ProductPLUCode], T1.[ProductEANBarcode], T1.[ProductAccountingCode], T1.[ProductDescription], T2.[CompanyTypeDesc], T5.[ProductType], T3.[ProductAreaDescription], T4.[ProductGroupDescription], T1.[CyhperType], T1.[ProductTypeID], T1.[ProductPackagingID], T6.[ProductPackaging], T1.[ProductPrice], T1.[ProductWeightBased], T1.[ProductInactive], T1.[CompanyTypeID], T1.[ProductAreaID], T1.[ProductGroupID] FROM ((((([Product] T1 LEFT JOIN [CompanyType] T2 ON T2.[CompanyTypeID] = T1.[CompanyTypeID]) LEFT JOIN [ProductArea] T3 ON T3.[ProductAreaID] = T1.[ProductAreaID]) LEFT JOIN [ProductGroup] T4 ON T4.[ProductGroupID] = T1.[ProductGroupID]) INNER JOIN [ProductType] T5 ON T5.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [ProductPackaging] T6 ON T6.[ProductPackagingID] = T1.[ProductPackagingID])"
        ' The inactive flag is always applied, so one call returns only active or only inactive
        ' products.
        scmdbuf = scmdbuf + " WHERE (T1.[ProductInactive] = " & CStr(IIf(blnInactive, "1", "0")) & ")"
        sWhereString = ""
        ' An empty string or a zero number adds no filter, and string arguments must not be
        ' Nothing since Length is read directly. Quotes are doubled before embedding; for example
        ' PLU "AB " becomes "AB" plus fourteen "%" and is wrapped in "%" for a contains match.
        If strProductPLUCode.Length<>0 Then sWhereString = sWhereString & " and (T1.[ProductPLUCode] like '%' + '" & PadRight(RTrim(StringReplace(strProductPLUCode, "'", "''")), 16, "%") & "' + '%')"
        If lngProductEANBarcode<>0 Then sWhereString = sWhereString & " and (T1.[ProductEANBarcode] = " & lngProductEANBarcode.ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"
        If strProductDescription.Length<>0 Then sWhereString = sWhereString & " and (T1.[ProductDescription] like '%' + '" & PadRight(RTrim(StringReplace(strProductDescription, "'", "''")), 500, "%") & "' + '%')"
        ' No leading "%" here, so the accounting code matches as a prefix.
        If strProductAccountingCode.Length<>0 Then sWhereString = sWhereString & " and (T1.[ProductAccountingCode] like '" & PadRight(RTrim(StringReplace(strProductAccountingCode, "'", "''")), 20, "%") & "')"
        If intProductType<>0 Then sWhereString = sWhereString & " and (T1.[ProductTypeID] = " & intProductType.ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"
        scmdbuf = scmdbuf & sWhereString
        scmdbuf = If(scmdbuf,"")
        cmProductSelect3 = connDefault.GetCommand(scmdbuf, False)
        cmProductSelect3.ErrorMask = ErrorMask.DeadlockReturnsMinusOne
        ' CloseConnection ties the connection to the reader, so closing the reader also closes it.
        ProductSelect3 = cmProductSelect3.ExecuteReader(CommandBehavior.CloseConnection)
        Return ProductSelect3
    end function
         
    public sub Dispose() Implements System.IDisposable.Dispose
        ' The flag makes repeated calls do nothing, and the nested Finally blocks still close the
        ' connection and run Cleanup if an earlier close throws.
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
    end sub

	public sub Close()
		Dispose()
	end sub

    protected sub Cleanup()
        If dsDefault IsNot Nothing Then dsDefault.Dispose()
    end sub

    private sub Initialize()
        m_Disposed = False
        scmdbuf = ""
        sWhereString = ""
    end sub

End Class
