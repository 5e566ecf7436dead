' Represents one company record of the wages data as a business object. Each column is held in a
' typed DataField, exposed through a matching property, and persisted by the base class through
' five SQL texts taken from resources. Construction fills the inherited Fields collection, then
' calls ManageDataFields, then registers text-length rules with the shared RulesManager, so every
' field must exist before a rule refers to it. An optional DBEngine is attached after that setup,
' and the list methods pass either that engine or a caller's engine to the generic base loader.
' Nearly every column is length-capped text; only ID and Bank are 16-bit integers.
Namespace Business.Wages
Public Class Company
    Inherits Global.DD.Business.BusinessBase

#Region " Fields "
    ''' <summary>
    ''' Key column stored as Int16. The Nothing default becomes 0 for Short, so an unsaved Company
    ''' reports ID 0. Its size argument is 0 and no TextRule is registered for it. Its fourth
    ''' constructor argument is True, a value it shares only with _CompanyName.
    ''' </summary>
    Private _ID As Global.DD.Data.DataField(Of Short) = New Global.DD.Data.DataField(Of Short)("ID", System.Data.DbType.Int16, Nothing, True, True, 0)
    ''' <summary>
    ''' Each string field passes String.Empty as its default and a size equal to the maximum in its
    ''' TextRule below (100 here). Changing one of these numbers without the other lets the two
    ''' limits disagree.
    ''' </summary>
    Private _TradeName As Global.DD.Data.DataField(Of String) = New Global.DD.Data.DataField(Of String)("TradeName", System.Data.DbType.String, String.Empty, False, True, 100)
    ''' <summary>
    ''' CompanyName differs from TradeName only in its fourth argument, True, the same as _ID; both
    ''' have the same 100-character limit.
    ''' </summary>
    Private _CompanyName As Global.DD.Data.DataField(Of String) = New Global.DD.Data.DataField(Of String)("CompanyName", System.Data.DbType.String, String.Empty, True, True, 100)
    ''' <summary>
    ''' PAYERefNr and UIFRefNr carry the tightest caps of the reference numbers, 10 and 9
    ''' characters. An 11-character PAYERefNr fails its TextRule.
    ''' </summary>
    Private _PAYERefNr As Global.DD.Data.DataField(Of String) = New Global.DD.Data.DataField(Of String)("PAYERefNr", System.Data.DbType.String, String.Empty, False, True, 10)
    Private _UIFRefNr As Global.DD.Data.DataField(Of String) = New Global.DD.Data.DataField(Of String)("UIFRefNr", System.Data.DbType.String, String.Empty, False, True, 9)
    ''' <summary>
    ''' CompReg is capped at 12 characters, and its rule checks length only, not content.
    ''' </summary>
    Private _CompReg As Global.DD.Data.DataField(Of String) = New Global.DD.Data.DataField(Of String)("CompReg", System.Data.DbType.String, String.Empty, False, True, 12)
    ''' <summary>
    ''' Contact details allow up to 30 characters for the person, 16 for phone and fax, and 50 for
    ''' email. None of them is checked for format, only for length.
    ''' </summary>
    Private _ContactPerson As Global.DD.Data.DataField(Of String) = New Global.DD.Data.DataField(Of String)("ContactPerson", System.Data.DbType.String, String.Empty, False, True, 30)
    Private _CPhone As Global.DD.Data.DataField(Of String) = New Global.DD.Data.DataField(Of String)("CPhone", System.Data.DbType.String, String.Empty, False, True, 16)
    Private _CFax As Global.DD.Data.DataField(Of String) = New Global.DD.Data.DataField(Of String)("CFax", System.Data.DbType.String, String.Empty, False, True, 16)
    Private _CEmail As Global.DD.Data.DataField(Of String) = New Global.DD.Data.DataField(Of String)("CEmail", System.Data.DbType.String, String.Empty, False, True, 50)
    ''' <summary>
    ''' Four 50-character lines plus a 6-character code make up the C-prefixed address. The
    ''' P-prefixed block below has the identical shape and limits.
    ''' </summary>
    Private _CAddr1 As Global.DD.Data.DataField(Of String) = New Global.DD.Data.DataField(Of String)("CAddr1", System.Data.DbType.String, String.Empty, False, True, 50)
    Private _CAddr2 As Global.DD.Data.DataField(Of String) = New Global.DD.Data.DataField(Of String)("CAddr2", System.Data.DbType.String, String.Empty, False, True, 50)
    Private _CAddr3 As Global.DD.Data.DataField(Of String) = New Global.DD.Data.DataField(Of String)("CAddr3", System.Data.DbType.String, String.Empty, False, True, 50)
    Private _CAddr4 As Global.DD.Data.DataField(Of String) = New Global.DD.Data.DataField(Of String)("CAddr4", System.Data.DbType.String, String.Empty, False, True, 50)
    Private _CPCode As Global.DD.Data.DataField(Of String) = New Global.DD.Data.DataField(Of String)("CPCode", System.Data.DbType.String, String.Empty, False, True, 6)
    Private _PAddr1 As Global.DD.Data.DataField(Of String) = New Global.DD.Data.DataField(Of String)("PAddr1", System.Data.DbType.String, String.Empty, False, True, 50)
    Private _PAddr2 As Global.DD.Data.DataField(Of String) = New Global.DD.Data.DataField(Of String)("PAddr2", System.Data.DbType.String, String.Empty, False, True, 50)
    Private _PAddr3 As Global.DD.Data.DataField(Of String) = New Global.DD.Data.DataField(Of String)("PAddr3", System.Data.DbType.String, String.Empty, False, True, 50)
    Private _PAddr4 As Global.DD.Data.DataField(Of String) = New Global.DD.Data.DataField(Of String)("PAddr4", System.Data.DbType.String, String.Empty, False, True, 50)
    Private _PPCode As Global.DD.Data.DataField(Of String) = New Global.DD.Data.DataField(Of String)("PPCode", System.Data.DbType.String, String.Empty, False, True, 6)
    ''' <summary>
    ''' BalanceYearEndDate is stored as a 10-character string rather than a date type. No date
    ''' parsing or range check happens in this class; only its length is validated.
    ''' </summary>
    Private _BalanceYearEndDate As Global.DD.Data.DataField(Of String) = New Global.DD.Data.DataField(Of String)("BalanceYearEndDate", System.Data.DbType.String, String.Empty, False, True, 10)
    ''' <summary>
    ''' The envelope fields are plain 10-character strings; nothing in this class treats them as
    ''' amounts.
    ''' </summary>
    Private _EnvelopeR20Change As Global.DD.Data.DataField(Of String) = New Global.DD.Data.DataField(Of String)("EnvelopeR20Change", System.Data.DbType.String, String.Empty, False, True, 10)
    Private _EnvelopeBigBanknote As Global.DD.Data.DataField(Of String) = New Global.DD.Data.DataField(Of String)("EnvelopeBigBanknote", System.Data.DbType.String, String.Empty, False, True, 10)
    ''' <summary>
    ''' DipInd allows at most 2 characters, the smallest limit in the class.
    ''' </summary>
    Private _DipInd As Global.DD.Data.DataField(Of String) = New Global.DD.Data.DataField(Of String)("DipInd", System.Data.DbType.String, String.Empty, False, True, 2)
    Private _IRP5No As Global.DD.Data.DataField(Of String) = New Global.DD.Data.DataField(Of String)("IRP5No", System.Data.DbType.String, String.Empty, False, True, 8)
    ''' <summary>
    ''' Bank is the only integer column besides ID. Like ID, it defaults to 0 and has no rule, so
    ''' any Short value is accepted.
    ''' </summary>
    Private _Bank As Global.DD.Data.DataField(Of Short) = New Global.DD.Data.DataField(Of Short)("Bank", System.Data.DbType.Int16, Nothing, False, True, 0)
    ''' <summary>
    ''' From here through _AccType, every field is a 20-character string except _CompName, which
    ''' allows 100.
    ''' </summary>
    Private _CompCode As Global.DD.Data.DataField(Of String) = New Global.DD.Data.DataField(Of String)("CompCode", System.Data.DbType.String, String.Empty, False, True, 20)
    Private _CompName As Global.DD.Data.DataField(Of String) = New Global.DD.Data.DataField(Of String)("CompName", System.Data.DbType.String, String.Empty, False, True, 100)
    Private _CompAccNo As Global.DD.Data.DataField(Of String) = New Global.DD.Data.DataField(Of String)("CompAccNo", System.Data.DbType.String, String.Empty, False, True, 20)
    Private _UserRef As Global.DD.Data.DataField(Of String) = New Global.DD.Data.DataField(Of String)("UserRef", System.Data.DbType.String, String.Empty, False, True, 20)
    Private _ACBService As Global.DD.Data.DataField(Of String) = New Global.DD.Data.DataField(Of String)("ACBService", System.Data.DbType.String, String.Empty, False, True, 20)
    Private _BankLanguage As Global.DD.Data.DataField(Of String) = New Global.DD.Data.DataField(Of String)("BankLanguage", System.Data.DbType.String, String.Empty, False, True, 20)
    ''' <summary>
    ''' The database column is named Class. The property exposing it is CompanyClass because Class
    ''' is a reserved word in Visual Basic.
    ''' </summary>
    Private _Class As Global.DD.Data.DataField(Of String) = New Global.DD.Data.DataField(Of String)("Class", System.Data.DbType.String, String.Empty, False, True, 20)
    Private _TaxCode As Global.DD.Data.DataField(Of String) = New Global.DD.Data.DataField(Of String)("TaxCode", System.Data.DbType.String, String.Empty, False, True, 20)
    Private _BatchNo As Global.DD.Data.DataField(Of String) = New Global.DD.Data.DataField(Of String)("BatchNo", System.Data.DbType.String, String.Empty, False, True, 20)
    Private _Test As Global.DD.Data.DataField(Of String) = New Global.DD.Data.DataField(Of String)("Test", System.Data.DbType.String, String.Empty, False, True, 20)
    Private _PayMethod As Global.DD.Data.DataField(Of String) = New Global.DD.Data.DataField(Of String)("PayMethod", System.Data.DbType.String, String.Empty, False, True, 20)
    Private _BankCode As Global.DD.Data.DataField(Of String) = New Global.DD.Data.DataField(Of String)("BankCode", System.Data.DbType.String, String.Empty, False, True, 20)
    Private _AccType As Global.DD.Data.DataField(Of String) = New Global.DD.Data.DataField(Of String)("AccType", System.Data.DbType.String, String.Empty, False, True, 20)
    ''' <summary>
    ''' The sick-leave and vacation settings are held as text of up to 20 characters. Their rules
    ''' check length only, so a non-numeric value passes validation here.
    ''' </summary>
    Private _SickDaysInFirstMnths As Global.DD.Data.DataField(Of String) = New Global.DD.Data.DataField(Of String)("SickDaysInFirstMnths", System.Data.DbType.String, String.Empty, False, True, 20)
    Private _SickFirstMonths As Global.DD.Data.DataField(Of String) = New Global.DD.Data.DataField(Of String)("SickFirstMonths", System.Data.DbType.String, String.Empty, False, True, 20)
    Private _SickDaysInYearsCycle As Global.DD.Data.DataField(Of String) = New Global.DD.Data.DataField(Of String)("SickDaysInYearsCycle", System.Data.DbType.String, String.Empty, False, True, 20)
    Private _SickYearsCycle As Global.DD.Data.DataField(Of String) = New Global.DD.Data.DataField(Of String)("SickYearsCycle", System.Data.DbType.String, String.Empty, False, True, 20)
    Private _VacationDays As Global.DD.Data.DataField(Of String) = New Global.DD.Data.DataField(Of String)("VacationDays", System.Data.DbType.String, String.Empty, False, True, 20)
    Private _VacationType As Global.DD.Data.DataField(Of String) = New Global.DD.Data.DataField(Of String)("VacationType", System.Data.DbType.String, String.Empty, False, True, 20)
    Private _HrVacForHoursWorked As Global.DD.Data.DataField(Of String) = New Global.DD.Data.DataField(Of String)("HrVacForHoursWorked", System.Data.DbType.String, String.Empty, False, True, 20)
    Private _DayVacForDaysWorked As Global.DD.Data.DataField(Of String) = New Global.DD.Data.DataField(Of String)("DayVacForDaysWorked", System.Data.DbType.String, String.Empty, False, True, 20)
    ''' <summary>
    ''' AllocReportFMA allows 50 characters, while CostingPath and Users allow 100. All three are
    ''' free text validated only by length.
    ''' </summary>
    Private _AllocReportFMA As Global.DD.Data.DataField(Of String) = New Global.DD.Data.DataField(Of String)("AllocReportFMA", System.Data.DbType.String, String.Empty, False, True, 50)
    Private _CostingPath As Global.DD.Data.DataField(Of String) = New Global.DD.Data.DataField(Of String)("CostingPath", System.Data.DbType.String, String.Empty, False, True, 100)
    Private _Users As Global.DD.Data.DataField(Of String) = New Global.DD.Data.DataField(Of String)("Users", System.Data.DbType.String, String.Empty, False, True, 100)
