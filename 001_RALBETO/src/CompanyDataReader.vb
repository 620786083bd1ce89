' Reads Company rows, each joined by LEFT JOIN to its suburb, company type, group and state names,
' and hands them back as a forward-only IDataReader ordered by CompanyID. Open returns every row,
' and each OpenBy method adds one WHERE filter on a key column, bound through a single typed
' parameter. Every Open path runs init_reader, takes a connection from a fresh DataStore, builds
' the command and executes it. The reader, command, connection and DataStore stay in fields, so
' Dispose, Close or the next Open can release them.
Option Explicit On

Imports Deklarit.Data
Imports System.Data.SqlClient
Imports System.Data
Imports System

''' <summary>
''' Opens one forward-only reader over Company rows joined to their lookup names. Each instance
''' tracks only the most recent reader, connection and DataStore. Each Open first closes the ones
''' of an earlier Open, so only one reader is open at a time.
''' </summary>
Public Class CompanyDataReader
	Implements IDisposable

	''' <summary>
	''' Dispose sets this True before closing anything, so later calls do nothing until init_reader
	''' clears it for the next Open.
	''' </summary>
	Private m_Disposed As Boolean


	''' <summary>
	''' Created anew by every Open with the SQL Server handler and the configured connection string.
	''' Cleanup disposes it.
	''' </summary>
	Private dsDefault As DataStore
	''' <summary>
	''' Taken from dsDefault by each Open. Dispose closes it explicitly even when closing the reader
	''' has already done so.
	''' </summary>
	Private connDefault As ReadWriteConnection
	Private cmCompanySelect6 As ReadWriteCommand
	''' <summary>
	''' The reader last returned to the caller. Dispose does not set these fields to Nothing, so
	''' they keep pointing at closed objects until the next Open replaces them.
	''' </summary>
	Private CompanySelect6 As IDataReader

	Public Sub New()
	End Sub

	''' <summary>
	''' Releases whatever the previous Open left open, then clears the flag and builds a new
	''' DataStore. On the first call every field is Nothing, so the Dispose step closes nothing and
	''' only sets the flag, which Initialize then resets.
	''' </summary>
	Private Sub init_reader()
		Dispose()
		Initialize()
		dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
		m_Disposed = False
	End Sub

	Public Function Open() As IDataReader
		init_reader()
		connDefault = dsDefault.GetReadWriteConnection()
		' The query returns 44 columns: CompanyID is ordinal 0 and StateID is ordinal 43. Because
		' every join is LEFT, SuburbName, SuburbPostcode, StateName, CompanyTypeDesc and GroupName
		' come back NULL when the Company row's key has no match. Reading fields by position
		' relies on this column order, and each OpenBy query repeats it exactly.
		cmCompanySelect6 = connDefault.GetCommand("SELECT T1.[CompanyID], T1.[CompanyTruckRunNo], T1.[CompanyDeliveryPriority], T1.[CompanyTerminalNo], T1.[CompanyPricingLevel], T1.[CompanyInactive], T1.[CompanyCreditDays], T1.[CompanyEntity], T1.[CompanyAddress], T1.[CompanyPostalAddress], T1.[CompanyWebsite], T1.[CompanyTel], T1.[CompanyFax], T1.[CompanyEmailAddress], T1.[CompanyCode], T1.[CompanyReferenceCode], T1.[CompanyNote], T1.[CompanyOrderNote], T1.[CompanySalesNote], T1.[CompanyStandingOrderNo], T1.[CompanyCustomText1], T1.[CompanyCustomText2], T1.[CompanyCustomText3], T1.[CompanyCustomText4], T1.[CompanyCustomText5], T1.[CompanyRebate], T1.[CompanyDiscount], T1.[CompanyStatus], T1.[HooksOnLoan], T1.[CompanyRequiresOrderNo], T1.[CompanyName], T2.[SuburbName], T2.[SuburbPostcode], T5.[StateName], T1.[CompanyPostcode], T1.[CompanyContact], T3.[CompanyTypeDesc], T4.[GroupName], T1.[CompanyEditDate], T1.[CompanyStandingOrderNoDate], T1.[SuburbID], T1.[CompanyTypeID], T1.[GroupID], T1.[StateID] FROM (((([Company] T1 LEFT JOIN [Suburb] T2 ON T2.[SuburbID] = T1.[SuburbID]) LEFT JOIN [CompanyType] T3 ON T3.[CompanyTypeID] = T1.[CompanyTypeID]) LEFT JOIN [Group] T4 ON T4.[GroupID] = T1.[GroupID]) LEFT JOIN [State] T5 ON T5.[StateID] = T1.[StateID]) ORDER BY T1.[CompanyID] ", False)
		' CloseConnection means closing the returned reader also closes its connection. The
		' DataStore stays alive until Dispose, Close or the next Open.
		CompanySelect6 = cmCompanySelect6.ExecuteReader(CommandBehavior.CloseConnection)
		Return CompanySelect6
	End Function
	''' <summary>
	''' Same query as Open with a filter on CompanyID. When no company has that ID, the reader
	''' yields no rows.
	''' </summary>
	Public Function OpenByCompanyID(companyID As Integer) As IDataReader
		init_reader()
		connDefault = dsDefault.GetReadWriteConnection()
		cmCompanySelect6 = connDefault.GetCommand("SELECT T1.[CompanyID], T1.[CompanyTruckRunNo], T1.[CompanyDeliveryPriority], T1.[CompanyTerminalNo], T1.[CompanyPricingLevel], T1.[CompanyInactive], T1.[CompanyCreditDays], T1.[CompanyEntity], T1.[CompanyAddress], T1.[CompanyPostalAddress], T1.[CompanyWebsite], T1.[CompanyTel], T1.[CompanyFax], T1.[CompanyEmailAddress], T1.[CompanyCode], T1.[CompanyReferenceCode], T1.[CompanyNote], T1.[CompanyOrderNote], T1.[CompanySalesNote], T1.[CompanyStandingOrderNo], T1.[CompanyCustomText1], T1.[CompanyCustomText2], T1.[CompanyCustomText3], T1.[CompanyCustomText4], T1.[CompanyCustomText5], T1.[CompanyRebate], T1.[CompanyDiscount], T1.[CompanyStatus], T1.[HooksOnLoan], T1.[CompanyRequiresOrderNo], T1.[CompanyName], T2.[SuburbName], T2.[SuburbPostcode], T5.[StateName], T1.[CompanyPostcode], T1.[CompanyContact], T3.[CompanyTypeDesc], T4.[GroupName], T1.[CompanyEditDate], T1.[CompanyStandingOrderNoDate], T1.[SuburbID], T1.[CompanyTypeID], T1.[GroupID], T1.[StateID] FROM (((([Company] T1 LEFT JOIN [Suburb] T2 ON T2.[SuburbID] = T1.[SuburbID]) LEFT JOIN [CompanyType] T3 ON T3.[CompanyTypeID] = T1.[CompanyTypeID]) LEFT JOIN [Group] T4 ON T4.[GroupID] = T1.[GroupID]) LEFT JOIN [State] T5 ON T5.[StateID] = T1.[StateID]) WHERE T1.[CompanyID] = @CompanyID ORDER BY T1.[CompanyID] ", False)
		' The parameter is added only when the command has none, so a command that already carries
		' one is not given a second. SetParameter at index 0 then fills whichever parameter sits
		' first.
		If CType(cmCompanySelect6, Command).IDbCommand.Parameters.Count = 0 Then
			CType(cmCompanySelect6, Command).IDbCommand.Parameters.Add(New SqlParameter("@CompanyID", SqlDbType.Int))
		End If

		' For example, OpenByCompanyID(17) binds 17 to @CompanyID, and the reader yields the row
		' whose CompanyID is 17, if there is one.
		CType (cmCompanySelect6, Command).SetParameter(0, companyID)
		CompanySelect6 = cmCompanySelect6.ExecuteReader(CommandBehavior.CloseConnection)
		Return CompanySelect6
	End Function
	''' <summary>
	''' Filters on Company.StateID rather than on the joined State row. The result may hold many
	''' rows, still ordered by CompanyID.
	''' </summary>
	Public Function OpenByStateID(stateID As Integer) As IDataReader
		init_reader()
		connDefault = dsDefault.GetReadWriteConnection()
		cmCompanySelect6 = connDefault.GetCommand("SELECT T1.[CompanyID], T1.[CompanyTruckRunNo], T1.[CompanyDeliveryPriority], T1.[CompanyTerminalNo], T1.[CompanyPricingLevel], T1.[CompanyInactive], T1.[CompanyCreditDays], T1.[CompanyEntity], T1.[CompanyAddress], T1.[CompanyPostalAddress], T1.[CompanyWebsite], T1.[CompanyTel], T1.[CompanyFax], T1.[CompanyEmailAddress], T1.[CompanyCode], T1.[CompanyReferenceCode], T1.[CompanyNote], T1.[CompanyOrderNote], T1.[CompanySalesNote], T1.[CompanyStandingOrderNo], T1.[CompanyCustomText1], T1.[CompanyCustomText2], T1.[CompanyCustomText3], T1.[CompanyCustomText4], T1.[CompanyCustomText5], T1.[CompanyRebate], T1.[CompanyDiscount], T1.[CompanyStatus], T1.[HooksOnLoan], T1.[CompanyRequiresOrderNo], T1.[CompanyName], T2.[SuburbName], T2.[SuburbPostcode], T5.[StateName], T1.[CompanyPostcode], T1.[CompanyContact], T3.[CompanyTypeDesc], T4.[GroupName], T1.[CompanyEditDate], T1.[CompanyStandingOrderNoDate], T1.[SuburbID], T1.[CompanyTypeID], T1.[GroupID], T1.[StateID] FROM (((([Company] T1 LEFT JOIN [Suburb] T2 ON T2.[SuburbID] = T1.[SuburbID]) LEFT JOIN [CompanyType] T3 ON T3.[CompanyTypeID] = T1.[CompanyTypeID]) LEFT JOIN [Group] T4 ON T4.[GroupID] = T1.[GroupID]) LEFT JOIN [State] T5 ON T5.[StateID] = T1.[StateID]) WHERE T1.[StateID] = @StateID ORDER BY T1.[CompanyID] ", False)
		If CType(cmCompanySelect6, Command).IDbCommand.Parameters.Count = 0 Then
			CType(cmCompanySelect6, Command).IDbCommand.Parameters.Add(New SqlParameter("@StateID", SqlDbType.Int))
		End If

		CType (cmCompanySelect6, Command).SetParameter(0, stateID)
		CompanySelect6 = cmCompanySelect6.ExecuteReader(CommandBehavior.CloseConnection)
		Return CompanySelect6
	End Function
	Public Function OpenByGroupID(groupID As Integer) As IDataReader
		init_reader()
		connDefault = dsDefault.GetReadWriteConnection()
		cmCompanySelect6 = connDefault.GetCommand("SELECT T1.[CompanyID], T1.[CompanyTruckRunNo], T1.[CompanyDeliveryPriority], T1.[CompanyTerminalNo], T1.[CompanyPricingLevel], T1.[CompanyInactive], T1.[CompanyCreditDays], T1.[CompanyEntity], T1.[CompanyAddress], T1.[CompanyPostalAddress], T1.[CompanyWebsite], T1.[CompanyTel], T1.[CompanyFax], T1.[CompanyEmailAddress], T1.[CompanyCode], T1.[CompanyReferenceCode], T1.[CompanyNote], T1.[CompanyOrderNote], T1.[CompanySalesNote], T1.[CompanyStandingOrderNo], T1.[CompanyCustomText1], T1.[CompanyCustomText2], T1.[CompanyCustomText3], T1.[CompanyCustomText4], T1.[CompanyCustomText5], T1.[CompanyRebate], T1.[CompanyDiscount], T1.[CompanyStatus], T1.[HooksOnLoan], T1.[CompanyRequiresOrderNo], T1.[CompanyName], T2.[SuburbName], T2.[SuburbPostcode], T5.[StateName], T1.[CompanyPostcode], T1.[CompanyContact], T3.[CompanyTypeDesc], T4.[GroupName], T1.[CompanyEditDate], T1.[CompanyStandingOrderNoDate], T1.[SuburbID], T1.[CompanyTypeID], T1.[GroupID], T1.[StateID] FROM (((([Company] T1 LEFT JOIN [Suburb] T2 ON T2.[SuburbID] = T1.[SuburbID]) LEFT JOIN [CompanyType] T3 ON T3.[CompanyTypeID] = T1.[CompanyTypeID]) LEFT JOIN [Group] T4 ON T4.[GroupID] = T1.[GroupID]) LEFT JOIN [State] T5 ON T5.[StateID] = T1.[StateID]) WHERE T1.[GroupID] = @GroupID ORDER BY T1.[CompanyID] ", False)
		If CType(cmCompanySelect6, Command).IDbCommand.Parameters.Count = 0 Then
			CType(cmCompanySelect6, Command).IDbCommand.Parameters.Add(New SqlParameter("@GroupID", SqlDbType.Int))
		End If

		CType (cmCompanySelect6, Command).SetParameter(0, groupID)
		CompanySelect6 = cmCompanySelect6.ExecuteReader(CommandBehavior.CloseConnection)
		Return CompanySelect6
	End Function
	''' <summary>
	''' Takes a Short and binds it as SmallInt to match the CompanyTypeID column. The other OpenBy
	''' methods pass Integer values as Int.
	''' </summary>
	Public Function OpenByCompanyTypeID(companyTypeID As Short) As IDataReader
		init_reader()
		connDefault = dsDefault.GetReadWriteConnection()
		cmCompanySelect6 = connDefault.GetCommand("SELECT T1.[CompanyID], T1.[CompanyTruckRunNo], T1.[CompanyDeliveryPriority], T1.[CompanyTerminalNo], T1.[CompanyPricingLevel], T1.[CompanyInactive], T1.[CompanyCreditDays], T1.[CompanyEntity], T1.[CompanyAddress], T1.[CompanyPostalAddress], T1.[CompanyWebsite], T1.[CompanyTel], T1.[CompanyFax], T1.[CompanyEmailAddress], T1.[CompanyCode], T1.[CompanyReferenceCode], T1.[CompanyNote], T1.[CompanyOrderNote], T1.[CompanySalesNote], T1.[CompanyStandingOrderNo], T1.[CompanyCustomText1], T1.[CompanyCustomText2], T1.[CompanyCustomText3], T1.[CompanyCustomText4], T1.[CompanyCustomText5], T1.[CompanyRebate], T1.[CompanyDiscount], T1.[CompanyStatus], T1.[HooksOnLoan], T1.[CompanyRequiresOrderNo], T1.[CompanyName], T2.[SuburbName], T2.[SuburbPostcode], T5.[StateName], T1.[CompanyPostcode], T1.[CompanyContact], T3.[CompanyTypeDesc], T4.[GroupName], T1.[CompanyEditDate], T1.[CompanyStandingOrderNoDate], T1.[SuburbID], T1.[CompanyTypeID], T1.[GroupID], T1.[StateID] FROM (((([Company] T1 LEFT JOIN [Suburb] T2 ON T2.[SuburbID] = T1.[SuburbID]) LEFT JOIN [CompanyType] T3 ON T3.[CompanyTypeID] = T1.[CompanyTypeID]) LEFT JOIN [Group] T4 ON T4.[GroupID] = T1.[GroupID]) LEFT JOIN [State] T5 ON T5.[StateID] = T1.[StateID]) WHERE T1.[CompanyTypeID] = @CompanyTypeID ORDER BY T1.[CompanyID] ", False)
		If CType(cmCompanySelect6, Command).IDbCommand.Parameters.Count = 0 Then
			CType(cmCompanySelect6, Command).IDbCommand.Parameters.Add(New SqlParameter("@CompanyTypeID", SqlDbType.SmallInt))
		End If

		CType (cmCompanySelect6, Command).SetParameter(0, companyTypeID)
		CompanySelect6 = cmCompanySelect6.ExecuteReader(CommandBehavior.CloseConnection)
		Return CompanySelect6
	End Function
	''' <summary>
	''' Filters on Company.SuburbID, with the same parameter handling as the other OpenBy methods.
	''' </summary>
	Public Function OpenBySuburbID(suburbID As Integer) As IDataReader
		init_reader()
		connDefault = dsDefault.GetReadWriteConnection()
		cmCompanySelect6 = connDefault.GetCommand("SELECT T1.[CompanyID], T1.[CompanyTruckRunNo], T1.[CompanyDeliveryPriority], T1.[CompanyTerminalNo], T1.[CompanyPricingLevel], T1.[CompanyInactive], T1.[CompanyCreditDays], T1.[CompanyEntity], T1.[CompanyAddress], T1.[CompanyPostalAddress], T1.[CompanyWebsite], T1.[CompanyTel], T1.[CompanyFax], T1.[CompanyEmailAddress], T1.[CompanyCode], T1.[CompanyReferenceCode], T1.[CompanyNote], T1.[CompanyOrderNote], T1.[CompanySalesNote], T1.[CompanyStandingOrderNo], T1.[CompanyCustomText1], T1.[CompanyCustomText2], T1.[CompanyCustomText3], T1.[CompanyCustomText4], T1.[CompanyCustomText5], T1.[CompanyRebate], T1.[CompanyDiscount], T1.[CompanyStatus], T1.[HooksOnLoan], T1.[CompanyRequiresOrderNo], T1.[CompanyName], T2.[SuburbName], T2.[SuburbPostcode], T5.[StateName], T1.[CompanyPostcode], T1.[CompanyContact], T3.[CompanyTypeDesc], T4.[GroupName], T1.[CompanyEditDate], T1.[CompanyStandingOrderNoDate], T1.[SuburbID], T1.[CompanyTypeID], T1.[GroupID], T1.[StateID] FROM (((([Company] T1 LEFT JOIN [Suburb] T2 ON T2.[SuburbID] = T1.[SuburbID]) LEFT JOIN [CompanyType] T3 ON T3.[CompanyTypeID] = T1.[CompanyTypeID]) LEFT JOIN [Group] T4 ON T4.[GroupID] = T1.[GroupID]) LEFT JOIN [State] T5 ON T5.[StateID] = T1.[StateID]) WHERE T1.[SuburbID] = @SuburbID ORDER BY T1.[CompanyID] ", False)
		If CType(cmCompanySelect6, Command).IDbCommand.Parameters.Count = 0 Then
			CType(cmCompanySelect6, Command).IDbCommand.Parameters.Add(New SqlParameter("@SuburbID", SqlDbType.Int))
		End If

		CType (cmCompanySelect6, Command).SetParameter(0, suburbID)
		CompanySelect6 = cmCompanySelect6.ExecuteReader(CommandBehavior.CloseConnection)
		Return CompanySelect6
	End Function
	''' <summary>
	''' The nested Try/Finally blocks run each release step even if an earlier one throws: the
	''' reader closes first, then the connection, then Cleanup disposes the DataStore. The flag is
	''' set before any of these, so a second call, or a Close after Dispose, returns at once.
	''' </summary>
	Public Sub Dispose() Implements IDisposable.Dispose
		If Not m_Disposed Then
			m_Disposed = True
			Try
						If CompanySelect6 IsNot Nothing Then CompanySelect6.Close()
			Finally
				Try
						If connDefault IsNot Nothing Then CType(connDefault, Connection).Close()
				Finally
					Cleanup()
				End Try
			End Try
		End If
	End Sub

	''' <summary>
	''' Same effect as Dispose. It releases the reader, the connection and the DataStore together,
	''' not just the reader.
	''' </summary>
	Public Sub Close()
		Dispose()
	End Sub

	''' <summary>
	''' The last release step of Dispose. dsDefault is Nothing only before the first Open, so the
	''' check matters only when Dispose runs on an instance that was never opened.
	''' </summary>
	Protected Sub Cleanup()
		If dsDefault IsNot Nothing Then dsDefault.Dispose()
	End Sub


	#Region "Auto-Generated"
	''' <summary>
	''' Called from init_reader right after Dispose, before the new DataStore exists. It clears the
	''' flag that Dispose has just set, so the next Dispose will release the new objects.
	''' </summary>
	Private Sub Initialize()
		m_Disposed = False
	End Sub
	#End Region
End Class
