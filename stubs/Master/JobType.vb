' Stand-in for the master program's job type record (tblJobType), which can't be had here.
Imports DD.Data

Namespace Global.DD.Master.Business

    ''' <summary>
    ''' A job type: a required description of up to 50 characters (an invalid one is retried with its
    ''' code in brackets on import).
    ''' </summary>
    Public Class JobType
        Inherits MasterRecord

        Public Sub New()
            MyBase.New("JobTypeId", New StoredProcedures(
                "INSERT INTO tblJobType (Description, LegacyId, LegacyDbId, JobTypeId) VALUES (@Description, @LegacyId, " &
                "@LegacyDbId, @JobTypeId)",
                "UPDATE tblJobType SET Description = @Description, LegacyId = @LegacyId, LegacyDbId = @LegacyDbId" &
                " WHERE JobTypeId = @JobTypeId",
                "DELETE FROM tblJobType WHERE JobTypeId = @JobTypeId",
                "SELECT * FROM tblJobType WHERE JobTypeId = @JobTypeId",
                "ListJobType",
                CommandType.Text, CommandType.Text, CommandType.Text, CommandType.Text, CommandType.StoredProcedure))
            AddFields(_Description)
            AddRules(_Description)
        End Sub

        Public Sub New(ByVal engine As DBEngine)
            Me.New()
            DataEngine = engine
        End Sub

        Public Overrides Function GetNewInstance() As Global.DD.Business.BusinessBase
            Return New JobType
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
