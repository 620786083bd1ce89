''' <summary>
''' Builds one SQL Server query that lists orders joined with their employee, company, freight
''' company and location, filtered by the arguments to Open, and returns the open data reader. Each
''' Open first releases any reader, connection and data store left from an earlier call, then
''' creates a fresh data store from the configured connection string. The company-name and
''' checkout-date filters always apply, and every other filter is added only when its argument is
''' non-empty, true or non-zero. Callers read from the returned reader and then call Close or
''' Dispose, which releases the reader, then the connection, then the data store.
''' </summary>
Public Class OrderViewDataReader
   Implements IDisposable 
   Private scmdbuf As String
   Private GXt_char3 As String
   Private GXt_char4 As String
   Private sWhereString As String
   Dim dsDefault As Deklarit.Data.DataStore
   Dim connDefault As Deklarit.Data.ReadWriteConnection
   Dim cmOrdersSelect3 As Deklarit.Data.ReadWriteCommand
   Dim OrdersSelect3 As System.Data.IDataReader

   Private m_Disposed As [Boolean]

   ''' <summary>
   ''' Makes the object reusable: leftovers from an earlier Open are disposed only when a data store
   ''' exists, and the disposed flag is cleared so the next Dispose does its work again.
   ''' </summary>
   Private Sub init_reader()
      If dsDefault IsNot Nothing Then
         Dispose()
      End If
      Initialize()
      dsDefault = New Deklarit.Data.DataStore(New Deklarit.Data.SqlServerHandler(), Configuration.ConnectionString)
      m_Disposed = False
   End Sub
   Public Function Open(ByVal lngOrderID As Integer, ByVal strOrderNo As String, _
   ByVal strCompanyName As String, ByVal dteStartCheckoutDate As Date, _
   ByVal dteEndCheckoutDate As Date, ByVal blnUnpackaged As Boolean, _
   ByVal blnHalfPackaged As Boolean, ByVal blnPackaged As Boolean, _
   ByVal blnOrderInactive As Boolean, ByVal blnExported As Boolean, _
   ByVal blnReady As Boolean, ByVal intTruckRun As Short, ByVal strInvoiceNo As String, _
   ByVal intOrderLocation As Integer) As System.Data.IDataReader
      init_reader()
      connDefault = dsDefault.GetReadWriteConnection()
      scmdbuf = "SELECT T1.[OrderID], T2.[EmployeeFirstName], T2.[EmployeeLastName], T3.[CompanyName], T3.[CompanyTel], T1.[OrderNo], T1.[OrderDiscount], T1.[OrderedDate], " & _
      "T1.[OrderPackaged], T1.[OrderHalfPackaged], T1.[OrderCheckoutDate], T3.[CompanyTruckRunNo]," & _
      " T4.[FreightCompanyDescription], T5.[OrdersLocationDescription], T1.[OrderInactive], T1.[OrderReady], T1.[OrderExported], " & _
      "T1.[OrderPrinted], T1.[OrderAccountID], T1.[EmployeeID], T1.[CompanyID], T1.[FreightCompanyID], " & _
      "T1.[OrdersLocationID] FROM (((([Orders] T1 INNER JOIN [Employee] T2 ON T2.[EmployeeID] = " & _
      "T1.[EmployeeID]) LEFT JOIN [Company] T3 ON T3.[CompanyID] = T1.[CompanyID]) LEFT JOIN " & _
      "[FreightCompany] T4 ON T4.[FreightCompanyID] = T1.[FreightCompanyID]) LEFT JOIN " & _
      "[OrdersLocation] T5 ON T5.[OrdersLocationID] = T1.[OrdersLocationID])"
      ' Single quotes are doubled, trailing blanks trimmed and the text padded with % to 50
      ' characters, so "Ab" matches names starting with Ab and an empty name matches any name;
      ' orders with no company row never match, because LIKE on NULL is not true.
      scmdbuf = scmdbuf & " WHERE (T3.[CompanyName] like '" & Deklarit.Utils.StringUtil.PadRight(Deklarit.Utils.StringUtil.RTrim( _
       Deklarit.Utils.StringUtil.StringReplace(strCompanyName, "'", "''")), 50, "%") & "')"
      ' A date on or before 1753-01-01, the earliest SQL Server DATETIME, is replaced by that
      ' date; a later date is sent as text and converted with style 120.
      scmdbuf = scmdbuf & " and (T1.[OrderCheckoutDate] >= " & IIf(dteStartCheckoutDate > Deklarit.Utils.DateTimeUtil.YMDToD(1753, 1, 1), _
       "convert( DATETIME,'" & Deklarit.Utils.DateTimeUtil.TToC(dteStartCheckoutDate, 10, 8, 0, 0) & "',120)", _
       "convert( DATETIME, '17530101', 112 )") & " and T1.[OrderCheckoutDate] <= " & IIf(dteEndCheckoutDate > Deklarit.Utils.DateTimeUtil.YMDToD(1753, 1, 1), _
       "convert( DATETIME,'" & Deklarit.Utils.DateTimeUtil.TToC(dteEndCheckoutDate, 10, 8, 0, 0) & "',120)", _
       "convert( DATETIME, '17530101', 112 )") & ")"
      ' Optional filters collect here, and each adds an AND clause, so together they only narrow
      ' the result.
      sWhereString = ""
      If (strOrderNo.Length <> 0) Then
         ' Padding to 24 with % turns the order number into a prefix match.
         sWhereString = sWhereString & " and (T1.[OrderNo] like '" & Deklarit.Utils.StringUtil.PadRight(Deklarit.Utils.StringUtil.RTrim( _
             Deklarit.Utils.StringUtil.StringReplace(strOrderNo, "'", "''")), 24, "%") & "')"
      End If
      If (strInvoiceNo.Length <> 0) Then
         sWhereString = sWhereString & " and (T1.[OrderAccountID] like '" & Deklarit.Utils.StringUtil.PadRight(Deklarit.Utils.StringUtil.RTrim( _
             Deklarit.Utils.StringUtil.StringReplace(strInvoiceNo, "'", "''")), 50, "%") & "')"
      End If
      ' The package flags also combine with AND, so setting both blnUnpackaged and blnPackaged
      ' asks for OrderPackaged to be 0 and 1 at once and returns no rows.
      If blnUnpackaged Then
         sWhereString = sWhereString & " and (T1.[OrderPackaged] = 0 and T1.[OrderHalfPackaged] = 0)"
      End If
      If blnHalfPackaged Then
         sWhereString = sWhereString & " and (T1.[OrderHalfPackaged] = 1)"
      End If
      If blnPackaged Then
         sWhereString = sWhereString & " and (T1.[OrderPackaged] = 1)"
      End If
      If blnOrderInactive Then
         sWhereString = sWhereString & " and (T1.[OrderInactive] = 1)"
      End If
      If blnExported Then
         sWhereString = sWhereString & " and (T1.[OrderExported] = 1)"
      End If
      If blnReady Then
         sWhereString = sWhereString & " and (T1.[OrderReady] = 1)"
      End If
      ' Zero means no filter here, as it does for order location and order ID below.
      If intTruckRun <> 0 Then
         sWhereString = sWhereString & " and (T3.[CompanyTruckRunNo] = " & Deklarit.Utils.StringUtil.Str(CDec(intTruckRun), 2, 0) & ")"
      End If
      If intOrderLocation <> 0 Then
         sWhereString = sWhereString & " and (T1.[OrdersLocationID] = " & intOrderLocation.ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"
      End If
      If lngOrderID <> 0 Then
         sWhereString = sWhereString & " and (T1.[OrderID] = " & lngOrderID.ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"
      End If
      scmdbuf = scmdbuf & sWhereString
      scmdbuf = scmdbuf & ""
      cmOrdersSelect3 = connDefault.GetCommand(scmdbuf, False)
      cmOrdersSelect3.ErrorMask = Deklarit.Data.ErrorMask.DE_ABORT_ERROR_UNIQUE_VIOLATION
      ' With CloseConnection, closing the returned reader also closes the connection, and Dispose
      ' still closes both itself.
      OrdersSelect3 = cmOrdersSelect3.ExecuteReader(CommandBehavior.CloseConnection)
      Return OrdersSelect3
   End Function
   ''' <summary>
   ''' The flag makes repeat calls do nothing, and the nested Finally blocks still release the
   ''' connection and data store when closing the reader throws.
   ''' </summary>
   Public Sub Dispose() Implements IDisposable.Dispose
      If Not m_Disposed Then
         m_Disposed = True
         Try
            If OrdersSelect3 IsNot Nothing Then
               OrdersSelect3.Close()
            End If
         Finally
            Try
               If connDefault IsNot Nothing Then
                  connDefault.Close()
               End If
            Finally
               Cleanup()
            End Try
         End Try
      End If
   End Sub
   Public Sub Close()
      Dispose()
   End Sub
   ''' <summary>
   ''' The field is not cleared after disposal, so on the next Open init_reader still finds a data
   ''' store and runs Dispose first.
   ''' </summary>
   Protected Sub Cleanup()
      If dsDefault IsNot Nothing Then
         dsDefault.Dispose()
      End If
   End Sub
   Private Sub Initialize()
      m_Disposed = False
      scmdbuf = ""
      GXt_char3 = ""
      GXt_char4 = ""
      sWhereString = ""
   End Sub

End Class