#End Region

#Region " Properties "
    ''' <summary>
    ''' Like every property here, ID passes straight through to the DataField's Value, and the class
    ''' keeps no separate copy. The value read is therefore the same object state the base class
    ''' sees through Fields.
    ''' </summary>
    Public Property ID() As Short
        Get
            Return _ID.Value
        End Get
        Set(ByVal value As Short)
            _ID.Value = value
        End Set
    End Property

    Public Property TradeName() As String
        Get
            Return _TradeName.Value
        End Get
        Set(ByVal value As String)
            _TradeName.Value = value
        End Set
    End Property

    ''' <summary>
    ''' CompanyName and TradeName are separate columns, each up to 100 characters; setting one never
    ''' changes the other.
    ''' </summary>
    Public Property CompanyName() As String
        Get
            Return _CompanyName.Value
        End Get
        Set(ByVal value As String)
            _CompanyName.Value = value
        End Set
    End Property

    Public Property PAYERefNr() As String
        Get
            Return _PAYERefNr.Value
        End Get
        Set(ByVal value As String)
            _PAYERefNr.Value = value
        End Set
    End Property

    ''' <summary>
    ''' Assigning a UIFRefNr longer than 9 characters is not refused by the setter itself; it is the
    ''' registered TextRule that flags it.
    ''' </summary>
    Public Property UIFRefNr() As String
        Get
            Return _UIFRefNr.Value
        End Get
        Set(ByVal value As String)
            _UIFRefNr.Value = value
        End Set
    End Property

    Public Property CompReg() As String
        Get
            Return _CompReg.Value
        End Get
        Set(ByVal value As String)
            _CompReg.Value = value
        End Set
    End Property

    Public Property ContactPerson() As String
        Get
            Return _ContactPerson.Value
        End Get
        Set(ByVal value As String)
            _ContactPerson.Value = value
        End Set
    End Property

    Public Property CPhone() As String
        Get
            Return _CPhone.Value
        End Get
        Set(ByVal value As String)
            _CPhone.Value = value
        End Set
    End Property

    Public Property CFax() As String
        Get
            Return _CFax.Value
        End Get
        Set(ByVal value As String)
            _CFax.Value = value
        End Set
    End Property

    Public Property CEmail() As String
        Get
            Return _CEmail.Value
        End Get
        Set(ByVal value As String)
            _CEmail.Value = value
        End Set
    End Property

    ''' <summary>
    ''' CAddr1 through CAddr4 are independent columns. The class never combines or shifts them, so a
    ''' blank middle line stays blank.
    ''' </summary>
    Public Property CAddr1() As String
        Get
            Return _CAddr1.Value
        End Get
        Set(ByVal value As String)
            _CAddr1.Value = value
        End Set
    End Property

    Public Property CAddr2() As String
        Get
            Return _CAddr2.Value
        End Get
        Set(ByVal value As String)
            _CAddr2.Value = value
        End Set
    End Property

    Public Property CAddr3() As String
        Get
            Return _CAddr3.Value
        End Get
        Set(ByVal value As String)
            _CAddr3.Value = value
        End Set
    End Property

    Public Property CAddr4() As String
        Get
            Return _CAddr4.Value
        End Get
        Set(ByVal value As String)
            _CAddr4.Value = value
        End Set
    End Property

    Public Property CPCode() As String
        Get
            Return _CPCode.Value
        End Get
        Set(ByVal value As String)
            _CPCode.Value = value
        End Set
    End Property

    ''' <summary>
    ''' PAddr1 through PAddr4 and PPCode match the C-prefixed set in width but are stored
    ''' separately, so setting one block never copies into the other.
    ''' </summary>
    Public Property PAddr1() As String
        Get
            Return _PAddr1.Value
        End Get
        Set(ByVal value As String)
            _PAddr1.Value = value
        End Set
    End Property

    Public Property PAddr2() As String
        Get
            Return _PAddr2.Value
        End Get
        Set(ByVal value As String)
            _PAddr2.Value = value
        End Set
    End Property

    Public Property PAddr3() As String
        Get
            Return _PAddr3.Value
        End Get
        Set(ByVal value As String)
            _PAddr3.Value = value
        End Set
    End Property

    Public Property PAddr4() As String
        Get
            Return _PAddr4.Value
        End Get
        Set(ByVal value As String)
            _PAddr4.Value = value
        End Set
    End Property

    Public Property PPCode() As String
        Get
            Return _PPCode.Value
        End Get
        Set(ByVal value As String)
            _PPCode.Value = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the raw text. Callers that need a date must convert it themselves and must handle
    ''' the empty default.
    ''' </summary>
    Public Property BalanceYearEndDate() As String
        Get
            Return _BalanceYearEndDate.Value
        End Get
        Set(ByVal value As String)
            _BalanceYearEndDate.Value = value
        End Set
    End Property

    Public Property EnvelopeR20Change() As String
        Get
            Return _EnvelopeR20Change.Value
        End Get
        Set(ByVal value As String)
            _EnvelopeR20Change.Value = value
        End Set
    End Property

    Public Property EnvelopeBigBanknote() As String
        Get
            Return _EnvelopeBigBanknote.Value
        End Get
        Set(ByVal value As String)
            _EnvelopeBigBanknote.Value = value
        End Set
    End Property

    ''' <summary>
    ''' DipInd is passed through unchanged; the 2-character limit is enforced only by its rule.
    ''' </summary>
    Public Property DipInd() As String
        Get
            Return _DipInd.Value
        End Get
        Set(ByVal value As String)
            _DipInd.Value = value
        End Set
    End Property

    Public Property IRP5No() As String
        Get
            Return _IRP5No.Value
        End Get
        Set(ByVal value As String)
            _IRP5No.Value = value
        End Set
    End Property

    ''' <summary>
    ''' Accepts any Short, including negative values, because no rule covers _Bank.
    ''' </summary>
    Public Property Bank() As Short
        Get
            Return _Bank.Value
        End Get
        Set(ByVal value As Short)
            _Bank.Value = value
        End Set
    End Property

    Public Property CompCode() As String
        Get
            Return _CompCode.Value
        End Get
        Set(ByVal value As String)
            _CompCode.Value = value
        End Set
    End Property

    ''' <summary>
    ''' CompName is a separate column from CompanyName and TradeName, with its own 100-character
    ''' rule; the three are not kept in step.
    ''' </summary>
    Public Property CompName() As String
        Get
            Return _CompName.Value
        End Get
        Set(ByVal value As String)
            _CompName.Value = value
        End Set
    End Property

    Public Property CompAccNo() As String
        Get
            Return _CompAccNo.Value
        End Get
        Set(ByVal value As String)
            _CompAccNo.Value = value
        End Set
    End Property

    Public Property UserRef() As String
        Get
            Return _UserRef.Value
        End Get
        Set(ByVal value As String)
            _UserRef.Value = value
        End Set
    End Property

    Public Property ACBService() As String
        Get
            Return _ACBService.Value
        End Get
        Set(ByVal value As String)
            _ACBService.Value = value
        End Set
    End Property

    Public Property BankLanguage() As String
        Get
            Return _BankLanguage.Value
        End Get
        Set(ByVal value As String)
            _BankLanguage.Value = value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes _Class, whose column name is Class, so that field's rule message refers to
    ''' Class rather than CompanyClass.
    ''' </summary>
    Public Property CompanyClass() As String
        Get
            Return _Class.Value
        End Get
        Set(ByVal value As String)
            _Class.Value = value
        End Set
    End Property

    Public Property TaxCode() As String
        Get
            Return _TaxCode.Value
        End Get
        Set(ByVal value As String)
            _TaxCode.Value = value
        End Set
    End Property

    Public Property BatchNo() As String
        Get
            Return _BatchNo.Value
        End Get
        Set(ByVal value As String)
            _BatchNo.Value = value
        End Set
    End Property

    ''' <summary>
    ''' Test is an ordinary 20-character text column like its neighbours; nothing in this class
    ''' branches on its value.
    ''' </summary>
    Public Property Test() As String
        Get
            Return _Test.Value
        End Get
        Set(ByVal value As String)
            _Test.Value = value
        End Set
    End Property

    Public Property PayMethod() As String
        Get
            Return _PayMethod.Value
        End Get
        Set(ByVal value As String)
            _PayMethod.Value = value
        End Set
    End Property

    Public Property BankCode() As String
        Get
            Return _BankCode.Value
        End Get
        Set(ByVal value As String)
            _BankCode.Value = value
        End Set
    End Property

    Public Property AccType() As String
        Get
            Return _AccType.Value
        End Get
        Set(ByVal value As String)
            _AccType.Value = value
        End Set
    End Property

    ''' <summary>
    ''' Holds text, not a number. Code that computes leave from it has to parse the string and cope
    ''' with the empty default.
    ''' </summary>
    Public Property SickDaysInFirstMnths() As String
        Get
            Return _SickDaysInFirstMnths.Value
        End Get
        Set(ByVal value As String)
            _SickDaysInFirstMnths.Value = value
        End Set
    End Property

    Public Property SickFirstMonths() As String
        Get
            Return _SickFirstMonths.Value
        End Get
        Set(ByVal value As String)
            _SickFirstMonths.Value = value
        End Set
    End Property

    Public Property SickDaysInYearsCycle() As String
        Get
            Return _SickDaysInYearsCycle.Value
        End Get
        Set(ByVal value As String)
            _SickDaysInYearsCycle.Value = value
        End Set
    End Property

    Public Property SickYearsCycle() As String
        Get
            Return _SickYearsCycle.Value
        End Get
        Set(ByVal value As String)
            _SickYearsCycle.Value = value
        End Set
    End Property

    Public Property VacationDays() As String
        Get
            Return _VacationDays.Value
        End Get
        Set(ByVal value As String)
            _VacationDays.Value = value
        End Set
    End Property

    ''' <summary>
    ''' VacationType is free text; no set of allowed values is enforced here.
    ''' </summary>
    Public Property VacationType() As String
        Get
            Return _VacationType.Value
        End Get
        Set(ByVal value As String)
            _VacationType.Value = value
        End Set
    End Property

    Public Property HrVacForHoursWorked() As String
        Get
            Return _HrVacForHoursWorked.Value
        End Get
        Set(ByVal value As String)
            _HrVacForHoursWorked.Value = value
        End Set
    End Property

    Public Property DayVacForDaysWorked() As String
        Get
            Return _DayVacForDaysWorked.Value
        End Get
        Set(ByVal value As String)
            _DayVacForDaysWorked.Value = value
        End Set
    End Property

    Public Property AllocReportFMA() As String
        Get
            Return _AllocReportFMA.Value
        End Get
        Set(ByVal value As String)
            _AllocReportFMA.Value = value
        End Set
    End Property

    ''' <summary>
    ''' CostingPath is stored as text only; nothing here checks that it names an existing location.
    ''' </summary>
    Public Property CostingPath() As String
        Get
            Return _CostingPath.Value
        End Get
        Set(ByVal value As String)
            _CostingPath.Value = value
        End Set
    End Property

    ''' <summary>
    ''' Users is a single string column of up to 100 characters, not a collection.
    ''' </summary>
    Public Property Users() As String
        Get
            Return _Users.Value
        End Get
        Set(ByVal value As String)
            _Users.Value = value
        End Set
    End Property

