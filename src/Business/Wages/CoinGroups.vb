' Defines a coin group business record with a short code and a description, built on the shared
' base class. The constructor supplies five SQL statements from resources, registers both fields,
' then attaches length rules. GetList hands off to the base class's generic lister with a given
' engine.
Namespace Business.Wages

Public Class CoinGroups
  Inherits dd.business.BusinessBase

#Region " Contructors "

Public Sub New()
  ' Each of the five resource strings is paired with CommandType.Text, so each runs as SQL text
  ' rather than as a procedure name.
  MyBase.New(New Data.StoredProcedures(My.Resources.AddCoinGroup, _
                                       My.Resources.UpdateCoinGroup, _
                                       My.Resources.DeleteCoinGroup, _
                                       My.Resources.GetCoinGroup, _
                                       My.Resources.ListCoinGroup, _
                                       CommandType.Text, _
                                       CommandType.Text, _
                                       CommandType.Text, _
                                       CommandType.Text, _
                                       CommandType.Text))
  AddDataFields()
  ManageDataFields()
  AddDataFieldRules()
End Sub

Public Sub New(ByVal engine As dd.Data.DBEngine)
  ' Chaining to New() sets up the fields and rules before the engine is assigned.
  Me.New()
  Me.DataEngine = engine
End Sub

Public Overrides Function GetNewInstance() As dd.Business.BusinessBase
  ' The returned instance comes from New(), so its DataEngine is not set.
  Return New CoinGroups
End Function

#End Region

#Region " Public Properties "

''' <summary>
''' The trailing 2 matches the TextRule limit below; keep the two in step.
''' </summary>
Private _CoinGroup As New Data.DataField(Of String)("CoinGroup", DbType.String, String.Empty, True, True, 2)
Public Property CoinGroup() As String
  Get
    Return Me._CoinGroup.Value
  End Get
  Set(ByVal Value As String)
    Me._CoinGroup.Value = Value
  End Set
End Property

Private _Descr As New Data.DataField(Of String)("Descr", DbType.String, String.Empty, False, True, 30)
Public Property Descr() As String
  Get
    Return Me._Descr.Value
  End Get
  Set(ByVal Value As String)
    Me._Descr.Value = Value
  End Set
End Property

#End Region

#Region " Public Methods "

Public Overridable Function GetList() As List(Of CoinGroups)
  ' Uses this object's DataEngine, so set it first.
  Return GetList(Me.DataEngine)
End Function

Public Shared Function GetList(ByVal engine As dd.Data.DBEngine) As List(Of CoinGroups)
  Return dd.Business.BusinessBase.GetList(Of CoinGroups)(engine)
End Function

#End Region

#Region " Data Fields Management "

Protected Sub AddDataFields()
  Fields.Add(Me._CoinGroup)
  Fields.Add(Me._Descr)
End Sub

Protected Sub AddDataFieldRules()
  ' Returns early when rules already exist, so repeated construction doesn't add duplicate rule
  ' sets.
  If dd.Business.BusinessBase.RulesManager.HasRulesFor(Me) Then
    Return
  End If

  Dim ruleList As New List(Of dd.Business.Rules.Rule)
  ' A minimum of 0 lets an empty CoinGroup pass this rule.
  ruleList.Add(New dd.Business.Rules.TextRule(Me._CoinGroup, 0, 2, "CoinGroup must be between 0 and 2 characters in length."))
  ruleList.Add(New dd.Business.Rules.TextRule(Me._Descr, 0, 30, "Descr must be between 0 and 30 characters in length."))

  dd.Business.BusinessBase.RulesManager.Add(Me, ruleList)

End Sub

#End Region


End Class
End Namespace
