' Runs one database transaction on a connection opened on demand, and stores it in the calling
' thread's named data slot "_Deklarit_Transaction" so other code on that thread can find it.
' Constructing begins the transaction, Commit or Rollback finish it, and Dispose clears the slot
' before disposing transaction and connection.
Imports Deklarit.Data

Imports System.Data
Imports System.Data.Odbc
Imports Microsoft.VisualBasic

Public Class DeklaritTransaction
    Implements IDeklaritTransaction


    Private m_Transaction As IDbTransaction
    Private m_Connection As IDbConnection

    Public Sub New(ByVal il As System.Data.IsolationLevel)
        Try
            m_Transaction = Connection.BeginTransaction(il)
        Catch
            ' If opening or beginning fails, any connection already created is disposed before
            ' rethrowing, and the thread slot is left unset.
            If m_Connection IsNot Nothing Then m_Connection.Dispose()
            Throw
        End Try
        System.Threading.Thread.SetData(System.Threading.Thread.GetNamedDataSlot("_Deklarit_Transaction"), m_Transaction)
    End Sub
    Public Sub New()
        m_Transaction = Connection.BeginTransaction()
        System.Threading.Thread.SetData(System.Threading.Thread.GetNamedDataSlot("_Deklarit_Transaction"), m_Transaction)
    End Sub
    Public Sub Dispose() Implements Deklarit.Data.IDeklaritTransaction.Dispose
        ' The slot is cleared first so code on this thread stops finding the transaction before it
        ' is disposed.
        System.Threading.Thread.SetData(System.Threading.Thread.GetNamedDataSlot("_Deklarit_Transaction"), Nothing)

        m_Transaction.Dispose()
        m_Connection.Dispose()
    End Sub
    Public ReadOnly Property IsolationLevel() As System.Data.IsolationLevel Implements Deklarit.Data.IDeklaritTransaction.IsolationLevel
        Get
            Return m_Transaction.IsolationLevel
        End Get
    End Property

    Public Sub Commit() Implements Deklarit.Data.IDeklaritTransaction.Commit
        m_Transaction.Commit()
    End Sub

    Public Sub Rollback() Implements Deklarit.Data.IDeklaritTransaction.Rollback
        m_Transaction.Rollback()
    End Sub


    Public ReadOnly Property Connection() As System.Data.IDbConnection Implements Deklarit.Data.IDeklaritTransaction.Connection
        Get
            ' The first access creates and opens the connection, and later calls reuse it.
            If m_Connection Is Nothing Then
                m_Connection = Configuration.GetConnection()
                m_Connection.Open()
            End If
            Return m_Connection
        End Get
    End Property
End Class
