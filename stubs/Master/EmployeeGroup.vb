' Stand-in for the master program's employee group record (tblEmployeeGroup), which can't be had here.
Imports DD.Data

Namespace Global.DD.Master.Business

    ''' <summary>
    ''' An employee (worker) group.
    ''' </summary>
    Public Class EmployeeGroup
        Inherits MasterRecord

        Public Sub New()
            MyBase.New("EmployeeGroupId", New StoredProcedures(
                "INSERT INTO tblEmployeeGroup (Description, LegacyId, LegacyDbId, EmployeeGroupId) VALUES (@Description, " &
                "@LegacyId, @LegacyDbId, @EmployeeGroupId)",
                "UPDATE tblEmployeeGroup SET Description = @Description, LegacyId = @LegacyId, LegacyDbId = @LegacyDbId" &
                " WHERE EmployeeGroupId = @EmployeeGroupId",
                "DELETE FROM tblEmployeeGroup WHERE EmployeeGroupId = @EmployeeGroupId",
                "SELECT * FROM tblEmployeeGroup WHERE EmployeeGroupId = @EmployeeGroupId",
                "ListEmployeeGroup",
                CommandType.Text, CommandType.Text, CommandType.Text, CommandType.Text, CommandType.StoredProcedure))
            AddFields(_Description)
            AddRules()
        End Sub

        Public Sub New(ByVal engine As DBEngine)
            Me.New()
            DataEngine = engine
        End Sub

        Public Overrides Function GetNewInstance() As Global.DD.Business.BusinessBase
            Return New EmployeeGroup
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
