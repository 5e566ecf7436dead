' Stand-in for the master program's employee record (tblEmployee), which can't be had here.
Imports DD.Data

Namespace Global.DD.Master.Business

    ''' <summary>
    ''' An employee (a wages worker), under a farm, coin group, language, job type and group.
    ''' </summary>
    Public Class Employee
        Inherits MasterRecord

        Public Sub New()
            MyBase.New("EmployeeId", New StoredProcedures(
                "INSERT INTO tblEmployee (EmployeeNumber, FirstName, Initials, Surname, Nickname, IdNumber, " &
                "PassportNumber, CoinNumber, TaxNumber, CCTrustNumber, DirectiveNumber, BirthDate, StartDate, " &
                "ResignationDate, HasResignDate, PhysicalAddress1, PhysicalAddress2, PhysicalAddress3, PhysicalAddress4, " &
                "PhysicalAddressCode, BankBranch, BankAccountNumber, BankAccountName, PaymentMethod, OvertimeOn, " &
                "RoundCent, UIFReason, StartWage, CurrentWage, PeriodLength, AnnualLeave, PAYERate, UnionRate, " &
                "NatureOfPerson, Annuity1, Annuity2, Annuity3, Annuity4, Notes, EnvelopeMessage, TaxYearEndDate, " &
                "LeavePeriods, LeaveDays, LastActiveDate, LastBruto, LastEdit, LastDeduct, LastNetto, TempCoinGroup, " &
                "IsActive, Status, RoundOff, DeductPAYE, DeductUnion, DeductUIF, Benefits, IsTemporaryWorker, " &
                "OverDeduct, IsContractor, NewEmployee, OldActive, Payslip, IsLabourBroker, VacationType, CoinGroupId, " &
                "FarmId, LanguageId, JobTypeId, EmployeeGroupId, LegacyId, LegacyDbId, EmployeeId) VALUES " &
                "(@EmployeeNumber, @FirstName, @Initials, @Surname, @Nickname, @IdNumber, @PassportNumber, @CoinNumber, " &
                "@TaxNumber, @CCTrustNumber, @DirectiveNumber, @BirthDate, @StartDate, @ResignationDate, @HasResignDate, " &
                "@PhysicalAddress1, @PhysicalAddress2, @PhysicalAddress3, @PhysicalAddress4, @PhysicalAddressCode, " &
                "@BankBranch, @BankAccountNumber, @BankAccountName, @PaymentMethod, @OvertimeOn, @RoundCent, @UIFReason, " &
                "@StartWage, @CurrentWage, @PeriodLength, @AnnualLeave, @PAYERate, @UnionRate, @NatureOfPerson, " &
                "@Annuity1, @Annuity2, @Annuity3, @Annuity4, @Notes, @EnvelopeMessage, @TaxYearEndDate, @LeavePeriods, " &
                "@LeaveDays, @LastActiveDate, @LastBruto, @LastEdit, @LastDeduct, @LastNetto, @TempCoinGroup, @IsActive, " &
                "@Status, @RoundOff, @DeductPAYE, @DeductUnion, @DeductUIF, @Benefits, @IsTemporaryWorker, @OverDeduct, " &
                "@IsContractor, @NewEmployee, @OldActive, @Payslip, @IsLabourBroker, @VacationType, @CoinGroupId, " &
                "@FarmId, @LanguageId, @JobTypeId, @EmployeeGroupId, @LegacyId, @LegacyDbId, @EmployeeId)",
                "UPDATE tblEmployee SET EmployeeNumber = @EmployeeNumber, FirstName = @FirstName, Initials = @Initials, " &
                "Surname = @Surname, Nickname = @Nickname, IdNumber = @IdNumber, PassportNumber = @PassportNumber, " &
                "CoinNumber = @CoinNumber, TaxNumber = @TaxNumber, CCTrustNumber = @CCTrustNumber, " &
                "DirectiveNumber = @DirectiveNumber, BirthDate = @BirthDate, StartDate = @StartDate, " &
                "ResignationDate = @ResignationDate, HasResignDate = @HasResignDate, " &
                "PhysicalAddress1 = @PhysicalAddress1, PhysicalAddress2 = @PhysicalAddress2, " &
                "PhysicalAddress3 = @PhysicalAddress3, PhysicalAddress4 = @PhysicalAddress4, " &
                "PhysicalAddressCode = @PhysicalAddressCode, BankBranch = @BankBranch, " &
                "BankAccountNumber = @BankAccountNumber, BankAccountName = @BankAccountName, " &
                "PaymentMethod = @PaymentMethod, OvertimeOn = @OvertimeOn, RoundCent = @RoundCent, " &
                "UIFReason = @UIFReason, StartWage = @StartWage, CurrentWage = @CurrentWage, " &
                "PeriodLength = @PeriodLength, AnnualLeave = @AnnualLeave, PAYERate = @PAYERate, UnionRate = @UnionRate, " &
                "NatureOfPerson = @NatureOfPerson, Annuity1 = @Annuity1, Annuity2 = @Annuity2, Annuity3 = @Annuity3, " &
                "Annuity4 = @Annuity4, Notes = @Notes, EnvelopeMessage = @EnvelopeMessage, " &
                "TaxYearEndDate = @TaxYearEndDate, LeavePeriods = @LeavePeriods, LeaveDays = @LeaveDays, " &
                "LastActiveDate = @LastActiveDate, LastBruto = @LastBruto, LastEdit = @LastEdit, " &
                "LastDeduct = @LastDeduct, LastNetto = @LastNetto, TempCoinGroup = @TempCoinGroup, IsActive = @IsActive, " &
                "Status = @Status, RoundOff = @RoundOff, DeductPAYE = @DeductPAYE, DeductUnion = @DeductUnion, " &
                "DeductUIF = @DeductUIF, Benefits = @Benefits, IsTemporaryWorker = @IsTemporaryWorker, " &
                "OverDeduct = @OverDeduct, IsContractor = @IsContractor, NewEmployee = @NewEmployee, " &
                "OldActive = @OldActive, Payslip = @Payslip, IsLabourBroker = @IsLabourBroker, " &
                "VacationType = @VacationType, CoinGroupId = @CoinGroupId, FarmId = @FarmId, LanguageId = @LanguageId, " &
                "JobTypeId = @JobTypeId, EmployeeGroupId = @EmployeeGroupId, LegacyId = @LegacyId, " &
                "LegacyDbId = @LegacyDbId WHERE EmployeeId = @EmployeeId",
                "DELETE FROM tblEmployee WHERE EmployeeId = @EmployeeId",
                "SELECT * FROM tblEmployee WHERE EmployeeId = @EmployeeId",
                "ListEmployee",
                CommandType.Text, CommandType.Text, CommandType.Text, CommandType.Text, CommandType.StoredProcedure))
            AddFields(_EmployeeNumber, _FirstName, _Initials, _Surname, _Nickname, _IdNumber,
                _PassportNumber, _CoinNumber, _TaxNumber, _CCTrustNumber, _DirectiveNumber, _BirthDate,
                _StartDate, _ResignationDate, _HasResignDate, _PhysicalAddress1, _PhysicalAddress2,
                _PhysicalAddress3, _PhysicalAddress4, _PhysicalAddressCode, _BankBranch, _BankAccountNumber,
                _BankAccountName, _PaymentMethod, _OvertimeOn, _RoundCent, _UIFReason, _StartWage,
                _CurrentWage, _PeriodLength, _AnnualLeave, _PAYERate, _UnionRate, _NatureOfPerson, _Annuity1,
                _Annuity2, _Annuity3, _Annuity4, _Notes, _EnvelopeMessage, _TaxYearEndDate, _LeavePeriods,
                _LeaveDays, _LastActiveDate, _LastBruto, _LastEdit, _LastDeduct, _LastNetto, _TempCoinGroup,
                _IsActive, _Status, _RoundOff, _DeductPAYE, _DeductUnion, _DeductUIF, _Benefits,
                _IsTemporaryWorker, _OverDeduct, _IsContractor, _NewEmployee, _OldActive, _Payslip,
                _IsLabourBroker, _VacationType, _CoinGroupId, _FarmId, _LanguageId, _JobTypeId,
                _EmployeeGroupId)
            AddRules()
            _PhysicalAddress = New Address(_PhysicalAddress1, _PhysicalAddress2, _PhysicalAddress3, _PhysicalAddress4,
                _PhysicalAddressCode)
        End Sub

        ''' <param name="flag">The master program's option for the record; nothing here needs it.</param>
        Public Sub New(ByVal engine As DBEngine, ByVal flag As Boolean)
            Me.New()
            DataEngine = engine
        End Sub

        Public Overrides Function GetNewInstance() As Global.DD.Business.BusinessBase
            Return New Employee
        End Function

        Private _EmployeeNumber As New DataField(Of Integer)("EmployeeNumber", DbType.Int32, 0, False, False, 0)
        Public Property EmployeeNumber() As Integer
            Get
                Return _EmployeeNumber.Value
            End Get
            Set(ByVal value As Integer)
                _EmployeeNumber.Value = value
            End Set
        End Property

        Private _FirstName As New DataField(Of String)("FirstName", DbType.String, String.Empty, False, False, 50)
        Public Property FirstName() As String
            Get
                Return _FirstName.Value
            End Get
            Set(ByVal value As String)
                _FirstName.Value = value
            End Set
        End Property

        Private _Initials As New DataField(Of String)("Initials", DbType.String, String.Empty, False, False, 10)
        Public Property Initials() As String
            Get
                Return _Initials.Value
            End Get
            Set(ByVal value As String)
                _Initials.Value = value
            End Set
        End Property

        Private _Surname As New DataField(Of String)("Surname", DbType.String, String.Empty, False, False, 50)
        Public Property Surname() As String
            Get
                Return _Surname.Value
            End Get
            Set(ByVal value As String)
                _Surname.Value = value
            End Set
        End Property

        Private _Nickname As New DataField(Of String)("Nickname", DbType.String, String.Empty, False, False, 50)
        Public Property Nickname() As String
            Get
                Return _Nickname.Value
            End Get
            Set(ByVal value As String)
                _Nickname.Value = value
            End Set
        End Property

        Private _IdNumber As New DataField(Of String)("IdNumber", DbType.String, String.Empty, False, False, 13)
        Public Property IdNumber() As String
            Get
                Return _IdNumber.Value
            End Get
            Set(ByVal value As String)
                _IdNumber.Value = value
            End Set
        End Property

        Private _PassportNumber As New DataField(Of String)("PassportNumber", DbType.String, String.Empty, False, False, 20)
        Public Property PassportNumber() As String
            Get
                Return _PassportNumber.Value
            End Get
            Set(ByVal value As String)
                _PassportNumber.Value = value
            End Set
        End Property

        Private _CoinNumber As New DataField(Of String)("CoinNumber", DbType.String, String.Empty, False, False, 14)
        Public Property CoinNumber() As String
            Get
                Return _CoinNumber.Value
            End Get
            Set(ByVal value As String)
                _CoinNumber.Value = value
            End Set
        End Property

        Private _TaxNumber As New DataField(Of String)("TaxNumber", DbType.String, String.Empty, False, False, 20)
        Public Property TaxNumber() As String
            Get
                Return _TaxNumber.Value
            End Get
            Set(ByVal value As String)
                _TaxNumber.Value = value
            End Set
        End Property

        Private _CCTrustNumber As New DataField(Of String)("CCTrustNumber", DbType.String, String.Empty, False, False, 20)
        Public Property CCTrustNumber() As String
            Get
                Return _CCTrustNumber.Value
            End Get
            Set(ByVal value As String)
                _CCTrustNumber.Value = value
            End Set
        End Property

        Private _DirectiveNumber As New DataField(Of String)("DirectiveNumber", DbType.String, String.Empty, False, False, 20)
        Public Property DirectiveNumber() As String
            Get
                Return _DirectiveNumber.Value
            End Get
            Set(ByVal value As String)
                _DirectiveNumber.Value = value
            End Set
        End Property

        Private _BirthDate As New DataField(Of Date)("BirthDate", DbType.DateTime, New Date(1900, 1, 1), False, False, 0)
        Public Property BirthDate() As Date
            Get
                Return _BirthDate.Value
            End Get
            Set(ByVal value As Date)
                _BirthDate.Value = value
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

        Private _ResignationDate As New DataField(Of Date)("ResignationDate", DbType.DateTime, New Date(1900, 1, 1), False, False, 0)
        Public Property ResignationDate() As Date
            Get
                Return _ResignationDate.Value
            End Get
            Set(ByVal value As Date)
                _ResignationDate.Value = value
            End Set
        End Property

        Private _HasResignDate As New DataField(Of Boolean)("HasResignDate", DbType.Boolean, False, False, False, 0)
        Public Property HasResignDate() As Boolean
            Get
                Return _HasResignDate.Value
            End Get
            Set(ByVal value As Boolean)
                _HasResignDate.Value = value
            End Set
        End Property

        Private _PhysicalAddress1 As New DataField(Of String)("PhysicalAddress1", DbType.String, String.Empty, False, False, 50)

        Private _PhysicalAddress2 As New DataField(Of String)("PhysicalAddress2", DbType.String, String.Empty, False, False, 50)

        Private _PhysicalAddress3 As New DataField(Of String)("PhysicalAddress3", DbType.String, String.Empty, False, False, 50)

        Private _PhysicalAddress4 As New DataField(Of String)("PhysicalAddress4", DbType.String, String.Empty, False, False, 50)

        Private _PhysicalAddressCode As New DataField(Of String)("PhysicalAddressCode", DbType.String, String.Empty, False, False, 20)

        Private _BankBranch As New DataField(Of String)("BankBranch", DbType.String, String.Empty, False, False, 10)
        Public Property BankBranch() As String
            Get
                Return _BankBranch.Value
            End Get
            Set(ByVal value As String)
                _BankBranch.Value = value
            End Set
        End Property

        Private _BankAccountNumber As New DataField(Of String)("BankAccountNumber", DbType.String, String.Empty, False, False, 20)
        Public Property BankAccountNumber() As String
            Get
                Return _BankAccountNumber.Value
            End Get
            Set(ByVal value As String)
                _BankAccountNumber.Value = value
            End Set
        End Property

        Private _BankAccountName As New DataField(Of String)("BankAccountName", DbType.String, String.Empty, False, False, 50)
        Public Property BankAccountName() As String
            Get
                Return _BankAccountName.Value
            End Get
            Set(ByVal value As String)
                _BankAccountName.Value = value
            End Set
        End Property

        Private _PaymentMethod As New DataField(Of String)("PaymentMethod", DbType.String, String.Empty, False, False, 10)
        Public Property PaymentMethod() As String
            Get
                Return _PaymentMethod.Value
            End Get
            Set(ByVal value As String)
                _PaymentMethod.Value = value
            End Set
        End Property

        Private _OvertimeOn As New DataField(Of String)("OvertimeOn", DbType.String, String.Empty, False, False, 10)
        Public Property OvertimeOn() As String
            Get
                Return _OvertimeOn.Value
            End Get
            Set(ByVal value As String)
                _OvertimeOn.Value = value
            End Set
        End Property

        Private _RoundCent As New DataField(Of Integer)("RoundCent", DbType.Int32, 0, False, False, 0)
        Public Property RoundCent() As Integer
            Get
                Return _RoundCent.Value
            End Get
            Set(ByVal value As Integer)
                _RoundCent.Value = value
            End Set
        End Property

        Private _UIFReason As New DataField(Of String)("UIFReason", DbType.String, String.Empty, False, False, 10)
        Public Property UIFReason() As String
            Get
                Return _UIFReason.Value
            End Get
            Set(ByVal value As String)
                _UIFReason.Value = value
            End Set
        End Property

        Private _StartWage As New DataField(Of Double)("StartWage", DbType.Double, 0.0, False, False, 0)
        Public Property StartWage() As Double
            Get
                Return _StartWage.Value
            End Get
            Set(ByVal value As Double)
                _StartWage.Value = value
            End Set
        End Property

        Private _CurrentWage As New DataField(Of Double)("CurrentWage", DbType.Double, 0.0, False, False, 0)
        Public Property CurrentWage() As Double
            Get
                Return _CurrentWage.Value
            End Get
            Set(ByVal value As Double)
                _CurrentWage.Value = value
            End Set
        End Property

        Private _PeriodLength As New DataField(Of Double)("PeriodLength", DbType.Double, 0.0, False, False, 0)
        Public Property PeriodLength() As Double
            Get
                Return _PeriodLength.Value
            End Get
            Set(ByVal value As Double)
                _PeriodLength.Value = value
            End Set
        End Property

        Private _AnnualLeave As New DataField(Of Double)("AnnualLeave", DbType.Double, 0.0, False, False, 0)
        Public Property AnnualLeave() As Double
            Get
                Return _AnnualLeave.Value
            End Get
            Set(ByVal value As Double)
                _AnnualLeave.Value = value
            End Set
        End Property

        Private _PAYERate As New DataField(Of Double)("PAYERate", DbType.Double, 0.0, False, False, 0)
        Public Property PAYERate() As Double
            Get
                Return _PAYERate.Value
            End Get
            Set(ByVal value As Double)
                _PAYERate.Value = value
            End Set
        End Property

        Private _UnionRate As New DataField(Of Double)("UnionRate", DbType.Double, 0.0, False, False, 0)
        Public Property UnionRate() As Double
            Get
                Return _UnionRate.Value
            End Get
            Set(ByVal value As Double)
                _UnionRate.Value = value
            End Set
        End Property

        Private _NatureOfPerson As New DataField(Of String)("NatureOfPerson", DbType.String, String.Empty, False, False, 10)
        Public Property NatureOfPerson() As String
            Get
                Return _NatureOfPerson.Value
            End Get
            Set(ByVal value As String)
                _NatureOfPerson.Value = value
            End Set
        End Property

        Private _Annuity1 As New DataField(Of String)("Annuity1", DbType.String, String.Empty, False, False, 20)
        Public Property Annuity1() As String
            Get
                Return _Annuity1.Value
            End Get
            Set(ByVal value As String)
                _Annuity1.Value = value
            End Set
        End Property

        Private _Annuity2 As New DataField(Of String)("Annuity2", DbType.String, String.Empty, False, False, 20)
        Public Property Annuity2() As String
            Get
                Return _Annuity2.Value
            End Get
            Set(ByVal value As String)
                _Annuity2.Value = value
            End Set
        End Property

        Private _Annuity3 As New DataField(Of String)("Annuity3", DbType.String, String.Empty, False, False, 20)
        Public Property Annuity3() As String
            Get
                Return _Annuity3.Value
            End Get
            Set(ByVal value As String)
                _Annuity3.Value = value
            End Set
        End Property

        Private _Annuity4 As New DataField(Of String)("Annuity4", DbType.String, String.Empty, False, False, 20)
        Public Property Annuity4() As String
            Get
                Return _Annuity4.Value
            End Get
            Set(ByVal value As String)
                _Annuity4.Value = value
            End Set
        End Property

        Private _Notes As New DataField(Of String)("Notes", DbType.String, String.Empty, False, False, 65535)
        Public Property Notes() As String
            Get
                Return _Notes.Value
            End Get
            Set(ByVal value As String)
                _Notes.Value = value
            End Set
        End Property

        Private _EnvelopeMessage As New DataField(Of String)("EnvelopeMessage", DbType.String, String.Empty, False, False, 80)
        Public Property EnvelopeMessage() As String
            Get
                Return _EnvelopeMessage.Value
            End Get
            Set(ByVal value As String)
                _EnvelopeMessage.Value = value
            End Set
        End Property

        Private _TaxYearEndDate As New DataField(Of Date)("TaxYearEndDate", DbType.DateTime, New Date(1900, 1, 1), False, False, 0)
        Public Property TaxYearEndDate() As Date
            Get
                Return _TaxYearEndDate.Value
            End Get
            Set(ByVal value As Date)
                _TaxYearEndDate.Value = value
            End Set
        End Property

        Private _LeavePeriods As New DataField(Of Double)("LeavePeriods", DbType.Double, 0.0, False, False, 0)
        Public Property LeavePeriods() As Double
            Get
                Return _LeavePeriods.Value
            End Get
            Set(ByVal value As Double)
                _LeavePeriods.Value = value
            End Set
        End Property

        Private _LeaveDays As New DataField(Of Double)("LeaveDays", DbType.Double, 0.0, False, False, 0)
        Public Property LeaveDays() As Double
            Get
                Return _LeaveDays.Value
            End Get
            Set(ByVal value As Double)
                _LeaveDays.Value = value
            End Set
        End Property

        Private _LastActiveDate As New DataField(Of Date)("LastActiveDate", DbType.DateTime, New Date(1900, 1, 1), False, False, 0)
        Public Property LastActiveDate() As Date
            Get
                Return _LastActiveDate.Value
            End Get
            Set(ByVal value As Date)
                _LastActiveDate.Value = value
            End Set
        End Property

        Private _LastBruto As New DataField(Of Double)("LastBruto", DbType.Double, 0.0, False, False, 0)
        Public Property LastBruto() As Double
            Get
                Return _LastBruto.Value
            End Get
            Set(ByVal value As Double)
                _LastBruto.Value = value
            End Set
        End Property

        Private _LastEdit As New DataField(Of Double)("LastEdit", DbType.Double, 0.0, False, False, 0)
        Public Property LastEdit() As Double
            Get
                Return _LastEdit.Value
            End Get
            Set(ByVal value As Double)
                _LastEdit.Value = value
            End Set
        End Property

        Private _LastDeduct As New DataField(Of Double)("LastDeduct", DbType.Double, 0.0, False, False, 0)
        Public Property LastDeduct() As Double
            Get
                Return _LastDeduct.Value
            End Get
            Set(ByVal value As Double)
                _LastDeduct.Value = value
            End Set
        End Property

        Private _LastNetto As New DataField(Of Double)("LastNetto", DbType.Double, 0.0, False, False, 0)
        Public Property LastNetto() As Double
            Get
                Return _LastNetto.Value
            End Get
            Set(ByVal value As Double)
                _LastNetto.Value = value
            End Set
        End Property

        Private _TempCoinGroup As New DataField(Of String)("TempCoinGroup", DbType.String, String.Empty, False, False, 10)
        Public Property TempCoinGroup() As String
            Get
                Return _TempCoinGroup.Value
            End Get
            Set(ByVal value As String)
                _TempCoinGroup.Value = value
            End Set
        End Property

        Private _IsActive As New DataField(Of Boolean)("IsActive", DbType.Boolean, False, False, False, 0)
        Public Property IsActive() As Boolean
            Get
                Return _IsActive.Value
            End Get
            Set(ByVal value As Boolean)
                _IsActive.Value = value
            End Set
        End Property

        Private _Status As New DataField(Of String)("Status", DbType.String, String.Empty, False, False, 10)
        Public Property Status() As String
            Get
                Return _Status.Value
            End Get
            Set(ByVal value As String)
                _Status.Value = value
            End Set
        End Property

        Private _RoundOff As New DataField(Of Boolean)("RoundOff", DbType.Boolean, False, False, False, 0)
        Public Property RoundOff() As Boolean
            Get
                Return _RoundOff.Value
            End Get
            Set(ByVal value As Boolean)
                _RoundOff.Value = value
            End Set
        End Property

        Private _DeductPAYE As New DataField(Of Boolean)("DeductPAYE", DbType.Boolean, False, False, False, 0)
        Public Property DeductPAYE() As Boolean
            Get
                Return _DeductPAYE.Value
            End Get
            Set(ByVal value As Boolean)
                _DeductPAYE.Value = value
            End Set
        End Property

        Private _DeductUnion As New DataField(Of Boolean)("DeductUnion", DbType.Boolean, False, False, False, 0)
        Public Property DeductUnion() As Boolean
            Get
                Return _DeductUnion.Value
            End Get
            Set(ByVal value As Boolean)
                _DeductUnion.Value = value
            End Set
        End Property

        Private _DeductUIF As New DataField(Of Boolean)("DeductUIF", DbType.Boolean, False, False, False, 0)
        Public Property DeductUIF() As Boolean
            Get
                Return _DeductUIF.Value
            End Get
            Set(ByVal value As Boolean)
                _DeductUIF.Value = value
            End Set
        End Property

        Private _Benefits As New DataField(Of Boolean)("Benefits", DbType.Boolean, False, False, False, 0)
        Public Property Benefits() As Boolean
            Get
                Return _Benefits.Value
            End Get
            Set(ByVal value As Boolean)
                _Benefits.Value = value
            End Set
        End Property

        Private _IsTemporaryWorker As New DataField(Of Boolean)("IsTemporaryWorker", DbType.Boolean, False, False, False, 0)
        Public Property IsTemporaryWorker() As Boolean
            Get
                Return _IsTemporaryWorker.Value
            End Get
            Set(ByVal value As Boolean)
                _IsTemporaryWorker.Value = value
            End Set
        End Property

        Private _OverDeduct As New DataField(Of Boolean)("OverDeduct", DbType.Boolean, False, False, False, 0)
        Public Property OverDeduct() As Boolean
            Get
                Return _OverDeduct.Value
            End Get
            Set(ByVal value As Boolean)
                _OverDeduct.Value = value
            End Set
        End Property

        Private _IsContractor As New DataField(Of Boolean)("IsContractor", DbType.Boolean, False, False, False, 0)
        Public Property IsContractor() As Boolean
            Get
                Return _IsContractor.Value
            End Get
            Set(ByVal value As Boolean)
                _IsContractor.Value = value
            End Set
        End Property

        Private _NewEmployee As New DataField(Of Boolean)("NewEmployee", DbType.Boolean, False, False, False, 0)
        Public Property NewEmployee() As Boolean
            Get
                Return _NewEmployee.Value
            End Get
            Set(ByVal value As Boolean)
                _NewEmployee.Value = value
            End Set
        End Property

        Private _OldActive As New DataField(Of Boolean)("OldActive", DbType.Boolean, False, False, False, 0)
        Public Property OldActive() As Boolean
            Get
                Return _OldActive.Value
            End Get
            Set(ByVal value As Boolean)
                _OldActive.Value = value
            End Set
        End Property

        Private _Payslip As New DataField(Of String)("Payslip", DbType.String, String.Empty, False, False, 10)
        Public Property Payslip() As String
            Get
                Return _Payslip.Value
            End Get
            Set(ByVal value As String)
                _Payslip.Value = value
            End Set
        End Property

        Private _IsLabourBroker As New DataField(Of Boolean)("IsLabourBroker", DbType.Boolean, False, False, False, 0)
        Public Property IsLabourBroker() As Boolean
            Get
                Return _IsLabourBroker.Value
            End Get
            Set(ByVal value As Boolean)
                _IsLabourBroker.Value = value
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

        Private _CoinGroupId As New DataField(Of String)("CoinGroupId", DbType.String, String.Empty, False, False, 38)
        Public Property CoinGroupId() As String
            Get
                Return _CoinGroupId.Value
            End Get
            Set(ByVal value As String)
                _CoinGroupId.Value = value
            End Set
        End Property

        Private _FarmId As New DataField(Of String)("FarmId", DbType.String, String.Empty, False, False, 38)
        Public Property FarmId() As String
            Get
                Return _FarmId.Value
            End Get
            Set(ByVal value As String)
                _FarmId.Value = value
            End Set
        End Property

        Private _LanguageId As New DataField(Of String)("LanguageId", DbType.String, String.Empty, False, False, 38)
        Public Property LanguageId() As String
            Get
                Return _LanguageId.Value
            End Get
            Set(ByVal value As String)
                _LanguageId.Value = value
            End Set
        End Property

        Private _JobTypeId As New DataField(Of String)("JobTypeId", DbType.String, String.Empty, False, False, 38)
        Public Property JobTypeId() As String
            Get
                Return _JobTypeId.Value
            End Get
            Set(ByVal value As String)
                _JobTypeId.Value = value
            End Set
        End Property

        Private _EmployeeGroupId As New DataField(Of String)("EmployeeGroupId", DbType.String, String.Empty, False, False, 38)
        Public Property EmployeeGroupId() As String
            Get
                Return _EmployeeGroupId.Value
            End Get
            Set(ByVal value As String)
                _EmployeeGroupId.Value = value
            End Set
        End Property

        Private _PhysicalAddress As Address
        ''' <summary>Columns PhysicalAddress1 to PhysicalAddress4 and PhysicalAddressCode.</summary>
        Public ReadOnly Property PhysicalAddress() As Address
            Get
                Return _PhysicalAddress
            End Get
        End Property

    End Class

    ''' <summary>
    ''' An address kept in five fields of its record: Line1 to Line4 and Code.
    ''' </summary>
    <System.ComponentModel.TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))>
    Public Class Address
        Private ReadOnly _fields() As DataField(Of String)

        Friend Sub New(ByVal ParamArray fields() As DataField(Of String))
            _fields = fields
        End Sub

        Public Property Line1() As String
            Get
                Return _fields(0).Value
            End Get
            Set(ByVal value As String)
                _fields(0).Value = value
            End Set
        End Property

        Public Property Line2() As String
            Get
                Return _fields(1).Value
            End Get
            Set(ByVal value As String)
                _fields(1).Value = value
            End Set
        End Property

        Public Property Line3() As String
            Get
                Return _fields(2).Value
            End Get
            Set(ByVal value As String)
                _fields(2).Value = value
            End Set
        End Property

        Public Property Line4() As String
            Get
                Return _fields(3).Value
            End Get
            Set(ByVal value As String)
                _fields(3).Value = value
            End Set
        End Property

        Public Property Code() As String
            Get
                Return _fields(4).Value
            End Get
            Set(ByVal value As String)
                _fields(4).Value = value
            End Set
        End Property
    End Class
End Namespace
