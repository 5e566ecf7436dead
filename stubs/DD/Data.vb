' Stand-in for the maker's data framework (DD.Data), which can't be had here: fields, commands and
' a database engine over System.Data.OleDb (itself a stand-in over SQLite, see stubs/OleDb.vb).
Imports System.Data.Common
Imports System.Data.OleDb

Namespace Global.DD.Data

    ''' <summary>
    ''' One column of a record: its name, type, whether it is part of the key, its size, and whether
    ''' its value changed since the record was loaded or saved.
    ''' </summary>
    Public MustInherit Class DataField
        Public Name As String
        Public DbType As DbType
        Public IsKey As Boolean
        Public Size As Integer
        Public IsDirty As Boolean

        Public MustOverride Property ObjectValue() As Object
    End Class

    Public Class DataField(Of T)
        Inherits DataField
        Private _value As T

        Public Sub New(ByVal name As String, ByVal dbType As DbType, ByVal defaultValue As T, ByVal isKey As Boolean, ByVal allowNull As Boolean, ByVal size As Integer)
            Me.Name = name
            Me.DbType = dbType
            Me.IsKey = isKey
            Me.Size = size
            _value = defaultValue
        End Sub

        Public Property Value() As T
            Get
                Return _value
            End Get
            Set(ByVal value As T)
                If Not Equals(_value, value) Then IsDirty = True
                _value = value
            End Set
        End Property

        ''' <summary>
        ''' Reads and writes the value as a database gives it: a null or a value that can't be
        ''' converted to T leaves the type's default.
        ''' </summary>
        Public Overrides Property ObjectValue() As Object
            Get
                Return _value
            End Get
            Set(ByVal value As Object)
                Try
                    _value = CType(Convert.ChangeType(value, GetType(T), Globalization.CultureInfo.InvariantCulture), T)
                Catch ex As Exception
                    _value = Nothing
                End Try
            End Set
        End Property
    End Class

    ''' <summary>
    ''' The add, update, delete, get and list commands of a record, each with its command type.
    ''' </summary>
    Public Class StoredProcedures
        Public ReadOnly Texts() As String
        Public ReadOnly Types() As CommandType

        Public Sub New(ByVal add As String, ByVal update As String, ByVal delete As String, ByVal [get] As String, ByVal list As String, ByVal addType As CommandType, ByVal updateType As CommandType, ByVal deleteType As CommandType, ByVal [getType] As CommandType, ByVal listType As CommandType)
            Texts = New String() {add, update, delete, [get], list}
            Types = New CommandType() {addType, updateType, deleteType, [getType], listType}
        End Sub
    End Class

    Public Class DBParameter
        Public Name As String
        Public DbType As DbType
        Public Value As Object
        Public Size As Integer
        Public Direction As ParameterDirection

        Public Sub New(ByVal name As String, ByVal dbType As DbType, ByVal value As Object, ByVal size As Integer, ByVal isNullable As Boolean, ByVal direction As ParameterDirection)
            Me.Name = name
            Me.DbType = dbType
            Me.Value = value
            Me.Size = size
            Me.Direction = direction
        End Sub
    End Class

    Public Class DBCommand
        Public Text As String
        Public CommandType As CommandType
        Public ReadOnly Parameters As New List(Of DBParameter)
    End Class

    Public MustInherit Class DBEngine
        Public Property ConnectionString() As String

        Public MustOverride ReadOnly Property ConnectionState() As ConnectionState
        Public MustOverride Sub ConnectionOpen()
        Public MustOverride Sub ConnectionClose()
        Public MustOverride Sub TransactionBegin()
        Public MustOverride Sub TransactionCommit()
        Public MustOverride Sub TransactionRollback()
        Public MustOverride Sub RecordGetList(ByVal command As DBCommand, ByVal table As DataTable)
        Public MustOverride Function CommandExecute(ByVal command As DBCommand) As Integer

        Public Function CommandCreate(ByVal text As String, ByVal type As CommandType) As DBCommand
            Dim command As New DBCommand
            command.Text = text
            command.CommandType = type
            Return command
        End Function
    End Class

    ''' <summary>
    ''' An engine over one OleDb connection. While a transaction is open, every command runs in it.
    ''' </summary>
    Public Class DBOleEngine
        Inherits DBEngine
        Private _connection As OleDbConnection
        Private _transaction As IDbTransaction

        Public Overrides ReadOnly Property ConnectionState() As ConnectionState
            Get
                If _connection Is Nothing Then Return Global.System.Data.ConnectionState.Closed
                Return _connection.State
            End Get
        End Property

        Public Overrides Sub ConnectionOpen()
            _connection = New OleDbConnection(ConnectionString)
            _connection.Open()
        End Sub

        ''' <summary>
        ''' A transaction still open is rolled back with the connection.
        ''' </summary>
        Public Overrides Sub ConnectionClose()
            If _transaction IsNot Nothing Then TransactionRollback()
            If _connection IsNot Nothing Then _connection.Close()
        End Sub

        Public Overrides Sub TransactionBegin()
            _transaction = _connection.BeginTransaction()
        End Sub

        Public Overrides Sub TransactionCommit()
            _transaction.Commit()
            _transaction = Nothing
        End Sub

        Public Overrides Sub TransactionRollback()
            _transaction.Rollback()
            _transaction = Nothing
        End Sub

        ''' <summary>
        ''' A saved query ("stored procedure") is a view of that name here, and each parameter
        ''' filters the view's column of the same name: @Username selects the rows whose Username is
        ''' the parameter's value.
        ''' </summary>
        Private Function Prepare(ByVal command As DBCommand) As OleDbCommand
            Dim text As String = command.Text
            If command.CommandType = CommandType.StoredProcedure Then
                text = "SELECT * FROM [" & text & "]"
                Dim conditions As New List(Of String)
                For Each parameter As DBParameter In command.Parameters
                    conditions.Add("[" & parameter.Name.TrimStart("@"c) & "] = " & parameter.Name)
                Next
                If conditions.Count > 0 Then text &= " WHERE " & String.Join(" AND ", conditions.ToArray)
            End If
            Dim result As New OleDbCommand(text, _connection)
            result.Transaction = _transaction
            For Each parameter As DBParameter In command.Parameters
                result.Parameters.AddWithValue(parameter.Name, If(parameter.Value, DBNull.Value))
            Next
            Return result
        End Function

        Public Overrides Sub RecordGetList(ByVal command As DBCommand, ByVal table As DataTable)
            Dim adapter As New OleDbDataAdapter(Prepare(command))
            adapter.Fill(table)
        End Sub

        Public Overrides Function CommandExecute(ByVal command As DBCommand) As Integer
            Return Prepare(command).ExecuteNonQuery()
        End Function
    End Class

    ''' <summary>
    ''' Builds a Jet connection string: Provider, Data Source and the database password.
    ''' </summary>
    Public Class JetDBConnectionStringBuilder
        Private ReadOnly _builder As New DbConnectionStringBuilder

        Public Sub New()
            _builder("Provider") = "Microsoft.Jet.OLEDB.4.0"
        End Sub

        Public Sub New(ByVal connectionString As String)
            _builder.ConnectionString = connectionString
        End Sub

        Public Property DataSource() As String
            Get
                Return CStr(_builder("Data Source"))
            End Get
            Set(ByVal value As String)
                _builder("Data Source") = value
            End Set
        End Property

        Public WriteOnly Property DatabasePassword() As String
            Set(ByVal value As String)
                _builder("Jet OLEDB:Database Password") = value
            End Set
        End Property

        Public ReadOnly Property ConnectionString() As String
            Get
                Return _builder.ConnectionString
            End Get
        End Property
    End Class

End Namespace
