' Maps a single-field language record, a Description of up to 20 characters, onto
' DD.Business.BusinessBase, whose five resource SQL commands cover add, update, delete, get and
' list. The constructor builds the field, adds it to Fields, calls ManageDataFields and then
' registers the length rule. Lists are read through the base's generic GetList with a DBEngine.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports DD.Data
Imports DD.Business

Namespace Business.Wages

    Public Class Language
        Inherits DD.Business.BusinessBase
#Region " Property Fields "
        Private _Description As DataField(Of String)

#End Region

#Region " Properties "
        Public Property Description() As String
            Get
                Return _Description.Value
            End Get
            Set(ByVal value As String)
                _Description.Value = value
            End Set
        End Property
#End Region

#Region " Constructor(s) "
        Public Sub New()
            ' Each command string is paired with CommandType.Text, so it is executed as SQL text.
            MyBase.New(New StoredProcedures(My.Resources.AddLanguage, My.Resources.UpdateLanguage, My.Resources.DeleteLanguage, My.Resources.GetLanguage, My.Resources.ListLanguage, CommandType.Text, CommandType.Text, CommandType.Text, CommandType.Text, CommandType.Text))

            ' Gets False as the fourth argument, unlike the key-like fields in sibling classes.
            ' Its length of 20 matches the TextRule below.
            _Description = New DataField(Of String)("Description", DbType.String, String.Empty, False, True, 20)

            ' Add data fields
            AddDataFields()

            ' Perform field management
            ManageDataFields()

            ' Add any data field rules
            AddDataFieldRules()
        End Sub

        Public Sub New(ByVal engine As DD.Data.DBEngine)
            Me.New()
            ' Assigned after Me.New() returns, so the field and rule setup never sees this engine.
            DataEngine = engine
        End Sub
#End Region

#Region " Overrides "
        Public Overrides Function GetNewInstance() As DD.Business.BusinessBase
            Return New Language
        End Function
#End Region

#Region " List Methods "
        Public Overridable Overloads Function GetList() As List(Of Language)
            ' Passes the instance's DataEngine to the shared overload, so the result depends on
            ' which constructor set it.
            Return GetList(DataEngine)
        End Function

        Public Overloads Shared Function GetList(ByVal engine As DBEngine) As List(Of Language)
            Return BusinessBase.GetList(Of Language)(engine)
        End Function
#End Region

#Region " Methods "
        Protected Overloads Sub AddDataFields()
            Me.Fields.Add(_Description)
        End Sub

        Protected Overloads Sub AddDataFieldRules()
            ' The guard skips rebuilding when RulesManager already holds rules for Me; a
            ' 21-character Description would break the rule.
            If BusinessBase.RulesManager.HasRulesFor(Me) Then Return

            Dim rules As New List(Of DD.Business.Rules.Rule)()
            rules.Add(New DD.Business.Rules.TextRule(_Description, 0, 20, "Description must be between 0 and 20 characters in length."))
            BusinessBase.RulesManager.Add(Me, rules)
        End Sub
#End Region

    End Class
End Namespace
