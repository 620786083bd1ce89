Imports Deklarit.Data
Imports Deklarit.Utils
Imports System.Data


''' <summary>
''' Builds and runs one Product search per Open. The caller reads the returned reader, then calls
''' Close or Dispose here to release the reader, the connection and the DataStore.
''' </summary>
Public Class ProductSearchViewDataReader
    Implements IDisposable


    Private scmdbuf As String, sWhereString As String
    Private m_Disposed As Boolean

    Private dsDefault As DataStore
    Private connDefault As ReadWriteConnection
    Private cmProductSelect3 As ReadWriteCommand
    Private ProductSelect3 As IDataReader

    '------------------------------------------------------------------------------
    ' Method        : Public Sub New
    '
    ' Description   : Creates a new reader for the Product search.
    '------------------------------------------------------------------------------
    '==========================================================================================================
    ' CLASS METHODS/CONSTRUCTOR
    '
    Public Sub New()
        MyBase.new()
    End Sub
    '==========================================================================================================

    '------------------------------------------------------------------------------
    ' Method        : init_reader
    '
    ' Description   : This method is responsible for the initialization of the DataStore
    '                 of the ProductSearchViewDataReader.
    '------------------------------------------------------------------------------
    Private Sub init_reader()
        ' The DataStore, connection and reader of an earlier Open are released first.
        Dispose()
        Initialize()

        ' Open creates a new DataStore on every call, which Cleanup releases.
        dsDefault = New DataStore(New SqlServerHandler, Configuration.ConnectionString)
        m_Disposed = False
    End Sub

    '------------------------------------------------------------------------------
    ' Method        : Public Function Open
    '
    ' Description   : This method is responsible for the retrieval of the records
    '                 in the Product table that match the given filters.
    '                 Empty or zero filters are ignored.
    ' Returns       : Returns the matching Product records
    '
    ' Parameters    : strProductPLUCode        - start of the PLU code
    '                 lngProductEANBarcode     - EAN barcode
    '                 strProductAccountingCode - text contained in the accounting code
    '------------------------------------------------------------------------------
    Public Function Open(ByVal strProductPLUCode As String, _
                        ByVal lngProductEANBarcode As Long, _
                        ByVal strProductAccountingCode As String _
                        ) As IDataReader
        '==========================================================================================================
        ' CLASS METHODS
        '
        init_reader()

        connDefault = dsDefault.GetReadWriteConnection()

        ' Both joins are inner joins, so a product with no matching packaging or type row is left
        ' out of the results.
        scmdbuf = "SELECT " & "T1.[ProductID], " & _
                    "T1.[ProductPLUCode], " & _
                    "T1.[ProductEANBarcode], " & _
                    "T1.[ProductAccountingCode], " & _
                    "T1.[ProductTypeID], " & _
                    "T3.[ProductType], " & _
                    "T1.[ProductDescription], " & _
                    "T1.[ProductPackagingID], " & _
                    "T2.[ProductPackaging], " & _
                    "T1.[ProductInactive], " & _
                    "T1.[ProductPrice], " & _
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
                    "T1.[ProductWeightBased] " & _
                    "FROM (([Product] T1 " & _
                    "INNER JOIN [ProductPackaging] T2 ON T2.[ProductPackagingID] = T1.[ProductPackagingID]) " & _
                    "INNER JOIN [ProductType] T3 ON T3.[ProductTypeID] = T1.[ProductTypeID])"
        sWhereString = ""
        ' An empty string skips this filter. Passing Nothing throws here, so callers pass ""
        ' instead.
        If strProductPLUCode.Length <> 0 Then
            ' A non-empty WHERE text means an earlier filter was added, so this one needs " and "
            ' in front. PLU is the first filter, so this text is still empty here.
            If String.Compare("".TrimEnd(" "c), sWhereString.TrimEnd(" "c), False, System.Globalization.CultureInfo.CurrentCulture) <> 0 Then
                ' Quotes are doubled and trailing spaces trimmed. The code is then padded with %
                ' to 16 characters, so "123" becomes "123" plus 13 % signs and matches any PLU
                ' code starting with 123.
                sWhereString = sWhereString & " and " & "(T1.[ProductPLUCode] like '" & StringUtil.PadRight(StringUtil.RTrim(StringUtil.StringReplace(strProductPLUCode, "'", "''")), 16, "%") + "')"
            Else
                sWhereString = sWhereString & "T1.[ProductPLUCode] like '" & StringUtil.PadRight(StringUtil.RTrim(StringUtil.StringReplace(strProductPLUCode, "'", "''")), 16, "%") + "'"
            End If
        End If

        ' Zero means no barcode filter, so a barcode of 0 can never be searched for.
        If lngProductEANBarcode <> 0 Then
            If String.Compare("".TrimEnd(" "c), sWhereString.TrimEnd(" "c), False, System.Globalization.CultureInfo.CurrentCulture) <> 0 Then
                ' The barcode goes in as an unquoted numeric literal with no decimals, not as a
                ' LIKE pattern.
                sWhereString = sWhereString & " and " & "(T1.[ProductEANBarcode] = " + lngProductEANBarcode.ToString(System.Globalization.CultureInfo.InvariantCulture) + ")"
            Else
                sWhereString = sWhereString & "T1.[ProductEANBarcode] = " + lngProductEANBarcode.ToString(System.Globalization.CultureInfo.InvariantCulture)
            End If
        End If

        If strProductAccountingCode.Length <> 0 Then
            If String.Compare("".TrimEnd(" "c), sWhereString.TrimEnd(" "c), False, System.Globalization.CultureInfo.CurrentCulture) <> 0 Then
                ' The leading and trailing % make this a "contains" match. The value is padded
                ' with % to 20 characters, in the same way as the PLU code.
                sWhereString = sWhereString & " and " & "(T1.[ProductAccountingCode] like '%' + '" & StringUtil.PadRight(StringUtil.RTrim(StringUtil.StringReplace(strProductAccountingCode, "'", "''")), 20, "%") + "' + '%')"
            Else
                sWhereString = sWhereString & "T1.[ProductAccountingCode] like '%' + '" & StringUtil.PadRight(StringUtil.RTrim(StringUtil.StringReplace(strProductAccountingCode, "'", "''")), 20, "%") + "' + '%'"
            End If
        End If
        ' WHERE is added only when at least one filter was given. With all filters empty or zero,
        ' every product is returned.
        If String.Compare("".TrimEnd(" "c), sWhereString.TrimEnd(" "c), False, System.Globalization.CultureInfo.CurrentCulture) <> 0 Then
            scmdbuf = scmdbuf & " WHERE " & sWhereString
        End If
        scmdbuf = If(scmdbuf, "")
        '------------------------------------------------------------------------------------------------------

        cmProductSelect3 = connDefault.GetCommand(scmdbuf, False)
        cmProductSelect3.ErrorMask = ErrorMask.OnUnhandledException
        ' With CloseConnection, closing the returned reader also closes the connection.
        ProductSelect3 = cmProductSelect3.ExecuteReader(CommandBehavior.CloseConnection)

        Return ProductSelect3

    End Function


    '------------------------------------------------------------------------------
    ' Method        : Public Sub Dispose
    '
    ' Description   : This method is responsible for disposing of all resources held by this class.
    '------------------------------------------------------------------------------
    ' IDISPOSABLE
    '
    Public Sub Dispose() Implements IDisposable.Dispose
        ' The flag makes a second Dispose do nothing. Open clears the flag again through
        ' Initialize.
        If (Not m_Disposed) Then
            m_Disposed = True
            ' The nested Finally blocks still close the connection and dispose the DataStore when
            ' an earlier close throws.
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

    '------------------------------------------------------------------------------
    ' Method        : Public sub close
    '
    ' Description   : This method is responsible for closing the opened IDataReader.
    '------------------------------------------------------------------------------
    '==========================================================================================================
    ' IDATAREADER
    '
    Public Sub Close()
        ' Close and Dispose do the same work.
        Dispose()
    End Sub
    '==========================================================================================================


    '==========================================================================================================
    ' CLASS METHODS
    '
    '------------------------------------------------------------------------------
    ' Method        : Protected Sub Cleanup
    '
    ' Description   : This method is called when the instance is being disposed.
    '                 The datastore created in init_reader is disposed.
    '------------------------------------------------------------------------------
    Protected Sub Cleanup()
        If dsDefault IsNot Nothing Then dsDefault.Dispose()
    End Sub

    '------------------------------------------------------------------------------
    ' Method        : Private Sub Initialize
    '
    '------------------------------------------------------------------------------
    Private Sub Initialize()
        m_Disposed = False
        scmdbuf = ""
        sWhereString = ""
    End Sub


End Class
