' Stand-in for the master program's farm record (tblFarm), which can't be had here.
Imports DD.Data

Namespace Global.DD.Master.Business

    ''' <summary>
    ''' A farm: a wages company's address, bank and leave details, under a company and a district.
    ''' </summary>
    Public Class Farm
        Inherits MasterRecord

        Public Sub New()
            MyBase.New("FarmId", New StoredProcedures(
                "INSERT INTO tblFarm (CompanyId, DistrictId, BankCompanyAccountTypeId, Description, ContactPerson, " &
                "Telephone, Fax, Email, PostalAddress1, PostalAddress2, PostalAddress3, PostalAddress4, PostalCode, " &
                "PhysicalAddress1, PhysicalAddress2, PhysicalAddress3, PhysicalAddress4, PhysicalCode, " &
                "BalanceYearEndDate, ClearTotalsDate, EnvelopeR50Change, EnvelopeBigBankNote, CompanyCode, CompName, " &
                "CompanyAccountNumber, UserRef, ACBService, BankLanguage, BankClass, BankCode, TaxCode, BatchNo, Test, " &
                "PayMethod, SickDaysInFirstMonths, SickFirstMonths, VacationType, VacationDays, " &
                "HourVacationForHoursWorked, DayVacationForDaysWorked, DayVacPerPeriod, LegacyId, LegacyDbId, FarmId)" &
                " VALUES (@CompanyId, @DistrictId, @BankCompanyAccountTypeId, @Description, @ContactPerson, @Telephone, " &
                "@Fax, @Email, @PostalAddress1, @PostalAddress2, @PostalAddress3, @PostalAddress4, @PostalCode, " &
                "@PhysicalAddress1, @PhysicalAddress2, @PhysicalAddress3, @PhysicalAddress4, @PhysicalCode, " &
                "@BalanceYearEndDate, @ClearTotalsDate, @EnvelopeR50Change, @EnvelopeBigBankNote, @CompanyCode, " &
                "@CompName, @CompanyAccountNumber, @UserRef, @ACBService, @BankLanguage, @BankClass, @BankCode, " &
                "@TaxCode, @BatchNo, @Test, @PayMethod, @SickDaysInFirstMonths, @SickFirstMonths, @VacationType, " &
                "@VacationDays, @HourVacationForHoursWorked, @DayVacationForDaysWorked, @DayVacPerPeriod, @LegacyId, " &
                "@LegacyDbId, @FarmId)",
                "UPDATE tblFarm SET CompanyId = @CompanyId, DistrictId = @DistrictId, " &
                "BankCompanyAccountTypeId = @BankCompanyAccountTypeId, Description = @Description, " &
                "ContactPerson = @ContactPerson, Telephone = @Telephone, Fax = @Fax, Email = @Email, " &
                "PostalAddress1 = @PostalAddress1, PostalAddress2 = @PostalAddress2, PostalAddress3 = @PostalAddress3, " &
                "PostalAddress4 = @PostalAddress4, PostalCode = @PostalCode, PhysicalAddress1 = @PhysicalAddress1, " &
                "PhysicalAddress2 = @PhysicalAddress2, PhysicalAddress3 = @PhysicalAddress3, " &
                "PhysicalAddress4 = @PhysicalAddress4, PhysicalCode = @PhysicalCode, " &
                "BalanceYearEndDate = @BalanceYearEndDate, ClearTotalsDate = @ClearTotalsDate, " &
                "EnvelopeR50Change = @EnvelopeR50Change, EnvelopeBigBankNote = @EnvelopeBigBankNote, " &
                "CompanyCode = @CompanyCode, CompName = @CompName, CompanyAccountNumber = @CompanyAccountNumber, " &
                "UserRef = @UserRef, ACBService = @ACBService, BankLanguage = @BankLanguage, BankClass = @BankClass, " &
                "BankCode = @BankCode, TaxCode = @TaxCode, BatchNo = @BatchNo, Test = @Test, PayMethod = @PayMethod, " &
                "SickDaysInFirstMonths = @SickDaysInFirstMonths, SickFirstMonths = @SickFirstMonths, " &
                "VacationType = @VacationType, VacationDays = @VacationDays, " &
                "HourVacationForHoursWorked = @HourVacationForHoursWorked, " &
                "DayVacationForDaysWorked = @DayVacationForDaysWorked, DayVacPerPeriod = @DayVacPerPeriod, " &
                "LegacyId = @LegacyId, LegacyDbId = @LegacyDbId WHERE FarmId = @FarmId",
                "DELETE FROM tblFarm WHERE FarmId = @FarmId",
                "SELECT * FROM tblFarm WHERE FarmId = @FarmId",
                "ListFarm",
                CommandType.Text, CommandType.Text, CommandType.Text, CommandType.Text, CommandType.StoredProcedure))
            AddFields(_CompanyId, _DistrictId, _BankCompanyAccountTypeId, _Description, _ContactPerson,
                _Telephone, _Fax, _Email, _PostalAddress1, _PostalAddress2, _PostalAddress3, _PostalAddress4,
                _PostalCode, _PhysicalAddress1, _PhysicalAddress2, _PhysicalAddress3, _PhysicalAddress4,
                _PhysicalCode, _BalanceYearEndDate, _ClearTotalsDate, _EnvelopeR50Change,
                _EnvelopeBigBankNote, _CompanyCode, _CompName, _CompanyAccountNumber, _UserRef, _ACBService,
                _BankLanguage, _BankClass, _BankCode, _TaxCode, _BatchNo, _Test, _PayMethod,
                _SickDaysInFirstMonths, _SickFirstMonths, _VacationType, _VacationDays,
                _HourVacationForHoursWorked, _DayVacationForDaysWorked, _DayVacPerPeriod)
            AddRules()
        End Sub

        Public Sub New(ByVal engine As DBEngine)
            Me.New()
            DataEngine = engine
        End Sub

        Public Overrides Function GetNewInstance() As Global.DD.Business.BusinessBase
            Return New Farm
        End Function

        Private _CompanyId As New DataField(Of String)("CompanyId", DbType.String, String.Empty, False, False, 38)
        Public Property CompanyId() As String
            Get
                Return _CompanyId.Value
            End Get
            Set(ByVal value As String)
                _CompanyId.Value = value
            End Set
        End Property

        Private _DistrictId As New DataField(Of String)("DistrictId", DbType.String, String.Empty, False, False, 38)
        Public Property DistrictId() As String
            Get
                Return _DistrictId.Value
            End Get
            Set(ByVal value As String)
                _DistrictId.Value = value
            End Set
        End Property

        Private _BankCompanyAccountTypeId As New DataField(Of String)("BankCompanyAccountTypeId", DbType.String, String.Empty, False, False, 38)
        Public Property BankCompanyAccountTypeId() As String
            Get
                Return _BankCompanyAccountTypeId.Value
            End Get
            Set(ByVal value As String)
                _BankCompanyAccountTypeId.Value = value
            End Set
        End Property

        Private _Description As New DataField(Of String)("Description", DbType.String, String.Empty, False, False, 100)
        Public Property Description() As String
            Get
                Return _Description.Value
            End Get
            Set(ByVal value As String)
                _Description.Value = value
            End Set
        End Property

        Private _ContactPerson As New DataField(Of String)("ContactPerson", DbType.String, String.Empty, False, False, 50)
        Public Property ContactPerson() As String
            Get
                Return _ContactPerson.Value
            End Get
            Set(ByVal value As String)
                _ContactPerson.Value = value
            End Set
        End Property

        Private _Telephone As New DataField(Of String)("Telephone", DbType.String, String.Empty, False, False, 20)
        Public Property Telephone() As String
            Get
                Return _Telephone.Value
            End Get
            Set(ByVal value As String)
                _Telephone.Value = value
            End Set
        End Property

        Private _Fax As New DataField(Of String)("Fax", DbType.String, String.Empty, False, False, 20)
        Public Property Fax() As String
            Get
                Return _Fax.Value
            End Get
            Set(ByVal value As String)
                _Fax.Value = value
            End Set
        End Property

        Private _Email As New DataField(Of String)("Email", DbType.String, String.Empty, False, False, 50)
        Public Property Email() As String
            Get
                Return _Email.Value
            End Get
            Set(ByVal value As String)
                _Email.Value = value
            End Set
        End Property

        Private _PostalAddress1 As New DataField(Of String)("PostalAddress1", DbType.String, String.Empty, False, False, 50)
        Public Property PostalAddress1() As String
            Get
                Return _PostalAddress1.Value
            End Get
            Set(ByVal value As String)
                _PostalAddress1.Value = value
            End Set
        End Property

        Private _PostalAddress2 As New DataField(Of String)("PostalAddress2", DbType.String, String.Empty, False, False, 50)
        Public Property PostalAddress2() As String
            Get
                Return _PostalAddress2.Value
            End Get
            Set(ByVal value As String)
                _PostalAddress2.Value = value
            End Set
        End Property

        Private _PostalAddress3 As New DataField(Of String)("PostalAddress3", DbType.String, String.Empty, False, False, 50)
        Public Property PostalAddress3() As String
            Get
                Return _PostalAddress3.Value
            End Get
            Set(ByVal value As String)
                _PostalAddress3.Value = value
            End Set
        End Property

        Private _PostalAddress4 As New DataField(Of String)("PostalAddress4", DbType.String, String.Empty, False, False, 50)
        Public Property PostalAddress4() As String
            Get
                Return _PostalAddress4.Value
            End Get
            Set(ByVal value As String)
                _PostalAddress4.Value = value
            End Set
        End Property

        Private _PostalCode As New DataField(Of String)("PostalCode", DbType.String, String.Empty, False, False, 10)
        Public Property PostalCode() As String
            Get
                Return _PostalCode.Value
            End Get
            Set(ByVal value As String)
                _PostalCode.Value = value
            End Set
        End Property

        Private _PhysicalAddress1 As New DataField(Of String)("PhysicalAddress1", DbType.String, String.Empty, False, False, 50)
        Public Property PhysicalAddress1() As String
            Get
                Return _PhysicalAddress1.Value
            End Get
            Set(ByVal value As String)
                _PhysicalAddress1.Value = value
            End Set
        End Property

        Private _PhysicalAddress2 As New DataField(Of String)("PhysicalAddress2", DbType.String, String.Empty, False, False, 50)
        Public Property PhysicalAddress2() As String
            Get
                Return _PhysicalAddress2.Value
            End Get
            Set(ByVal value As String)
                _PhysicalAddress2.Value = value
            End Set
        End Property

        Private _PhysicalAddress3 As New DataField(Of String)("PhysicalAddress3", DbType.String, String.Empty, False, False, 50)
        Public Property PhysicalAddress3() As String
            Get
                Return _PhysicalAddress3.Value
            End Get
            Set(ByVal value As String)
                _PhysicalAddress3.Value = value
            End Set
        End Property

        Private _PhysicalAddress4 As New DataField(Of String)("PhysicalAddress4", DbType.String, String.Empty, False, False, 50)
        Public Property PhysicalAddress4() As String
            Get
                Return _PhysicalAddress4.Value
            End Get
            Set(ByVal value As String)
                _PhysicalAddress4.Value = value
            End Set
        End Property

        Private _PhysicalCode As New DataField(Of String)("PhysicalCode", DbType.String, String.Empty, False, False, 10)
        Public Property PhysicalCode() As String
            Get
                Return _PhysicalCode.Value
            End Get
            Set(ByVal value As String)
                _PhysicalCode.Value = value
            End Set
        End Property

        Private _BalanceYearEndDate As New DataField(Of Date)("BalanceYearEndDate", DbType.DateTime, New Date(1900, 1, 1), False, False, 0)
        Public Property BalanceYearEndDate() As Date
            Get
                Return _BalanceYearEndDate.Value
            End Get
            Set(ByVal value As Date)
                _BalanceYearEndDate.Value = value
            End Set
        End Property

        Private _ClearTotalsDate As New DataField(Of Date)("ClearTotalsDate", DbType.DateTime, New Date(1900, 1, 1), False, False, 0)
        Public Property ClearTotalsDate() As Date
            Get
                Return _ClearTotalsDate.Value
            End Get
            Set(ByVal value As Date)
                _ClearTotalsDate.Value = value
            End Set
        End Property

        Private _EnvelopeR50Change As New DataField(Of Boolean)("EnvelopeR50Change", DbType.Boolean, False, False, False, 0)
        Public Property EnvelopeR50Change() As Boolean
            Get
                Return _EnvelopeR50Change.Value
            End Get
            Set(ByVal value As Boolean)
                _EnvelopeR50Change.Value = value
            End Set
        End Property

        Private _EnvelopeBigBankNote As New DataField(Of Integer)("EnvelopeBigBankNote", DbType.Int32, 0, False, False, 0)
        Public Property EnvelopeBigBankNote() As Integer
            Get
                Return _EnvelopeBigBankNote.Value
            End Get
            Set(ByVal value As Integer)
                _EnvelopeBigBankNote.Value = value
            End Set
        End Property

        Private _CompanyCode As New DataField(Of String)("CompanyCode", DbType.String, String.Empty, False, False, 20)
        ''' <summary>Column CompanyCode.</summary>
        Public Property BankCompanyCode() As String
            Get
                Return _CompanyCode.Value
            End Get
            Set(ByVal value As String)
                _CompanyCode.Value = value
            End Set
        End Property

        Private _CompName As New DataField(Of String)("CompName", DbType.String, String.Empty, False, False, 100)
        ''' <summary>Column CompName.</summary>
        Public Property BankCompName() As String
            Get
                Return _CompName.Value
            End Get
            Set(ByVal value As String)
                _CompName.Value = value
            End Set
        End Property

        Private _CompanyAccountNumber As New DataField(Of String)("CompanyAccountNumber", DbType.String, String.Empty, False, False, 20)
        ''' <summary>Column CompanyAccountNumber.</summary>
        Public Property BankCompanyAccountNumber() As String
            Get
                Return _CompanyAccountNumber.Value
            End Get
            Set(ByVal value As String)
                _CompanyAccountNumber.Value = value
            End Set
        End Property

        Private _UserRef As New DataField(Of String)("UserRef", DbType.String, String.Empty, False, False, 20)
        ''' <summary>Column UserRef.</summary>
        Public Property BankUserRef() As String
            Get
                Return _UserRef.Value
            End Get
            Set(ByVal value As String)
                _UserRef.Value = value
            End Set
        End Property

        Private _ACBService As New DataField(Of String)("ACBService", DbType.String, String.Empty, False, False, 20)
        ''' <summary>Column ACBService.</summary>
        Public Property BankACBService() As String
            Get
                Return _ACBService.Value
            End Get
            Set(ByVal value As String)
                _ACBService.Value = value
            End Set
        End Property

        Private _BankLanguage As New DataField(Of String)("BankLanguage", DbType.String, String.Empty, False, False, 20)
        Public Property BankLanguage() As String
            Get
                Return _BankLanguage.Value
            End Get
            Set(ByVal value As String)
                _BankLanguage.Value = value
            End Set
        End Property

        Private _BankClass As New DataField(Of String)("BankClass", DbType.String, String.Empty, False, False, 20)
        Public Property BankClass() As String
            Get
                Return _BankClass.Value
            End Get
            Set(ByVal value As String)
                _BankClass.Value = value
            End Set
        End Property

        Private _BankCode As New DataField(Of String)("BankCode", DbType.String, String.Empty, False, False, 20)
        Public Property BankCode() As String
            Get
                Return _BankCode.Value
            End Get
            Set(ByVal value As String)
                _BankCode.Value = value
            End Set
        End Property

        Private _TaxCode As New DataField(Of String)("TaxCode", DbType.String, String.Empty, False, False, 20)
        ''' <summary>Column TaxCode.</summary>
        Public Property BankTaxCode() As String
            Get
                Return _TaxCode.Value
            End Get
            Set(ByVal value As String)
                _TaxCode.Value = value
            End Set
        End Property

        Private _BatchNo As New DataField(Of String)("BatchNo", DbType.String, String.Empty, False, False, 20)
        ''' <summary>Column BatchNo.</summary>
        Public Property BankBatchNo() As String
            Get
                Return _BatchNo.Value
            End Get
            Set(ByVal value As String)
                _BatchNo.Value = value
            End Set
        End Property

        Private _Test As New DataField(Of String)("Test", DbType.String, String.Empty, False, False, 20)
        Public Property Test() As String
            Get
                Return _Test.Value
            End Get
            Set(ByVal value As String)
                _Test.Value = value
            End Set
        End Property

        Private _PayMethod As New DataField(Of String)("PayMethod", DbType.String, String.Empty, False, False, 20)
        ''' <summary>Column PayMethod.</summary>
        Public Property BankPaymentMethod() As String
            Get
                Return _PayMethod.Value
            End Get
            Set(ByVal value As String)
                _PayMethod.Value = value
            End Set
        End Property

        Private _SickDaysInFirstMonths As New DataField(Of Double)("SickDaysInFirstMonths", DbType.Double, 0.0, False, False, 0)
        Public Property SickDaysInFirstMonths() As Double
            Get
                Return _SickDaysInFirstMonths.Value
            End Get
            Set(ByVal value As Double)
                _SickDaysInFirstMonths.Value = value
            End Set
        End Property

        Private _SickFirstMonths As New DataField(Of Integer)("SickFirstMonths", DbType.Int32, 0, False, False, 0)
        Public Property SickFirstMonths() As Integer
            Get
                Return _SickFirstMonths.Value
            End Get
            Set(ByVal value As Integer)
                _SickFirstMonths.Value = value
            End Set
        End Property

        Private _VacationType As New DataField(Of String)("VacationType", DbType.String, String.Empty, False, False, 20)
        Public Property VacationType() As String
            Get
                Return _VacationType.Value
            End Get
            Set(ByVal value As String)
                _VacationType.Value = value
            End Set
        End Property

        Private _VacationDays As New DataField(Of Double)("VacationDays", DbType.Double, 0.0, False, False, 0)
        ''' <summary>Column VacationDays.</summary>
        Public Property LeaveDaysPerYear() As Double
            Get
                Return _VacationDays.Value
            End Get
            Set(ByVal value As Double)
                _VacationDays.Value = value
            End Set
        End Property

        Private _HourVacationForHoursWorked As New DataField(Of Double)("HourVacationForHoursWorked", DbType.Double, 0.0, False, False, 0)
        ''' <summary>Column HourVacationForHoursWorked.</summary>
        Public Property HrVacForHoursWorked() As Double
            Get
                Return _HourVacationForHoursWorked.Value
            End Get
            Set(ByVal value As Double)
                _HourVacationForHoursWorked.Value = value
            End Set
        End Property

        Private _DayVacationForDaysWorked As New DataField(Of Double)("DayVacationForDaysWorked", DbType.Double, 0.0, False, False, 0)
        ''' <summary>Column DayVacationForDaysWorked.</summary>
        Public Property DayVacForDaysWorked() As Double
            Get
                Return _DayVacationForDaysWorked.Value
            End Get
            Set(ByVal value As Double)
                _DayVacationForDaysWorked.Value = value
            End Set
        End Property

        Private _DayVacPerPeriod As New DataField(Of Double)("DayVacPerPeriod", DbType.Double, 0.0, False, False, 0)
        Public Property DayVacPerPeriod() As Double
            Get
                Return _DayVacPerPeriod.Value
            End Get
            Set(ByVal value As Double)
                _DayVacPerPeriod.Value = value
            End Set
        End Property

    End Class
End Namespace
