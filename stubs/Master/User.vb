' Stand-in for the master program's user record (tblUser), which can't be had here.
Imports DD.Data

Namespace Global.DD.Master.Business

    ''' <summary>
    ''' A user of the master program, found by name through the GetUser query.
    ''' </summary>
    Public Class User
        Inherits MasterRecord

        Public Sub New()
            MyBase.New("UserId", New StoredProcedures(
                "INSERT INTO tblUser (Username, [Password], LegacyId, LegacyDbId, UserId) VALUES (@Username, @Password, " &
                "@LegacyId, @LegacyDbId, @UserId)",
                "UPDATE tblUser SET Username = @Username, [Password] = @Password, LegacyId = @LegacyId, " &
                "LegacyDbId = @LegacyDbId WHERE UserId = @UserId",
                "DELETE FROM tblUser WHERE UserId = @UserId",
                "SELECT * FROM tblUser WHERE UserId = @UserId",
                "SELECT * FROM tblUser",
                CommandType.Text, CommandType.Text, CommandType.Text, CommandType.Text, CommandType.Text))
            AddFields(_Username, _Password)
            AddRules()
        End Sub

        Public Sub New(ByVal engine As DBEngine)
            Me.New()
            DataEngine = engine
        End Sub

        Public Overrides Function GetNewInstance() As Global.DD.Business.BusinessBase
            Return New User
        End Function

        Private _Username As New DataField(Of String)("Username", DbType.String, String.Empty, False, False, 50)
        Public Property Username() As String
            Get
                Return _Username.Value
            End Get
            Set(ByVal value As String)
                _Username.Value = value
            End Set
        End Property

        Private _Password As New DataField(Of String)("Password", DbType.String, String.Empty, False, False, 50)
        Public Property [Password]() As String
            Get
                Return _Password.Value
            End Get
            Set(ByVal value As String)
                _Password.Value = value
            End Set
        End Property

    End Class
End Namespace
