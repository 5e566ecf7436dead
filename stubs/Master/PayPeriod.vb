' Stand-in for the master program's pay period record (tblPayPeriod), which can't be had here.
Imports DD.Data

Namespace Global.DD.Master.Business

    ''' <summary>
    ''' A pay period, matched on import by its description.
    ''' </summary>
    Public Class PayPeriod
        Inherits MasterRecord

        Public Sub New()
            MyBase.New("PayPeriodId", New StoredProcedures(
                "INSERT INTO tblPayPeriod (Description, StartDate, EndDate, LegacyId, LegacyDbId, PayPeriodId) VALUES " &
                "(@Description, @StartDate, @EndDate, @LegacyId, @LegacyDbId, @PayPeriodId)",
                "UPDATE tblPayPeriod SET Description = @Description, StartDate = @StartDate, EndDate = @EndDate, " &
                "LegacyId = @LegacyId, LegacyDbId = @LegacyDbId WHERE PayPeriodId = @PayPeriodId",
                "DELETE FROM tblPayPeriod WHERE PayPeriodId = @PayPeriodId",
                "SELECT * FROM tblPayPeriod WHERE PayPeriodId = @PayPeriodId",
                "SELECT * FROM tblPayPeriod",
                CommandType.Text, CommandType.Text, CommandType.Text, CommandType.Text, CommandType.Text))
            AddFields(_Description, _StartDate, _EndDate)
            AddRules()
        End Sub

        Public Sub New(ByVal engine As DBEngine)
            Me.New()
            DataEngine = engine
        End Sub

        Public Overrides Function GetNewInstance() As Global.DD.Business.BusinessBase
            Return New PayPeriod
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

        Private _StartDate As New DataField(Of Date)("StartDate", DbType.DateTime, New Date(1900, 1, 1), False, False, 0)
        Public Property StartDate() As Date
            Get
                Return _StartDate.Value
            End Get
            Set(ByVal value As Date)
                _StartDate.Value = value
            End Set
        End Property

        Private _EndDate As New DataField(Of Date)("EndDate", DbType.DateTime, New Date(1900, 1, 1), False, False, 0)
        Public Property EndDate() As Date
            Get
                Return _EndDate.Value
            End Get
            Set(ByVal value As Date)
                _EndDate.Value = value
            End Set
        End Property

    End Class
End Namespace
