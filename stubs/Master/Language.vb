' Stand-in for the master program's language record (tblLanguage), which can't be had here.
Imports DD.Data

Namespace Global.DD.Master.Business

    ''' <summary>
    ''' A language, keyed on import by its description.
    ''' </summary>
    Public Class Language
        Inherits MasterRecord

        Public Sub New()
            MyBase.New("LanguageId", New StoredProcedures(
                "INSERT INTO tblLanguage (Description, LegacyId, LegacyDbId, LanguageId) VALUES (@Description, " &
                "@LegacyId, @LegacyDbId, @LanguageId)",
                "UPDATE tblLanguage SET Description = @Description, LegacyId = @LegacyId, LegacyDbId = @LegacyDbId" &
                " WHERE LanguageId = @LanguageId",
                "DELETE FROM tblLanguage WHERE LanguageId = @LanguageId",
                "SELECT * FROM tblLanguage WHERE LanguageId = @LanguageId",
                "ListLanguage",
                CommandType.Text, CommandType.Text, CommandType.Text, CommandType.Text, CommandType.StoredProcedure))
            AddFields(_Description)
            AddRules()
        End Sub

        Public Sub New(ByVal engine As DBEngine)
            Me.New()
            DataEngine = engine
        End Sub

        Public Overrides Function GetNewInstance() As Global.DD.Business.BusinessBase
            Return New Language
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
