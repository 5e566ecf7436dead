' Stand-in for the master program's company record (tblCompany), which can't be had here.
Imports DD.Data

Namespace Global.DD.Master.Business

    ''' <summary>
    ''' A company, matched on import by its PAYE reference number (its LegacyId).
    ''' </summary>
    Public Class Company
        Inherits MasterRecord

        Public Sub New()
            MyBase.New("CompanyId", New StoredProcedures(
                "INSERT INTO tblCompany (Description, PAYERefNumber, UIFRefNumber, CompanyRegistration, " &
                "DiplomaticIndemnity, IRP5Number, LegacyId, LegacyDbId, CompanyId) VALUES (@Description, @PAYERefNumber, " &
                "@UIFRefNumber, @CompanyRegistration, @DiplomaticIndemnity, @IRP5Number, @LegacyId, @LegacyDbId, " &
                "@CompanyId)",
                "UPDATE tblCompany SET Description = @Description, PAYERefNumber = @PAYERefNumber, " &
                "UIFRefNumber = @UIFRefNumber, CompanyRegistration = @CompanyRegistration, " &
                "DiplomaticIndemnity = @DiplomaticIndemnity, IRP5Number = @IRP5Number, LegacyId = @LegacyId, " &
                "LegacyDbId = @LegacyDbId WHERE CompanyId = @CompanyId",
                "DELETE FROM tblCompany WHERE CompanyId = @CompanyId",
                "SELECT * FROM tblCompany WHERE CompanyId = @CompanyId",
                "ListCompany",
                CommandType.Text, CommandType.Text, CommandType.Text, CommandType.Text, CommandType.StoredProcedure))
            AddFields(_Description, _PAYERefNumber, _UIFRefNumber, _CompanyRegistration,
                _DiplomaticIndemnity, _IRP5Number)
            AddRules()
        End Sub

        Public Sub New(ByVal engine As DBEngine)
            Me.New()
            DataEngine = engine
        End Sub

        Public Overrides Function GetNewInstance() As Global.DD.Business.BusinessBase
            Return New Company
        End Function

        Private _Description As New DataField(Of String)("Description", DbType.String, String.Empty, False, False, 100)
        Public Property Description() As String
            Get
                Return _Description.Value
            End Get
            Set(ByVal value As String)
                _Description.Value = value
            End Set
        End Property

        Private _PAYERefNumber As New DataField(Of String)("PAYERefNumber", DbType.String, String.Empty, False, False, 20)
        Public Property PAYERefNumber() As String
            Get
                Return _PAYERefNumber.Value
            End Get
            Set(ByVal value As String)
                _PAYERefNumber.Value = value
            End Set
        End Property

        Private _UIFRefNumber As New DataField(Of String)("UIFRefNumber", DbType.String, String.Empty, False, False, 20)
        Public Property UIFRefNumber() As String
            Get
                Return _UIFRefNumber.Value
            End Get
            Set(ByVal value As String)
                _UIFRefNumber.Value = value
            End Set
        End Property

        Private _CompanyRegistration As New DataField(Of String)("CompanyRegistration", DbType.String, String.Empty, False, False, 20)
        Public Property CompanyRegistration() As String
            Get
                Return _CompanyRegistration.Value
            End Get
            Set(ByVal value As String)
                _CompanyRegistration.Value = value
            End Set
        End Property

        Private _DiplomaticIndemnity As New DataField(Of Boolean)("DiplomaticIndemnity", DbType.Boolean, False, False, False, 0)
        Public Property DiplomaticIndemnity() As Boolean
            Get
                Return _DiplomaticIndemnity.Value
            End Get
            Set(ByVal value As Boolean)
                _DiplomaticIndemnity.Value = value
            End Set
        End Property

        Private _IRP5Number As New DataField(Of String)("IRP5Number", DbType.String, String.Empty, False, False, 20)
        Public Property IRP5Number() As String
            Get
                Return _IRP5Number.Value
            End Get
            Set(ByVal value As String)
                _IRP5Number.Value = value
            End Set
        End Property

    End Class
End Namespace
