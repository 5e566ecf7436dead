' Stand-in for the master program's employee pay field record (tblEmployeePayField), which can't be had here.
Imports DD.Data

Namespace Global.DD.Master.Business

    ''' <summary>
    ''' One pay field value of one employee.
    ''' </summary>
    Public Class EmployeePayField
        Inherits MasterRecord

        Public Sub New()
            MyBase.New("EmployeePayFieldId", New StoredProcedures(
                "INSERT INTO tblEmployeePayField (EmployeeId, PayFieldId, FieldIni, FieldValue, LegacyId, LegacyDbId, " &
                "EmployeePayFieldId) VALUES (@EmployeeId, @PayFieldId, @FieldIni, @FieldValue, @LegacyId, @LegacyDbId, " &
                "@EmployeePayFieldId)",
                "UPDATE tblEmployeePayField SET EmployeeId = @EmployeeId, PayFieldId = @PayFieldId, " &
                "FieldIni = @FieldIni, FieldValue = @FieldValue, LegacyId = @LegacyId, LegacyDbId = @LegacyDbId" &
                " WHERE EmployeePayFieldId = @EmployeePayFieldId",
                "DELETE FROM tblEmployeePayField WHERE EmployeePayFieldId = @EmployeePayFieldId",
                "SELECT * FROM tblEmployeePayField WHERE EmployeePayFieldId = @EmployeePayFieldId",
                "SELECT * FROM tblEmployeePayField",
                CommandType.Text, CommandType.Text, CommandType.Text, CommandType.Text, CommandType.Text))
            AddFields(_EmployeeId, _PayFieldId, _FieldIni, _FieldValue)
            AddRules()
        End Sub

        Public Sub New(ByVal engine As DBEngine)
            Me.New()
            DataEngine = engine
        End Sub

        Public Overrides Function GetNewInstance() As Global.DD.Business.BusinessBase
            Return New EmployeePayField
        End Function

        Private _EmployeeId As New DataField(Of String)("EmployeeId", DbType.String, String.Empty, False, False, 38)
        Public Property EmployeeId() As String
            Get
                Return _EmployeeId.Value
            End Get
            Set(ByVal value As String)
                _EmployeeId.Value = value
            End Set
        End Property

        Private _PayFieldId As New DataField(Of String)("PayFieldId", DbType.String, String.Empty, False, False, 38)
        Public Property PayFieldId() As String
            Get
                Return _PayFieldId.Value
            End Get
            Set(ByVal value As String)
                _PayFieldId.Value = value
            End Set
        End Property

        Private _FieldIni As New DataField(Of Double)("FieldIni", DbType.Double, 0.0, False, False, 0)
        Public Property FieldIni() As Double
            Get
                Return _FieldIni.Value
            End Get
            Set(ByVal value As Double)
                _FieldIni.Value = value
            End Set
        End Property

        Private _FieldValue As New DataField(Of Double)("FieldValue", DbType.Double, 0.0, False, False, 0)
        Public Property FieldValue() As Double
            Get
                Return _FieldValue.Value
            End Get
            Set(ByVal value As Double)
                _FieldValue.Value = value
            End Set
        End Property

    End Class
End Namespace
