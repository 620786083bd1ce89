''' <summary>
''' Holds one reader at a time. Each Open method returns a reader whose connection closes along with
''' it, and Dispose or Close releases the reader, connection and datastore.
''' </summary>
Public Class OrderTemplatesDataReader
	Implements IDisposable 

'Specify a command to return records
'WARNING: Changes to this subroutine may be lost if it is regenerated.

    'Declarations.
    Dim m_Disposed As Boolean
    Dim dsDefault As Deklarit.Data.DataStore
    Dim connDefault As Deklarit.Data.ReadWriteConnection
    Dim cmOrderTemplatesSelect6 As Deklarit.Data.ReadWriteCommand
    Dim OrderTemplatesSelect6 As IDataReader


    Private Sub init_reader()
        'Purpose: Create required objects.
       
        'Release the reader of an earlier Open.
        If dsDefault IsNot Nothing Then Dispose()

        'Initialize variables.
        Initialize()

        'Create datastore.
        dsDefault = New Deklarit.Data.DataStore(New Deklarit.Data.SqlServerHandler, Configuration.ConnectionString)


        'Set initial values.
        m_Disposed = False

    End Sub
	
    ''' <summary>
    ''' Returns every template ordered by ID. The LEFT JOIN keeps templates with no matching
    ''' company, and their CompanyName is DBNull.
    ''' </summary>
    Public Function Open() As IDataReader 
        'Purpose: Open a data reader.

        init_reader()

        'Create connection.
        connDefault = dsDefault.GetReadWriteConnection()

        'Create new command object for db operations.
        cmOrderTemplatesSelect6 = connDefault.GetCommand("SELECT T1.[OrderTemplateID], T1.[OrderTemplateDescription], T2.[CompanyName], T1.[OrderTemplateActive], T1.[CompanyID] FROM ([OrderTemplates] T1 LEFT JOIN [Company] T2 ON T2.[CompanyID] = T1.[CompanyID]) ORDER BY T1.[OrderTemplateID] ", false)
    

        	

        'Execute the command.
        OrderTemplatesSelect6 = cmOrderTemplatesSelect6.ExecuteReader(CommandBehavior.CloseConnection)
        ' CloseConnection ties the connection to the returned reader, so closing the reader also
        ' closes the connection.
        Return OrderTemplatesSelect6

    End Function
	
	Public Function OpenByOrderTemplateID(ByVal orderTemplateID As Int32) As IDataReader 
        'Purpose: Open a filtered (for parent) or else a general data reader.

        init_reader()

        'Create connection.
        connDefault = dsDefault.GetReadWriteConnection()

        'Create new command object for db operations.
        cmOrderTemplatesSelect6 = connDefault.GetCommand("SELECT T1.[OrderTemplateID], T1.[OrderTemplateDescription], T2.[CompanyName], T1.[OrderTemplateActive], T1.[CompanyID] FROM ([OrderTemplates] T1 LEFT JOIN [Company] T2 ON T2.[CompanyID] = T1.[CompanyID]) WHERE T1.[OrderTemplateID] = @OrderTemplateID ORDER BY T1.[OrderTemplateID] ", false)
    

        	'Set command parameter values.
        If cmOrderTemplatesSelect6.IDbCommand.Parameters.Count = 0 Then
            ' Added only when the command has no parameters yet, so the value set below goes to
            ' index 0.
            cmOrderTemplatesSelect6.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@OrderTemplateID", SqlDbType.Int))
        End If
 		cmOrderTemplatesSelect6.SetParameter(0, orderTemplateID) 

        'Execute the command.
        OrderTemplatesSelect6 = cmOrderTemplatesSelect6.ExecuteReader(CommandBehavior.CloseConnection)
        Return OrderTemplatesSelect6

    End Function
	
	 ''' <summary>
	 ''' Returns one company's templates ordered by template ID. A company with none gives a reader
	 ''' with no rows.
	 ''' </summary>
	 Public Function OpenByCompanyID(ByVal companyID As Int32) As IDataReader 
        'Purpose: Open a filtered (for parent) or else a general data reader.

        init_reader()

        'Create connection.
        connDefault = dsDefault.GetReadWriteConnection()

        'Create new command object for db operations.
        cmOrderTemplatesSelect6 = connDefault.GetCommand("SELECT T1.[OrderTemplateID], T1.[OrderTemplateDescription], T2.[CompanyName], T1.[OrderTemplateActive], T1.[CompanyID] FROM ([OrderTemplates] T1 LEFT JOIN [Company] T2 ON T2.[CompanyID] = T1.[CompanyID]) WHERE T1.[CompanyID] = @CompanyID ORDER BY T1.[OrderTemplateID] ", false)
    

        	'Set command parameter values.
        If cmOrderTemplatesSelect6.IDbCommand.Parameters.Count = 0 Then
            cmOrderTemplatesSelect6.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@CompanyID", SqlDbType.Int))
        End If
 		cmOrderTemplatesSelect6.SetParameter(0, companyID) 

        'Execute the command.
        OrderTemplatesSelect6 = cmOrderTemplatesSelect6.ExecuteReader(CommandBehavior.CloseConnection)
        Return OrderTemplatesSelect6

    End Function
	
    Public Sub Dispose() Implements IDisposable.Dispose
        'Purpose: Dispose of reader.

        If Not m_Disposed Then

            ' Set before anything is closed, so a second Dispose or Close does nothing.
            m_Disposed = True

            ' Nested Try/Finally so the connection close and Cleanup still run if closing the
            ' reader throws.
            Try

                If OrderTemplatesSelect6 IsNot Nothing Then OrderTemplatesSelect6.Close()

            Finally

                Try

                    If connDefault IsNot Nothing Then connDefault.Close()

                Finally

                    'Cleanup object state.
                    Cleanup()

                End Try

            End Try

        End If

    End Sub
	
	Public Sub Close()
		
		' Close and Dispose share one release path.
		Dispose()
		
	End Sub

    Protected Sub Cleanup()
        'Purpose: Perform object "clean-up" prior to destruction.

        'Dispose of the Datastore.
        If dsDefault IsNot Nothing Then dsDefault.Dispose()


    End Sub

    Private Sub Initialize()
        'Purpose: Initialize values for the DataReader object.

        m_Disposed = False

    End Sub

End Class
