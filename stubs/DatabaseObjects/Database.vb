' Stands in for the DatabaseObjects library and the Access engine (see the README): the database, its one
' connection and its transactions. The Access file named in the connection string is opened as a SQLite
' file through Mono.Data.Sqlite, and created when it is absent.
Imports System.Data.Common
Imports Mono.Data.Sqlite
Imports DatabaseObjects.SQL

''' <summary>
''' One database file with one connection, opened by Connection.Start and closed by the last Finished.
''' </summary>
Public Class Database

    Public Enum ConnectionType
        MicrosoftAccess
    End Enum

    Private pobjConnection As SqliteConnection
    Private pobjConnectionController As ConnectionController
    Private pobjTransactions As TransactionsController

    ''' <summary>
    ''' Takes the file from the connection string's Data Source; backslashes become the platform's separator.
    ''' </summary>
    Public Sub New(ByVal strConnectionString As String, ByVal eConnectionType As ConnectionType)
        Dim objBuilder As New DbConnectionStringBuilder
        objBuilder.ConnectionString = strConnectionString
        Dim strFile As String = CStr(objBuilder("Data Source"))
        If IO.Path.DirectorySeparatorChar <> "\"c Then strFile = strFile.Replace("\"c, IO.Path.DirectorySeparatorChar)

        Dim objSqliteBuilder As New DbConnectionStringBuilder
        objSqliteBuilder("Data Source") = strFile
        objSqliteBuilder("Version") = 3
        pobjConnection = New SqliteConnection(objSqliteBuilder.ConnectionString)
        pobjConnectionController = New ConnectionController(Me)
        pobjTransactions = New TransactionsController(Me)
    End Sub

    Public ReadOnly Property Connection() As ConnectionController
        Get
            Return pobjConnectionController
        End Get
    End Property

    Public ReadOnly Property Transactions() As TransactionsController
        Get
            Return pobjTransactions
        End Get
    End Property

    Friend ReadOnly Property SqliteConnection() As SqliteConnection
        Get
            Return pobjConnection
        End Get
    End Property

    ''' <summary>
    ''' Builds a command for the statement on the connection, inside the open transaction if there is one.
    ''' </summary>
    Friend Function CreateCommand(ByVal objStatement As SQLStatement) As SqliteCommand
        Dim objParameters As New List(Of Object)
        Dim objCommand As SqliteCommand = pobjConnection.CreateCommand()
        objCommand.CommandText = objStatement.SQL(objParameters)
        objCommand.Transaction = pobjTransactions.Transaction

        For intIndex As Integer = 0 To objParameters.Count - 1
            Dim objValue As Object = objParameters(intIndex)
            If objValue Is Nothing Then
                objValue = DBNull.Value
            ElseIf TypeOf objValue Is [Enum] Then
                objValue = Convert.ToInt64(objValue)
            ElseIf TypeOf objValue Is Char Then
                objValue = objValue.ToString()
            End If
            objCommand.Parameters.Add(New SqliteParameter("@p" & intIndex, objValue))
        Next

        Return objCommand
    End Function

    ''' <summary>
    ''' Runs an insert and returns the value the database assigned to the row's auto-incrementing field.
    ''' </summary>
    Friend Function ExecuteInsert(ByVal objInsert As SQLInsert) As Object
        pobjConnectionController.Start()
        Try
            Using objCommand As SqliteCommand = CreateCommand(objInsert)
                objCommand.ExecuteNonQuery()
            End Using
            Using objCommand As SqliteCommand = pobjConnection.CreateCommand()
                objCommand.CommandText = "SELECT last_insert_rowid()"
                Return objCommand.ExecuteScalar()
            End Using
        Finally
            pobjConnectionController.Finished()
        End Try
    End Function

End Class

