' Maps a worker-group record, a code of up to 2 characters plus a description of up to 30, onto
' DD.Business.BusinessBase with five resource SQL commands for add, update, delete, get and list.
' The constructor creates both DataFields before AddDataFields adds them to Fields, then calls
' ManageDataFields and registers length rules. Lists are loaded through the base's generic GetList
' with either a supplied DBEngine or the instance's DataEngine.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports DD.Data
Imports DD.Business

Namespace Business.Wages

    Public Class WorkerGroups
        Inherits DD.Business.BusinessBase
#Region " Property Fields "
        Private _WorkGroup As DataField(Of String)
        Private _Descr As DataField(Of String)

#End Region

#Region " Properties "
        Public Property WorkGroup() As String
            Get
                Return _WorkGroup.Value
            End Get
            Set(ByVal value As String)
                _WorkGroup.Value = value
            End Set
        End Property

        Public Property Descr() As String
            Get
                Return _Descr.Value
            End Get
            Set(ByVal value As String)
                _Descr.Value = value
            End Set
        End Property

#End Region

#Region " Constructor(s) "
        Public Sub New()
            ' All five commands are marked CommandType.Text, so the resource strings run as SQL
            ' text and not as procedure names.
            MyBase.New(New StoredProcedures(My.Resources.AddWorkerGroup, My.Resources.UpdateWorkerGroup, My.Resources.DeleteWorkerGroup, My.Resources.GetWorkerGroup, My.Resources.ListWorkerGroup, CommandType.Text, CommandType.Text, CommandType.Text, CommandType.Text, CommandType.Text))

            ' Only WorkGroup gets True as the fourth argument. The last arguments, 2 and 30, match
            ' the TextRule limits below.
            _WorkGroup = New DataField(Of String)("WorkGroup", DbType.String, String.Empty, True, True, 2)
            _Descr = New DataField(Of String)("Descr", DbType.String, String.Empty, False, True, 30)

            ' Add data fields
            AddDataFields()

            ' Perform field management
            ManageDataFields()

            ' Add any data field rules
            AddDataFieldRules()
        End Sub

        Public Sub New(ByVal engine As DD.Data.DBEngine)
            ' The chained constructor runs first, so DataEngine is set only after setup.
            Me.New()
            DataEngine = engine
        End Sub
#End Region

#Region " Overrides "
        Public Overrides Function GetNewInstance() As DD.Business.BusinessBase
            Return New WorkerGroups
        End Function
#End Region

#Region " List Methods "
        Public Overridable Overloads Function GetList() As List(Of WorkerGroups)
            ' Passes this instance's DataEngine, which stays whatever the base gives it unless the
            ' engine constructor was used.
            Return GetList(DataEngine)
        End Function

        Public Overloads Shared Function GetList(ByVal engine As DBEngine) As List(Of WorkerGroups)
            Return BusinessBase.GetList(Of WorkerGroups)(engine)
        End Function
#End Region

#Region " Methods "
        Protected Overloads Sub AddDataFields()
            Me.Fields.Add(_WorkGroup)
            Me.Fields.Add(_Descr)
        End Sub

        Protected Overloads Sub AddDataFieldRules()
            ' Skips when RulesManager already reports rules for Me. For example, a WorkGroup of
            ' "ABC" has 3 characters and breaks the 0 to 2 rule.
            If BusinessBase.RulesManager.HasRulesFor(Me) Then Return

            Dim rules As New List(Of DD.Business.Rules.Rule)()
            rules.Add(New DD.Business.Rules.TextRule(_WorkGroup, 0, 2, "WorkGroup must be between 0 and 2 characters in length."))
            rules.Add(New DD.Business.Rules.TextRule(_Descr, 0, 30, "Descr must be between 0 and 30 characters in length."))
            BusinessBase.RulesManager.Add(Me, rules)
        End Sub
#End Region

    End Class
End Namespace