#End Region

#Region " Constructors "
    ''' <summary>
    ''' Builds the object in a fixed order. First the base receives the persistence commands, then
    ''' AddDataFields fills Fields, so ManageDataFields runs over a complete collection.
    ''' AddDataFieldRules comes last because each TextRule points at a field object that is already
    ''' registered.
    ''' </summary>
    Public Sub New()
        ' The five SQL texts come from project resources in add, update, delete, get, list order.
        ' Each is paired with CommandType.Text, so despite the StoredProcedures type, the
        ' resources must hold command text rather than procedure names.
        MyBase.New(New Global.DD.Data.StoredProcedures(My.Resources.AddCompany, My.Resources.UpdateCompany, My.Resources.DeleteCompany, My.Resources.GetCompany, My.Resources.ListCompany, CommandType.Text, CommandType.Text, CommandType.Text, CommandType.Text, CommandType.Text))
        AddDataFields()
        ManageDataFields()
        AddDataFieldRules()
    End Sub

    ''' <summary>
    ''' Chains to the parameterless constructor first, so fields and rules are in place before the
    ''' engine is assigned. DataEngine then serves as the engine for the instance GetList.
    ''' </summary>
    Public Sub New(ByVal engine As Global.DD.Data.DBEngine)
        Me.New()
        DataEngine = engine
    End Sub
