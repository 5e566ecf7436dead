' Stand-in for the master program's setting record (tblSetting), which can't be had here.
Imports DD.Data

Namespace Global.DD.Master.Business

    ''' <summary>
    ''' A named setting, matched on import by its name.
    ''' </summary>
    Public Class Setting
        Inherits MasterRecord

        Public Sub New()
            MyBase.New("SettingId", New StoredProcedures(
                "INSERT INTO tblSetting (SettingName, SettingValue, LegacyId, LegacyDbId, SettingId) VALUES " &
                "(@SettingName, @SettingValue, @LegacyId, @LegacyDbId, @SettingId)",
                "UPDATE tblSetting SET SettingName = @SettingName, SettingValue = @SettingValue, LegacyId = @LegacyId, " &
                "LegacyDbId = @LegacyDbId WHERE SettingId = @SettingId",
                "DELETE FROM tblSetting WHERE SettingId = @SettingId",
                "SELECT * FROM tblSetting WHERE SettingId = @SettingId",
                "ListSetting",
                CommandType.Text, CommandType.Text, CommandType.Text, CommandType.Text, CommandType.StoredProcedure))
            AddFields(_SettingName, _SettingValue)
            AddRules()
        End Sub

        Public Sub New(ByVal engine As DBEngine)
            Me.New()
            DataEngine = engine
        End Sub

        Public Overrides Function GetNewInstance() As Global.DD.Business.BusinessBase
            Return New Setting
        End Function

        Private _SettingName As New DataField(Of String)("SettingName", DbType.String, String.Empty, False, False, 50)
        Public Property SettingName() As String
            Get
                Return _SettingName.Value
            End Get
            Set(ByVal value As String)
                _SettingName.Value = value
            End Set
        End Property

        Private _SettingValue As New DataField(Of String)("SettingValue", DbType.String, String.Empty, False, False, 255)
        Public Property SettingValue() As String
            Get
                Return _SettingValue.Value
            End Get
            Set(ByVal value As String)
                _SettingValue.Value = value
            End Set
        End Property

    End Class
End Namespace
