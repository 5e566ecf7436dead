' Stand-in for the maker's business framework (DD.Business), which can't be had here: records
' that load, check and save their fields through a DD.Data engine.
Imports DD.Data

Namespace Global.DD.Business

    Public MustInherit Class BusinessBase
        Private Shared ReadOnly _rulesManager As New RulesManager
        Private ReadOnly _procedures As StoredProcedures
        Private ReadOnly _fields As New List(Of DataField)
        Private _isNew As Boolean = True

        Public Property DataEngine() As DBEngine

        Protected Sub New(ByVal procedures As StoredProcedures)
            _procedures = procedures
        End Sub

        Public MustOverride Function GetNewInstance() As BusinessBase

        Protected ReadOnly Property Fields() As List(Of DataField)
            Get
                Return _fields
            End Get
        End Property

        ''' <summary>
        ''' The rules of each record type, kept once a type.
        ''' </summary>
        Public Shared ReadOnly Property RulesManager() As RulesManager
            Get
                Return _rulesManager
            End Get
        End Property

        ''' <summary>
        ''' The fields' starting values are not changes.
        ''' </summary>
        Protected Sub ManageDataFields()
            For Each field As DataField In _fields
                field.IsDirty = False
            Next
        End Sub

        Friend Function FieldNamed(ByVal name As String) As DataField
            Return _fields.Find(Function(field) String.Equals(field.Name, name, StringComparison.OrdinalIgnoreCase))
        End Function

        ''' <summary>
        ''' The record is in the database: ApplyChanges updates it from now on.
        ''' </summary>
        Public Sub MarkOld()
            _isNew = False
            ManageDataFields()
        End Sub

        Private Sub Load(ByVal row As DataRow)
            For Each field As DataField In _fields
                If row.Table.Columns.Contains(field.Name) Then field.ObjectValue = row(field.Name)
            Next
            MarkOld()
        End Sub

        Private Function Command(ByVal index As Integer) As DBCommand
            Return DataEngine.CommandCreate(_procedures.Texts(index), _procedures.Types(index))
        End Function

        ''' <summary>
        ''' Runs T's list command and gives one record a row, loaded by column name, marked old and
        ''' holding the engine.
        ''' </summary>
        Public Shared Function GetList(Of T As {BusinessBase, New})(ByVal engine As DBEngine) As List(Of T)
            Dim prototype As New T
            prototype.DataEngine = engine
            Dim table As New DataTable
            engine.RecordGetList(prototype.Command(4), table)
            Dim result As New List(Of T)
            For Each row As DataRow In table.Rows
                Dim item As T = CType(prototype.GetNewInstance(), T)
                item.Load(row)
                item.DataEngine = engine
                result.Add(item)
            Next
            Return result
        End Function

        ''' <summary>
        ''' Loads the first row of the command's result and says whether there was one.
        ''' </summary>
        Public Function GetRecord(ByVal text As String, ByVal type As CommandType, ByVal parameters() As DBParameter) As Boolean
            Dim recordCommand As DBCommand = DataEngine.CommandCreate(text, type)
            recordCommand.Parameters.AddRange(parameters)
            Dim table As New DataTable
            DataEngine.RecordGetList(recordCommand, table)
            If table.Rows.Count = 0 Then Return False
            Load(table.Rows(0))
            Return True
        End Function

        ''' <summary>
        ''' Adds a new record or updates an old one, every field bound as "@" and its name.
        ''' </summary>
        Public Sub ApplyChanges()
            Dim saveCommand As DBCommand = Command(If(_isNew, 0, 1))
            For Each field As DataField In _fields
                saveCommand.Parameters.Add(New DBParameter("@" & field.Name, field.DbType, field.ObjectValue, field.Size, True, ParameterDirection.Input))
            Next
            DataEngine.CommandExecute(saveCommand)
            MarkOld()
        End Sub

        Public Function GetBrokenRules() As List(Of Rules.BrokenRule)
            Dim broken As New List(Of Rules.BrokenRule)
            For Each rule As Rules.Rule In _rulesManager.RulesFor(Me)
                If Not rule.IsValid(Me) Then broken.Add(New Rules.BrokenRule(rule.FieldName, rule.Description))
            Next
            Return broken
        End Function

        Public ReadOnly Property IsValid() As Boolean
            Get
                Return GetBrokenRules().Count = 0
            End Get
        End Property

        Public ReadOnly Property IsSavable() As Boolean
            Get
                Return IsValid AndAlso _fields.Exists(Function(field) field.IsDirty)
            End Get
        End Property
    End Class

    Public Class RulesManager
        Private ReadOnly _rules As New Dictionary(Of Type, List(Of Rules.Rule))

        Public Function HasRulesFor(ByVal record As BusinessBase) As Boolean
            Return _rules.ContainsKey(record.GetType)
        End Function

        Public Sub Add(ByVal record As BusinessBase, ByVal rules As List(Of Rules.Rule))
            _rules(record.GetType) = rules
        End Sub

        Friend Function RulesFor(ByVal record As BusinessBase) As List(Of Rules.Rule)
            If Not HasRulesFor(record) Then Return New List(Of Rules.Rule)
            Return _rules(record.GetType)
        End Function
    End Class

    Public Class WorkstationBase
    End Class

End Namespace

Namespace Global.DD.Business.Rules

    Public MustInherit Class Rule
        Public FieldName As String
        Public Description As String

        Public MustOverride Function IsValid(ByVal record As BusinessBase) As Boolean
    End Class

    ''' <summary>
    ''' The length of the named field's text, on the record being checked, lies between the minimum
    ''' and the maximum.
    ''' </summary>
    Public Class TextRule
        Inherits Rule
        Private ReadOnly _minimum As Integer
        Private ReadOnly _maximum As Integer

        Public Sub New(ByVal field As DataField, ByVal minimum As Integer, ByVal maximum As Integer, ByVal message As String)
            Me.New(field.Name, minimum, maximum, message)
        End Sub

        Public Sub New(ByVal fieldName As String, ByVal minimum As Integer, ByVal maximum As Integer, ByVal message As String)
            Me.FieldName = fieldName
            Description = message
            _minimum = minimum
            _maximum = maximum
        End Sub

        Public Overrides Function IsValid(ByVal record As BusinessBase) As Boolean
            Dim length As Integer = Len(CStr(record.FieldNamed(FieldName).ObjectValue))
            Return length >= _minimum AndAlso length <= _maximum
        End Function
    End Class

    Public Class BrokenRule
        Public ReadOnly FieldName As String
        Public ReadOnly Description As String

        Public Sub New(ByVal fieldName As String, ByVal description As String)
            Me.FieldName = fieldName
            Me.Description = description
        End Sub
    End Class

End Namespace