#End Region

#Region " Inherits "
    ''' <summary>
    ''' Gives the base class a fresh Company to fill. It uses the parameterless constructor, so the
    ''' new instance gets no engine from this object.
    ''' </summary>
    Public Overrides Function GetNewInstance() As Global.DD.Business.BusinessBase
        Return New Company
    End Function

    ''' <summary>
    ''' Passes this object's DataEngine to the shared overload. For an instance built with New() and
    ''' never given an engine, that is whatever DataEngine holds by default in the base.
    ''' </summary>
    Public Overridable Overloads Function GetList() As System.Collections.Generic.List(Of Company)
        Return GetList(DataEngine)
    End Function

    ''' <summary>
    ''' Shared, so a list can be loaded without first creating a Company. It delegates to the
    ''' generic base loader with Company as the type argument.
    ''' </summary>
    Public Shared Overloads Function GetList(ByVal engine As Global.DD.Data.DBEngine) As System.Collections.Generic.List(Of Company)
        Return Global.DD.Business.BusinessBase.GetList(Of Company)(engine)
    End Function
#End Region

#Region " Business Rules "
    ''' <summary>
    ''' Registers each DataField in the inherited Fields collection. The order follows the
    ''' declarations, except that _ID and _CompanyName are appended last, so any base code that
    ''' walks Fields sees them in this sequence. A field left out here would not be in Fields, even
    ''' though its property would still read and write it.
    ''' </summary>
    Protected Sub AddDataFields()
        Fields.Add(_TradeName)
        Fields.Add(_PAYERefNr)
        Fields.Add(_UIFRefNr)
        Fields.Add(_CompReg)
        Fields.Add(_ContactPerson)
        Fields.Add(_CPhone)
        Fields.Add(_CFax)
        Fields.Add(_CEmail)
        Fields.Add(_CAddr1)
        Fields.Add(_CAddr2)
        Fields.Add(_CAddr3)
        Fields.Add(_CAddr4)
        Fields.Add(_CPCode)
        Fields.Add(_PAddr1)
        Fields.Add(_PAddr2)
        Fields.Add(_PAddr3)
        Fields.Add(_PAddr4)
        Fields.Add(_PPCode)
        Fields.Add(_BalanceYearEndDate)
        Fields.Add(_EnvelopeR20Change)
        Fields.Add(_EnvelopeBigBanknote)
        Fields.Add(_DipInd)
        Fields.Add(_IRP5No)
        Fields.Add(_Bank)
        Fields.Add(_CompCode)
        Fields.Add(_CompName)
        Fields.Add(_CompAccNo)
        Fields.Add(_UserRef)
        Fields.Add(_ACBService)
        Fields.Add(_BankLanguage)
        Fields.Add(_Class)
        Fields.Add(_TaxCode)
        Fields.Add(_BatchNo)
        Fields.Add(_Test)
        Fields.Add(_PayMethod)
        Fields.Add(_BankCode)
        Fields.Add(_AccType)
        Fields.Add(_SickDaysInFirstMnths)
        Fields.Add(_SickFirstMonths)
        Fields.Add(_SickDaysInYearsCycle)
        Fields.Add(_SickYearsCycle)
        Fields.Add(_VacationDays)
        Fields.Add(_VacationType)
        Fields.Add(_HrVacForHoursWorked)
        Fields.Add(_DayVacForDaysWorked)
        Fields.Add(_AllocReportFMA)
        Fields.Add(_CostingPath)
        Fields.Add(_Users)
        ' _ID and _CompanyName, the two fields whose fourth argument is True, are added after all
        ' the others.
        Fields.Add(_ID)
        Fields.Add(_CompanyName)
    End Sub

    ''' <summary>
    ''' Builds one TextRule per string field, with a minimum of 0 and a maximum equal to the field's
    ''' declared size, then hands the list to the shared RulesManager for this object. The minimum
    ''' of 0 lets empty text pass, which matches the String.Empty default of every string field. _ID
    ''' and _Bank get no rule.
    ''' </summary>
    Protected Sub AddDataFieldRules()
        ' Exits early when the RulesManager already reports rules for this object, so the list
        ' below is built and added only when none is registered yet.
        If Global.DD.Business.BusinessBase.RulesManager.HasRulesFor(Me) Then Exit Sub

        ' Rules are gathered in this local list and registered in one call at the end, so an
        ' exception while building it leaves nothing partly registered.
        Dim r As New System.Collections.Generic.List(Of Global.DD.Business.Rules.Rule)

        ' TradeName Rules
        r.Add(New Global.DD.Business.Rules.TextRule(_TradeName, 0, 100, "TradeName must be between 0 and 100 characters in length."))

        ' CompanyName Rules
        r.Add(New Global.DD.Business.Rules.TextRule(_CompanyName, 0, 100, "CompanyName must be between 0 and 100 characters in length."))

        ' PAYERefNr Rules
        r.Add(New Global.DD.Business.Rules.TextRule(_PAYERefNr, 0, 10, "PAYERefNr must be between 0 and 10 characters in length."))

        ' UIFRefNr Rules
        r.Add(New Global.DD.Business.Rules.TextRule(_UIFRefNr, 0, 9, "UIFRefNr must be between 0 and 9 characters in length."))

        ' CompReg Rules
        r.Add(New Global.DD.Business.Rules.TextRule(_CompReg, 0, 12, "CompReg must be between 0 and 12 characters in length."))

        ' ContactPerson Rules
        r.Add(New Global.DD.Business.Rules.TextRule(_ContactPerson, 0, 30, "ContactPerson must be between 0 and 30 characters in length."))

        ' CPhone Rules
        r.Add(New Global.DD.Business.Rules.TextRule(_CPhone, 0, 16, "CPhone must be between 0 and 16 characters in length."))

        ' CFax Rules
        r.Add(New Global.DD.Business.Rules.TextRule(_CFax, 0, 16, "CFax must be between 0 and 16 characters in length."))

        ' CEmail Rules
        r.Add(New Global.DD.Business.Rules.TextRule(_CEmail, 0, 50, "CEmail must be between 0 and 50 characters in length."))

        ' CAddr1 Rules
        r.Add(New Global.DD.Business.Rules.TextRule(_CAddr1, 0, 50, "CAddr1 must be between 0 and 50 characters in length."))

        ' CAddr2 Rules
        r.Add(New Global.DD.Business.Rules.TextRule(_CAddr2, 0, 50, "CAddr2 must be between 0 and 50 characters in length."))

        ' CAddr3 Rules
        r.Add(New Global.DD.Business.Rules.TextRule(_CAddr3, 0, 50, "CAddr3 must be between 0 and 50 characters in length."))

        ' CAddr4 Rules
        r.Add(New Global.DD.Business.Rules.TextRule(_CAddr4, 0, 50, "CAddr4 must be between 0 and 50 characters in length."))

        ' CPCode Rules
        r.Add(New Global.DD.Business.Rules.TextRule(_CPCode, 0, 6, "CPCode must be between 0 and 6 characters in length."))

        ' PAddr1 Rules
        r.Add(New Global.DD.Business.Rules.TextRule(_PAddr1, 0, 50, "PAddr1 must be between 0 and 50 characters in length."))

        ' PAddr2 Rules
        r.Add(New Global.DD.Business.Rules.TextRule(_PAddr2, 0, 50, "PAddr2 must be between 0 and 50 characters in length."))

        ' PAddr3 Rules
        r.Add(New Global.DD.Business.Rules.TextRule(_PAddr3, 0, 50, "PAddr3 must be between 0 and 50 characters in length."))

        ' PAddr4 Rules
        r.Add(New Global.DD.Business.Rules.TextRule(_PAddr4, 0, 50, "PAddr4 must be between 0 and 50 characters in length."))

        ' PPCode Rules
        r.Add(New Global.DD.Business.Rules.TextRule(_PPCode, 0, 6, "PPCode must be between 0 and 6 characters in length."))

        ' BalanceYearEndDate Rules
        r.Add(New Global.DD.Business.Rules.TextRule(_BalanceYearEndDate, 0, 10, "BalanceYearEndDate must be between 0 and 10 characters in length."))

        ' EnvelopeR20Change Rules
        r.Add(New Global.DD.Business.Rules.TextRule(_EnvelopeR20Change, 0, 10, "EnvelopeR20Change must be between 0 and 10 characters in length."))

        ' EnvelopeBigBanknote Rules
        r.Add(New Global.DD.Business.Rules.TextRule(_EnvelopeBigBanknote, 0, 10, "EnvelopeBigBanknote must be between 0 and 10 characters in length."))

        ' DipInd Rules
        r.Add(New Global.DD.Business.Rules.TextRule(_DipInd, 0, 2, "DipInd must be between 0 and 2 characters in length."))

        ' IRP5No Rules
        r.Add(New Global.DD.Business.Rules.TextRule(_IRP5No, 0, 8, "IRP5No must be between 0 and 8 characters in length."))

        ' CompCode Rules
        r.Add(New Global.DD.Business.Rules.TextRule(_CompCode, 0, 20, "CompCode must be between 0 and 20 characters in length."))

        ' CompName Rules
        r.Add(New Global.DD.Business.Rules.TextRule(_CompName, 0, 100, "CompName must be between 0 and 100 characters in length."))

        ' CompAccNo Rules
        r.Add(New Global.DD.Business.Rules.TextRule(_CompAccNo, 0, 20, "CompAccNo must be between 0 and 20 characters in length."))

        ' UserRef Rules
        r.Add(New Global.DD.Business.Rules.TextRule(_UserRef, 0, 20, "UserRef must be between 0 and 20 characters in length."))

        ' ACBService Rules
        r.Add(New Global.DD.Business.Rules.TextRule(_ACBService, 0, 20, "ACBService must be between 0 and 20 characters in length."))

        ' BankLanguage Rules
        r.Add(New Global.DD.Business.Rules.TextRule(_BankLanguage, 0, 20, "BankLanguage must be between 0 and 20 characters in length."))

        ' Class Rules
        r.Add(New Global.DD.Business.Rules.TextRule(_Class, 0, 20, "Class must be between 0 and 20 characters in length."))

        ' TaxCode Rules
        r.Add(New Global.DD.Business.Rules.TextRule(_TaxCode, 0, 20, "TaxCode must be between 0 and 20 characters in length."))

        ' BatchNo Rules
        r.Add(New Global.DD.Business.Rules.TextRule(_BatchNo, 0, 20, "BatchNo must be between 0 and 20 characters in length."))

        ' Test Rules
        r.Add(New Global.DD.Business.Rules.TextRule(_Test, 0, 20, "Test must be between 0 and 20 characters in length."))

        ' PayMethod Rules
        r.Add(New Global.DD.Business.Rules.TextRule(_PayMethod, 0, 20, "PayMethod must be between 0 and 20 characters in length."))

        ' BankCode Rules
        r.Add(New Global.DD.Business.Rules.TextRule(_BankCode, 0, 20, "BankCode must be between 0 and 20 characters in length."))

        ' AccType Rules
        r.Add(New Global.DD.Business.Rules.TextRule(_AccType, 0, 20, "AccType must be between 0 and 20 characters in length."))

        ' SickDaysInFirstMnths Rules
        r.Add(New Global.DD.Business.Rules.TextRule(_SickDaysInFirstMnths, 0, 20, "SickDaysInFirstMnths must be between 0 and 20 characters in length."))

        ' SickFirstMonths Rules
        r.Add(New Global.DD.Business.Rules.TextRule(_SickFirstMonths, 0, 20, "SickFirstMonths must be between 0 and 20 characters in length."))

        ' SickDaysInYearsCycle Rules
        r.Add(New Global.DD.Business.Rules.TextRule(_SickDaysInYearsCycle, 0, 20, "SickDaysInYearsCycle must be between 0 and 20 characters in length."))

        ' SickYearsCycle Rules
        r.Add(New Global.DD.Business.Rules.TextRule(_SickYearsCycle, 0, 20, "SickYearsCycle must be between 0 and 20 characters in length."))

        ' VacationDays Rules
        r.Add(New Global.DD.Business.Rules.TextRule(_VacationDays, 0, 20, "VacationDays must be between 0 and 20 characters in length."))

        ' VacationType Rules
        r.Add(New Global.DD.Business.Rules.TextRule(_VacationType, 0, 20, "VacationType must be between 0 and 20 characters in length."))

        ' HrVacForHoursWorked Rules
        r.Add(New Global.DD.Business.Rules.TextRule(_HrVacForHoursWorked, 0, 20, "HrVacForHoursWorked must be between 0 and 20 characters in length."))

        ' DayVacForDaysWorked Rules
        r.Add(New Global.DD.Business.Rules.TextRule(_DayVacForDaysWorked, 0, 20, "DayVacForDaysWorked must be between 0 and 20 characters in length."))

        ' AllocReportFMA Rules
        r.Add(New Global.DD.Business.Rules.TextRule(_AllocReportFMA, 0, 50, "AllocReportFMA must be between 0 and 50 characters in length."))

        ' CostingPath Rules
        r.Add(New Global.DD.Business.Rules.TextRule(_CostingPath, 0, 100, "CostingPath must be between 0 and 100 characters in length."))

        ' Users Rules
        r.Add(New Global.DD.Business.Rules.TextRule(_Users, 0, 100, "Users must be between 0 and 100 characters in length."))

        ' Registration happens once, after all the rules are built. A string field whose rule is
        ' omitted above would have no length check from this class.
        Global.DD.Business.BusinessBase.RulesManager.Add(Me, r)
    End Sub

#End Region

End Class
End Namespace
