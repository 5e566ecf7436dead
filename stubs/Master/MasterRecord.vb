' Stand-in for the master program's business records, which can't be had here: the part they all
' share.
Imports DD.Data

Namespace Global.DD.Master.Business

    ''' <summary>
    ''' A record of one master table tbl&lt;Name&gt;: its key RecordID (column &lt;Name&gt;Id, a new
    ''' GUID text until a row is loaded), the wages key it was imported from (LegacyId) and the
    ''' wages database it came from (LegacyDbId). A record adds its own fields with AddFields, which
    ''' puts LegacyId, LegacyDbId and the key after them, the order its SQL lists the columns in.
    ''' </summary>
    Public MustInherit Class MasterRecord
        Inherits Global.DD.Business.BusinessBase

        Private _RecordID As DataField(Of String)
        Private _LegacyId As New DataField(Of String)("LegacyId", DbType.String, String.Empty, False, False, 50)
        Private _LegacyDbId As New DataField(Of String)("LegacyDbId", DbType.String, String.Empty, False, False, 255)

        ''' <param name="keyName">The key column, e.g. CoinGroupId.</param>
        Protected Sub New(ByVal keyName As String, ByVal procedures As StoredProcedures)
            MyBase.New(procedures)
            _RecordID = New DataField(Of String)(keyName, DbType.String, Guid.NewGuid.ToString, True, False, 38)
        End Sub

        Public Property RecordID() As String
            Get
                Return _RecordID.Value
            End Get
            Set(ByVal value As String)
                _RecordID.Value = value
            End Set
        End Property

        Public Property LegacyId() As String
            Get
                Return _LegacyId.Value
            End Get
            Set(ByVal value As String)
                _LegacyId.Value = value
            End Set
        End Property

        Public Property LegacyDbId() As String
            Get
                Return _LegacyDbId.Value
            End Get
            Set(ByVal value As String)
                _LegacyDbId.Value = value
            End Set
        End Property

        Protected Sub AddFields(ByVal ParamArray fields() As DataField)
            Me.Fields.AddRange(fields)
            Me.Fields.Add(_LegacyId)
            Me.Fields.Add(_LegacyDbId)
            Me.Fields.Add(_RecordID)
            ManageDataFields()
        End Sub

        ''' <summary>
        ''' Once for each type of record: a length rule for every text field but the key, from 0
        ''' (1 for the required fields given) up to the field's size.
        ''' </summary>
        Protected Sub AddRules(ByVal ParamArray required() As DataField)
            If RulesManager.HasRulesFor(Me) Then Return

            Dim rules As New List(Of Global.DD.Business.Rules.Rule)()
            For Each field As DataField In Me.Fields
                If field.DbType = DbType.String AndAlso Not field.IsKey Then
                    Dim min As Integer = If(Array.IndexOf(required, field) >= 0, 1, 0)
                    rules.Add(New Global.DD.Business.Rules.TextRule(field, min, field.Size,
                        String.Format("{0} must be between {1} and {2} characters in length.", field.Name, min, field.Size)))
                End If
            Next
            RulesManager.Add(Me, rules)
        End Sub

    End Class
End Namespace
