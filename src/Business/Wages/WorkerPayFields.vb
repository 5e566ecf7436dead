' Maps one numeric pay value for a worker onto DD.Business.BusinessBase: two Short numbers that
' identify the worker and the field, and two Double amounts, FieldIni and FieldValue. Five
' resource SQL commands cover add, update, delete, get and list. The constructor creates the four
' DataFields, adds them to Fields, calls ManageDataFields and then registers an empty rule list.
' Lists come from the base's generic GetList with a DBEngine.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports DD.Data
Imports DD.Business

Namespace Business.Wages

    Public Class WorkerPayFields
        Inherits DD.Business.BusinessBase
#Region " Property Fields "

        ''' <summary>
        ''' WorkerNumber and FieldNumber use DbType.Int16, so each holds -32768 to 32767.
        ''' </summary>
        Private _WorkerNumber As DataField(Of Short)
        Private _FieldNumber As DataField(Of Short)
        ''' <summary>
        ''' The Double fields use DbType.Double and default to 0.0. Because Double is binary
        ''' floating point, a value such as 0.1 is not stored exactly.
        ''' </summary>
        Private _FieldIni As DataField(Of Double)
        Private _FieldValue As DataField(Of Double)


#End Region

#Region " Properties "

        Public Property WorkerNumber() As Short
            Get
                Return _WorkerNumber.Value
            End Get
            Set(ByVal value As Short)
                _WorkerNumber.Value = value
            End Set
        End Property

        Public Property FieldNumber() As Short
            Get
                Return _FieldNumber.Value
            End Get
            Set(ByVal value As Short)
                _FieldNumber.Value = value
            End Set
        End Property

        Public Property FieldIni() As Double
            Get
                Return _FieldIni.Value
            End Get
            Set(ByVal value As Double)
                _FieldIni.Value = value
            End Set
        End Property

        Public Property FieldValue() As Double
            Get
                Return _FieldValue.Value
            End Get
            Set(ByVal value As Double)
                _FieldValue.Value = value
            End Set
        End Property

#End Region

#Region " Constructor(s) "
        Public Sub New()
            ' Each of the five resource strings is run as SQL text because every one is paired
            ' with CommandType.Text.
            MyBase.New(New StoredProcedures(My.Resources.AddWorkerPayField, My.Resources.UpdateWorkerPayField, My.Resources.DeleteWorkerPayField, My.Resources.GetWorkerPayField, My.Resources.ListWorkerPayField, CommandType.Text, CommandType.Text, CommandType.Text, CommandType.Text, CommandType.Text))

            ' WorkerNumber and FieldNumber both get True as the fourth argument; this is the only
            ' class here where two fields have it. The Double fields get False.
            _WorkerNumber = New DataField(Of Short)("WorkerNumber", DbType.Int16, 0S, True, True, 0)
            _FieldNumber = New DataField(Of Short)("FieldNumber", DbType.Int16, 0S, True, True, 0)
            _FieldIni = New DataField(Of Double)("FieldIni", DbType.Double, 0.0R, False, True, 0)
            _FieldValue = New DataField(Of Double)("FieldValue", DbType.Double, 0.0R, False, True, 0)

            ' Add data fields
            AddDataFields()

            ' Perform field management
            ManageDataFields()

            ' Add any data field rules
            AddDataFieldRules()
        End Sub

        Public Sub New(ByVal engine As DD.Data.DBEngine)
            Me.New()
            ' Set after Me.New(), so fields and rules are built before the engine is known.
            DataEngine = engine
        End Sub
#End Region

#Region " Overrides "
        Public Overrides Function GetNewInstance() As DD.Business.BusinessBase
            ' Uses the parameterless constructor, so the new object does not carry this instance's
            ' DataEngine.
            Return New WorkerPayFields
        End Function
#End Region

#Region " List Methods "
        Public Overridable Overloads Function GetList() As List(Of WorkerPayFields)
            Return GetList(DataEngine)
        End Function

        Public Overloads Shared Function GetList(ByVal engine As DBEngine) As List(Of WorkerPayFields)
            Return BusinessBase.GetList(Of WorkerPayFields)(engine)
        End Function
#End Region

#Region " Methods "
        Protected Overloads Sub AddDataFields()
            Me.Fields.Add(_WorkerNumber)
            Me.Fields.Add(_FieldNumber)
            Me.Fields.Add(_FieldIni)
            Me.Fields.Add(_FieldValue)

        End Sub

        Protected Overloads Sub AddDataFieldRules()
            If BusinessBase.RulesManager.HasRulesFor(Me) Then Return

            ' No TextRule is added because all four fields are numeric.
            Dim rules As New List(Of DD.Business.Rules.Rule)()

            ' The empty list is still passed to RulesManager.Add, in the same sequence as the
            ' classes that do have rules.
            BusinessBase.RulesManager.Add(Me, rules)
        End Sub
#End Region

    End Class
End Namespace
