' Maps a settings record, an identifier string paired with a value string of up to 20 characters
' each, onto DD.Business.BusinessBase with five resource SQL commands for add, update, delete, get
' and list. The constructor builds both fields, adds them to Fields, calls ManageDataFields and
' then registers length rules. Lists are read through the base's generic GetList, using a DBEngine
' passed in or the instance's own DataEngine.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports DD.Data
Imports DD.Business

Namespace Business.Wages

    Public Class Settings
        Inherits DD.Business.BusinessBase
#Region " Property Fields "
        Private _Setting_ID As DataField(Of String)
        Private _Setting_Value As DataField(Of String)

#End Region

#Region " Properties "
        Public Property Setting_ID() As String
            Get
                Return _Setting_ID.Value
            End Get
            Set(ByVal value As String)
                _Setting_ID.Value = value
            End Set
        End Property

        Public Property Setting_Value() As String
            Get
                Return _Setting_Value.Value
            End Get
            Set(ByVal value As String)
                _Setting_Value.Value = value
            End Set
        End Property

#End Region

#Region " Constructor(s) "
        Public Sub New()
            ' Each resource string is paired with CommandType.Text, so it runs as SQL text.
            MyBase.New(New StoredProcedures(My.Resources.AddSetting, My.Resources.UpdateSetting, My.Resources.DeleteSetting, My.Resources.GetSetting, My.Resources.ListSetting, CommandType.Text, CommandType.Text, CommandType.Text, CommandType.Text, CommandType.Text))

            ' Setting_ID gets True as the fourth argument and Setting_Value gets False. Both have
            ' a length of 20, the same as their rules.
            _Setting_ID = New DataField(Of String)("Setting_ID", DbType.String, String.Empty, True, True, 20)
            _Setting_Value = New DataField(Of String)("Setting_Value", DbType.String, String.Empty, False, True, 20)

            ' Add data fields
            AddDataFields()

            ' Perform field management
            ManageDataFields()

            ' Add any data field rules
            AddDataFieldRules()
        End Sub

        Public Sub New(ByVal engine As DD.Data.DBEngine)
            Me.New()
            ' Assigned only after the parameterless constructor has finished building the fields
            ' and rules.
            DataEngine = engine
        End Sub
#End Region

#Region " Overrides "
        Public Overrides Function GetNewInstance() As DD.Business.BusinessBase
            ' Uses the parameterless constructor, so DataEngine is not carried over from this
            ' instance.
            Return New Settings
        End Function
#End Region

#Region " List Methods "
        Public Overridable Overloads Function GetList() As List(Of Settings)
            Return GetList(DataEngine)
        End Function

        Public Overloads Shared Function GetList(ByVal engine As DBEngine) As List(Of Settings)
            Return BusinessBase.GetList(Of Settings)(engine)
        End Function
#End Region

#Region " Methods "
        Protected Overloads Sub AddDataFields()
            Me.Fields.Add(_Setting_ID)
            Me.Fields.Add(_Setting_Value)
        End Sub

        Protected Overloads Sub AddDataFieldRules()
            ' Returns early when RulesManager already has rules for Me, so the list below is built
            ' only when none are registered.
            If BusinessBase.RulesManager.HasRulesFor(Me) Then Return

            Dim rules As New List(Of DD.Business.Rules.Rule)()
            ' These rules name their fields by string rather than by DataField object. The strings
            ' "Setting_ID" and "Setting_Value" therefore have to be kept identical to the names
            ' passed to the DataField constructors. A 21-character value falls outside 0 to 20.
            rules.Add(New DD.Business.Rules.TextRule("Setting_ID", 0, 20, "Setting_ID must be between 0 and 20 characters in length."))
            rules.Add(New DD.Business.Rules.TextRule("Setting_Value", 0, 20, "Setting_Value must be between 0 and 20 characters in length."))
            BusinessBase.RulesManager.Add(Me, rules)
        End Sub
#End Region

    End Class
End Namespace
