''' <summary>
''' Reads credit rows joined to their order, either all of them or filtered by credit, approver
''' or order. Each Open method creates its own store, connection and reader. The caller must
''' call Close or Dispose when done reading to release them.
''' </summary>
Public Class CreditsDataReader
  Implements System.IDisposable

    #Region "SchemaDefinition"
    ' <SchemaDefinition>
    ' <IsResultDeterministic>True</IsResultDeterministic>
    ' <ConnectionString>Configuration.ConnectionString</ConnectionString>
    ' <DbmsName>SqlServer</DbmsName>
    ' <Owner></Owner>
    ' <ProcedureDefinition>SELECT T1.[CreditID], T1.[RequestedDate], T1.[CustomerReference], T1.[Imported], T1.[Comment], T1.[CreditApproved], T1.[OrderID], T2.[CompanyID], T2.[CreditReasonID], T1.[ApprovedByID] AS ApprovedByID FROM ([Credits] T1 LEFT JOIN [Orders] T2 ON T2.[OrderID] = T1.[OrderID]) ORDER BY T1.[CreditID] </ProcedureDefinition>
    ' <BasedOnTable>
    ' </BasedOnTable>
    ' <ProcedureColumns>
    ' <Column Name="CreditID" DbName="CreditID" AllowDBNull="False" Caption="CreditID" Direction="InputOutput" Length="4" DbType="Int32" DefaultValue="" Overload="-1" />
    ' <Column Name="RequestedDate" DbName="RequestedDate" AllowDBNull="False" Caption="RequestedDate" Direction="InputOutput" Length="8" DbType="DateTime" DefaultValue="" Overload="-1" />
    ' <Column Name="CustomerReference" DbName="CustomerReference" AllowDBNull="False" Caption="CustomerReference" Direction="InputOutput" Length="256" DbType="String" DefaultValue="" Overload="-1" />
    ' <Column Name="Imported" DbName="Imported" AllowDBNull="False" Caption="Imported" Direction="InputOutput" Length="1" DbType="Boolean" DefaultValue="false" Overload="-1" />
    ' <Column Name="Comment" DbName="Comment" AllowDBNull="True" Caption="Comment" Direction="InputOutput" Length="256" DbType="String" DefaultValue="" Overload="-1" />
    ' <Column Name="CreditApproved" DbName="CreditApproved" AllowDBNull="False" Caption="CreditApproved" Direction="InputOutput" Length="1" DbType="Boolean" DefaultValue="" Overload="-1" />
    ' <Column Name="OrderID" DbName="OrderID" AllowDBNull="False" Caption="OrderID" Direction="InputOutput" Length="4" DbType="Int32" DefaultValue="" Overload="-1" />
    ' <Column Name="CompanyID" DbName="CompanyID" AllowDBNull="False" Caption="CompanyID" Direction="InputOutput" Length="4" DbType="Int32" DefaultValue="" Overload="-1" />
    ' <Column Name="CreditReasonID" DbName="CreditReasonID" AllowDBNull="False" Caption="CreditReasonID" Direction="InputOutput" Length="4" DbType="Int32" DefaultValue="" Overload="-1" />
    ' <Column Name="ApprovedByID" DbName="" AllowDBNull="False" Caption="ApprovedByID" Direction="InputOutput" Length="4" DbType="Int32" DefaultValue="" Overload="-1" />
    ' </ProcedureColumns>
    ' <ProcedureParameters>
    ' </ProcedureParameters>
    ' </SchemaDefinition>
    #End Region

    Private Sub init_reader()
        If dsDefault IsNot Nothing Then Dispose()
        Initialize()
        dsDefault = New Deklarit.Data.DataStore(New Deklarit.Data.SqlServerHandler(), Configuration.ConnectionString)
        '"Configuration" sted istedet for "NamespaceName.My.MyApplication"
        '> fjerner namespace navn fra referencer til config
        '> sørger for at funktionen kan flyttes uden at miste compilability
        
        m_Disposed = False
    End Sub


 Public Function Open() As System.Data.IDataReader
init_reader()
        connDefault = dsDefault.GetReadWriteConnection()
        ' The LEFT JOIN keeps credits whose OrderID has no row in Orders. For those rows,
        ' CompanyID and CreditReasonID come back as DBNull. All four queries return the same
        ' ten columns in the same order, so a reader read by ordinal works for any of them,
        ' with CreditID at 0 and ApprovedByID at 9.
        cmCreditsSelect6 = connDefault.GetCommand("SELECT T1.[CreditID], T1.[RequestedDate], T1.[CustomerReference], T1.[Imported], T1.[Comment], T1.[CreditApproved], T1.[OrderID], T2.[CompanyID], T2.[CreditReasonID], T1.[ApprovedByID] AS ApprovedByID FROM ([Credits] T1 LEFT JOIN [Orders] T2 ON T2.[OrderID] = T1.[OrderID]) ORDER BY T1.[CreditID] ", false)
        ' CloseConnection ties the connection to the reader, so closing the returned reader
        ' also closes the connection.
        CreditsSelect6 = cmCreditsSelect6.ExecuteReader(CommandBehavior.CloseConnection)
Return CreditsSelect6
    End Function

			
    Public Function OpenByCreditID(ByVal creditID As Integer) As System.Data.IDataReader
init_reader()
connDefault = dsDefault.GetReadWriteConnection()
        cmCreditsSelect6 = connDefault.GetCommand("SELECT T1.[CreditID], T1.[RequestedDate], T1.[CustomerReference], T1.[Imported], T1.[Comment], T1.[CreditApproved], T1.[OrderID], T2.[CompanyID], T2.[CreditReasonID], T1.[ApprovedByID] AS ApprovedByID FROM ([Credits] T1 LEFT JOIN [Orders] T2 ON T2.[OrderID] = T1.[OrderID]) WHERE T1.[CreditID] = @CreditID ORDER BY T1.[CreditID] ", false)
        ' The parameter is added only when the command has none. This keeps exactly one
        ' parameter at index 0, which SetParameter(0, ...) below relies on.
        If cmCreditsSelect6.IDbCommand.Parameters.Count() = 0 Then
           	cmCreditsSelect6.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CreditID", SqlDbType.Int))
        End If
        ' The value is sent as an Int parameter rather than joined into the SQL text.
        cmCreditsSelect6.SetParameter(0, creditID)
        CreditsSelect6 = cmCreditsSelect6.ExecuteReader(CommandBehavior.CloseConnection)
Return CreditsSelect6
    End Function

			
    Public Function OpenByApprovedByID(ByVal approvedByID As Integer) As System.Data.IDataReader
init_reader()
connDefault = dsDefault.GetReadWriteConnection()
        cmCreditsSelect6 = connDefault.GetCommand("SELECT T1.[CreditID], T1.[RequestedDate], T1.[CustomerReference], T1.[Imported], T1.[Comment], T1.[CreditApproved], T1.[OrderID], T2.[CompanyID], T2.[CreditReasonID], T1.[ApprovedByID] AS ApprovedByID FROM ([Credits] T1 LEFT JOIN [Orders] T2 ON T2.[OrderID] = T1.[OrderID]) WHERE T1.[ApprovedByID] = @ApprovedByID ORDER BY T1.[CreditID] ", false)
        If cmCreditsSelect6.IDbCommand.Parameters.Count() = 0 Then
           	cmCreditsSelect6.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ApprovedByID", SqlDbType.Int))
        End If
        cmCreditsSelect6.SetParameter(0, approvedByID)
        CreditsSelect6 = cmCreditsSelect6.ExecuteReader(CommandBehavior.CloseConnection)
Return CreditsSelect6
    End Function

			
    Public Function OpenByOrderID(ByVal orderID As Integer) As System.Data.IDataReader
init_reader()
connDefault = dsDefault.GetReadWriteConnection()
        cmCreditsSelect6 = connDefault.GetCommand("SELECT T1.[CreditID], T1.[RequestedDate], T1.[CustomerReference], T1.[Imported], T1.[Comment], T1.[CreditApproved], T1.[OrderID], T2.[CompanyID], T2.[CreditReasonID], T1.[ApprovedByID] AS ApprovedByID FROM ([Credits] T1 LEFT JOIN [Orders] T2 ON T2.[OrderID] = T1.[OrderID]) WHERE T1.[OrderID] = @OrderID ORDER BY T1.[CreditID] ", false)
        If cmCreditsSelect6.IDbCommand.Parameters.Count() = 0 Then
           	cmCreditsSelect6.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@OrderID", SqlDbType.Int))
        End If
        cmCreditsSelect6.SetParameter(0, orderID)
        CreditsSelect6 = cmCreditsSelect6.ExecuteReader(CommandBehavior.CloseConnection)
Return CreditsSelect6
    End Function



#Region "Dispose Pattern"

''' <summary>
''' Releases the reader, then the connection, then the store. Calls after the first one do
''' nothing.
''' </summary>
Public Sub Dispose() Implements IDisposable.Dispose
  		If Not m_Disposed Then
m_Disposed = True 'True must be set before calling Cleanup (Recursive)
            Try
                ' The nested Finally blocks make the connection close and the store dispose
                ' still run if closing the reader throws.
                If CreditsSelect6 IsNot Nothing Then CreditsSelect6.Close()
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
    ''' Same as Dispose, so callers may use either, or both, without harm.
    ''' </summary>
    Public Sub Close()
        Dispose()
    End Sub

''' <summary>
''' Runs last, after the reader and connection are closed, so the store is disposed only
''' once nothing uses it.
''' </summary>
Protected Sub Cleanup()
If dsDefault IsNot Nothing Then dsDefault.Dispose()
End Sub

Private m_Disposed As Boolean

''' <summary>
''' Clears the flag so a Dispose after a new Open releases the new resources.
''' </summary>
Private Sub Initialize()
m_Disposed = False
End Sub


    ' This class should not be finalized
    ' This class does not have any Unmanaged Resources

    Private dsDefault As Deklarit.Data.DataStore
    Private connDefault As Deklarit.Data.ReadWriteConnection
    Private cmCreditsSelect6 As Deklarit.Data.ReadWriteCommand
    Private CreditsSelect6 As System.Data.IDataReader

#End Region

End Class