''' <summary>
''' Opens and closes the database's one connection and runs statements on it.
''' </summary>
Public Class ConnectionController
    Private pobjDatabase As Database
    Private pintStarted As Integer

    Friend Sub New(ByVal objDatabase As Database)
        pobjDatabase = objDatabase
    End Sub

    ''' <summary>
    ''' Opens the connection on the first call; each Start is matched by a Finished.
    ''' </summary>
    Public Sub Start()
        If pintStarted = 0 AndAlso pobjDatabase.SqliteConnection.State <> ConnectionState.Open Then pobjDatabase.SqliteConnection.Open()
        pintStarted += 1
    End Sub

    ''' <summary>
    ''' Closes the connection when the last Start is finished.
    ''' </summary>
    Public Sub Finished()
        If pintStarted = 0 Then Return
        pintStarted -= 1
        If pintStarted = 0 Then pobjDatabase.SqliteConnection.Close()
    End Sub

    ''' <summary>
    ''' Runs a query and returns its reader. Without Start, the connection opens here and closes with the reader.
    ''' </summary>
    Public Function Execute(ByVal objStatement As SQLStatement) As IDataReader
        If pintStarted = 0 Then
            pobjDatabase.SqliteConnection.Open()
            Return pobjDatabase.CreateCommand(objStatement).ExecuteReader(CommandBehavior.CloseConnection)
        End If
        Return pobjDatabase.CreateCommand(objStatement).ExecuteReader()
    End Function

    ''' <summary>
    ''' Runs a statement and returns the number of rows it changed.
    ''' </summary>
    Public Function ExecuteNonQuery(ByVal objStatement As SQLStatement) As Integer
        Start()
        Try
            Using objCommand As SqliteCommand = pobjDatabase.CreateCommand(objStatement)
                Return objCommand.ExecuteNonQuery()
            End Using
        Finally
            Finished()
        End Try
    End Function

    ''' <summary>
    ''' Opens the connection, runs the statement and closes the connection again.
    ''' </summary>
    Public Function ExecuteNonQueryWithConnect(ByVal objStatement As SQLStatement) As Integer
        Return ExecuteNonQuery(objStatement)
    End Function
End Class

''' <summary>
''' The database's transaction. Begin may nest; the outermost Commit commits, and a Rollback at any depth
''' rolls back the whole transaction.
''' </summary>
Public Class TransactionsController
    Private pobjDatabase As Database
    Private pobjTransaction As SqliteTransaction
    Private pintDepth As Integer

    Friend Sub New(ByVal objDatabase As Database)
        pobjDatabase = objDatabase
    End Sub

    Friend ReadOnly Property Transaction() As SqliteTransaction
        Get
            Return pobjTransaction
        End Get
    End Property

    ''' <summary>
    ''' Starts the connection and, at the outermost level, a transaction on it.
    ''' </summary>
    Public Sub Begin()
        pobjDatabase.Connection.Start()
        If pintDepth = 0 Then pobjTransaction = pobjDatabase.SqliteConnection.BeginTransaction()
        pintDepth += 1
    End Sub

    Public Sub Commit()
        [End](True)
    End Sub

    Public Sub Rollback()
        [End](False)
    End Sub

    Private Sub [End](ByVal bCommit As Boolean)
        If pintDepth = 0 Then Throw New InvalidOperationException("No transaction has begun")
        pintDepth -= 1
        If pobjTransaction IsNot Nothing AndAlso (pintDepth = 0 OrElse Not bCommit) Then
            If bCommit Then pobjTransaction.Commit() Else pobjTransaction.Rollback()
            pobjTransaction.Dispose()
            pobjTransaction = Nothing
        End If
        pobjDatabase.Connection.Finished()
    End Sub

    ''' <summary>
    ''' Runs a statement inside the transaction.
    ''' </summary>
    Public Function ExecuteNonQuery(ByVal objStatement As SQLStatement) As Integer
        Return pobjDatabase.Connection.ExecuteNonQuery(objStatement)
    End Function
End Class

''' <summary>
''' Begins a transaction on the database; Complete commits it on Dispose, and Dispose without Complete rolls it back.
''' </summary>
Public Class LocalTransactionScope
    Implements IDisposable

    Private pobjDatabase As Database
    Private pbCompleted As Boolean
    Private pbDisposed As Boolean

    Public Sub New(ByVal objDatabase As Database)
        pobjDatabase = objDatabase
        pobjDatabase.Transactions.Begin()
    End Sub

    Public Sub Complete()
        pbCompleted = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If pbDisposed Then Return
        pbDisposed = True
        If pbCompleted Then pobjDatabase.Transactions.Commit() Else pobjDatabase.Transactions.Rollback()
    End Sub
End Class
