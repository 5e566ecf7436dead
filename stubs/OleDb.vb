' Stand-in for System.Data.OleDb, which Mono does not implement ("OleDb is not implemented").
' A Jet database file (*.mdb) is an SQLite file at the same path here, opened through
' Mono.Data.Sqlite. The Jet database password in the connection string is NOT checked.
Imports System.Data.Common
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Private _connectionString As String
        Friend Inner As SqliteConnection

        Public Sub New(ByVal connectionString As String)
            _connectionString = connectionString
        End Sub

        Public ReadOnly Property State() As ConnectionState
            Get
                If Inner Is Nothing Then Return ConnectionState.Closed
                Return Inner.State
            End Get
        End Property

        ''' <summary>
        ''' Opens the file that Data Source names, a "\" taken as a folder separator. A missing file
        ''' fails, as with Jet: SQLite must not create it.
        ''' </summary>
        Public Sub Open()
            Dim builder As New DbConnectionStringBuilder
            builder.ConnectionString = _connectionString
            Dim file As String = CStr(builder("Data Source")).Trim.Replace("\"c, IO.Path.DirectorySeparatorChar)
            If Not IO.File.Exists(file) Then Throw New IO.FileNotFoundException("Could not find file '" & file & "'.", file)
            Inner = New SqliteConnection("Data Source=" & file & ";FailIfMissing=True")
            Inner.Open()
        End Sub

        Public Sub Close()
            If Inner IsNot Nothing Then Inner.Close()
        End Sub

        Public Function BeginTransaction() As IDbTransaction
            Return Inner.BeginTransaction()
        End Function
    End Class

    Public Class OleDbCommand
        Friend Inner As SqliteCommand

        Public Sub New(ByVal commandText As String, ByVal connection As OleDbConnection)
            Inner = New SqliteCommand(commandText, connection.Inner)
        End Sub

        Public WriteOnly Property Transaction() As IDbTransaction
            Set(ByVal value As IDbTransaction)
                Inner.Transaction = CType(value, SqliteTransaction)
            End Set
        End Property

        Public ReadOnly Property Parameters() As SqliteParameterCollection
            Get
                Return Inner.Parameters
            End Get
        End Property

        Public Function ExecuteNonQuery() As Integer
            Return Inner.ExecuteNonQuery()
        End Function
    End Class

    Public Class OleDbDataAdapter
        Private _adapter As SqliteDataAdapter

        Public Sub New(ByVal selectCommand As OleDbCommand)
            _adapter = New SqliteDataAdapter(selectCommand.Inner)
        End Sub

        Public Sub New(ByVal selectCommandText As String, ByVal connection As OleDbConnection)
            Me.New(New OleDbCommand(selectCommandText, connection))
        End Sub

        Public Function Fill(ByVal dataSet As DataSet) As Integer
            Return _adapter.Fill(dataSet)
        End Function

        Public Function Fill(ByVal dataTable As DataTable) As Integer
            Return _adapter.Fill(dataTable)
        End Function
    End Class

End Namespace
