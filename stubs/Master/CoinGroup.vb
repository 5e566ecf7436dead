' Stand-in for the master program's coin group record (tblCoinGroup), which can't be had here.
Imports DD.Data

Namespace Global.DD.Master.Business

    ''' <summary>
    ''' A coin group: a required description of up to 50 characters (an empty one is given its code on
    ''' import).
    ''' </summary>
    Public Class CoinGroup
        Inherits MasterRecord

        Public Sub New()
            MyBase.New("CoinGroupId", New StoredProcedures(
                "INSERT INTO tblCoinGroup (Description, LegacyId, LegacyDbId, CoinGroupId) VALUES (@Description, " &
                "@LegacyId, @LegacyDbId, @CoinGroupId)",
                "UPDATE tblCoinGroup SET Description = @Description, LegacyId = @LegacyId, LegacyDbId = @LegacyDbId" &
                " WHERE CoinGroupId = @CoinGroupId",
                "DELETE FROM tblCoinGroup WHERE CoinGroupId = @CoinGroupId",
                "SELECT * FROM tblCoinGroup WHERE CoinGroupId = @CoinGroupId",
                "ListCoinGroup",
                CommandType.Text, CommandType.Text, CommandType.Text, CommandType.Text, CommandType.StoredProcedure))
            AddFields(_Description)
            AddRules(_Description)
        End Sub

        Public Sub New(ByVal engine As DBEngine)
            Me.New()
            DataEngine = engine
        End Sub

        Public Overrides Function GetNewInstance() As Global.DD.Business.BusinessBase
            Return New CoinGroup
        End Function

        Private _Description As New DataField(Of String)("Description", DbType.String, String.Empty, False, False, 50)
        Public Property Description() As String
            Get
                Return _Description.Value
            End Get
            Set(ByVal value As String)
                _Description.Value = value
            End Set
        End Property

    End Class
End Namespace
