' Exports employee and pay data from a Jet database into one working file, either as sectioned CSV
' text or as a single XML document; WriteExport picks the path from ApplicationManager.Source and
' ApplicationManager.Format. The CSV path lists each table through a stored procedure on the
' master DBEngine and writes bracketed sections, one method per section, all sharing the _writer
' field, in the order fixed by CreateCSVFile. Each CSV section also advances a progress bar on the
' calling form. The XML path fills a DataSet per table over the OleDb Connection and writes each
' to a scratch file in the current directory. TempXML strips each scratch file's wrapper and
' renames its row elements, then MainXML appends the results between a header and a closing root
' tag in WorkingFilename, after which the scratch files are deleted. OpenConnection must succeed
' before either path runs, and WriteExport closes Connection afterwards.
Option Strict On
Imports DD.Core.DD.IO
Imports DD.Data
Imports DD.Data.SQL
Imports DD.Data.Jet
Imports DD.Data.Condition
Imports DD.UI
Imports DD.Master

Imports System.Data
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports System.IO

''' <summary>
''' _writer and _engine carry state from ExportCSV into the section writers, while Connection and
''' DbFilename carry state from OpenConnection into the XML path and WriteExport.
''' </summary>
Public Class ExportData
    Inherits dd.Sinc.Business.Helper

    ''' <summary>
    ''' Open only while ExportCSV runs; the section methods write through it and assume it is set,
    ''' so they cannot be called on their own.
    ''' </summary>
    Private _writer As StreamWriter
    ''' <summary>
    ''' Taken from DDApplication.Manager.MasterEngine at the start of each ExportCSV call; every CSV
    ''' section lists its rows through this engine's stored procedures.
    ''' </summary>
    Private _engine As DBEngine

    Private _email As String = String.Empty
    Public Property Email() As String
        Get
            Return _email
        End Get
        Set(ByVal value As String)
            _email = value
        End Set
    End Property

    ''' <summary>
    ''' Returns False without touching any file when DbFilename does not exist. Otherwise it makes
    ''' sure the working folder exists, opens WorkingFilename afresh (overwriting any earlier
    ''' content), writes every section and returns True. An exception from a section still closes
    ''' the file through the Finally and then reaches the caller.
    ''' </summary>
    Public Function ExportCSV(ByRef syncForm As Form) As Boolean

        If System.IO.File.Exists(DbFilename) = False Then Return False

        _engine = DDApplication.Manager.MasterEngine
        ' The folder is created whenever TestWorkingPath returns False, so the StreamWriter below
        ' can create its file there.
        If TestWorkingPath() = False Then
            Directory.CreateDirectory(WorkingPath)
        End If

        ' Because the Finally below resets _writer to Nothing, each call creates a new writer and
        ' starts the file from empty.
        If _writer Is Nothing Then
            _writer = New StreamWriter(WorkingFilename)
        End If

        Try
            If CreateCSVFile(syncForm) = False Then Return False

            _writer.Flush()
        Finally
            _writer.Close()
            ' Clearing the writer makes the next call start a new file, also after a section
            ' failed.
            _writer = Nothing
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Writes the sections in a fixed order: coin groups, company and farms, workers, worker
    ''' groups, job descriptions, pay screen fields, languages, settings. A False stops the chain,
    ''' but every section writer in this class returns True, so the chain only stops early through
    ''' an exception. The eight sections add 80 to the progress bar in total.
    ''' </summary>
    Private Function CreateCSVFile(ByRef syncForm As Form) As Boolean

        If WriteCoingroupTableToCSV(syncForm) = False Then Return False
        If WriteCompanyAndFarmTableToCSV(syncForm) = False Then Return False
        If WriteEmployeeTableToCSV(syncForm) = False Then Return False
        If WriteEmployeeGroupTableToCSV(syncForm) = False Then Return False
        If WriteJobTypeTableToCSV(syncForm) = False Then Return False
        If WritePayFieldTableToCSV(syncForm) = False Then Return False
        If WriteLanguageTableToCSV(syncForm) = False Then Return False
        If WriteSettingsTableToCSV(syncForm) = False Then Return False
        Return True

    End Function

    ''' <summary>
    ''' Emits a [JobDescriptions] section from ListJobType: two header lines, then one line of
    ''' LegacyId and Description per row whose trimmed LegacyId is not empty. An empty result writes
    ''' nothing, not even the header. A result whose LegacyIds are all blank writes only the two
    ''' header lines. A DBNull LegacyId cannot be cast to String and makes the cast throw.
    ''' </summary>
    Private Function WriteJobTypeTableToCSV(ByRef syncForm As Form) As Boolean

        'Do the JobType Stuff
        Dim ListCommand As DBCommand = _engine.CommandCreate("ListJobType", CommandType.StoredProcedure)
        Dim dtable As New DataTable
        _engine.RecordGetList(ListCommand, dtable)
        If Not dtable Is Nothing AndAlso dtable.Rows.Count > 0 Then
            _writer.WriteLine("[JobDescriptions]")
            _writer.WriteLine("JobDescr,Descr")
            'TableID,Description
            For Each JobTypeRow As DataRow In dtable.Rows
                ' Values are joined with commas; QuoteCSVText quotes a Description holding a
                ' comma, so that the importer reads it as one column.
                If CType(JobTypeRow("LegacyId"), String).Trim.Length > 0 Then
                    'JobDescr,Descr
                    _writer.WriteLine(QuoteCSVText(JobTypeRow("LegacyId")) & "," & QuoteCSVText(JobTypeRow("Description")))
                End If
            Next
        End If

        'Call increment ProgressBar
        IncrementProgressBar(syncForm)
        Return True
    End Function

    ''' <summary>
    ''' Same shape as WriteJobTypeTableToCSV, using ListCoinGroup under [CoinGroups]; this is the
    ''' first section in the file.
    ''' </summary>
    Private Function WriteCoingroupTableToCSV(ByRef syncForm As Form) As Boolean

        'Do the CoinGroup Stuff
        Dim ListCommand As DBCommand = _engine.CommandCreate("ListCoinGroup", CommandType.StoredProcedure)
        Dim dtable As New DataTable
        _engine.RecordGetList(ListCommand, dtable)
        If Not dtable Is Nothing AndAlso dtable.Rows.Count > 0 Then
            _writer.WriteLine("[CoinGroups]")
            _writer.WriteLine("CoinGroup,Descr")
            'TableID,Description
            For Each CoinRow As DataRow In dtable.Rows
                If CType(CoinRow("LegacyId"), String).Trim.Length > 0 Then
                    'CoinGroup,Descr
                    _writer.WriteLine(QuoteCSVText(CoinRow("LegacyId")) & "," & QuoteCSVText(CoinRow("Description")))
                End If
            Next
        End If

        'Call increment ProgressBar
        IncrementProgressBar(syncForm)
        Return True
    End Function

    ''' <summary>
    ''' Writes one [Company] line per farm, not per company. Each farm row is joined to its company
    ''' rows by comparing CompanyId as text, so company-level values such as the trade name, PAYE,
    ''' UIF and registration numbers, diplomatic indemnity and IRP5 number repeat on every farm of
    ''' that company. The header depends on the company list having rows, but the data lines come
    ''' from the farm list, so an empty farm list leaves just the header.
    ''' </summary>
    Private Function WriteCompanyAndFarmTableToCSV(ByRef syncForm As Form) As Boolean

        'Do Company and Farm Stuff
        Dim ListCommand As DBCommand = _engine.CommandCreate("ListCompany", CommandType.StoredProcedure)
        Dim CompanyTable As New DataTable
        _engine.RecordGetList(ListCommand, CompanyTable)
        'Get Farm
        ListCommand = _engine.CommandCreate("ListFarm", CommandType.StoredProcedure)
        Dim farmTable As New DataTable
        _engine.RecordGetList(ListCommand, farmTable)

        Dim row, rw, re, rt As DataRow

        If Not CompanyTable Is Nothing AndAlso CompanyTable.Rows.Count > 0 Then

            _writer.WriteLine("[Company]")
            _writer.WriteLine("Id,TradeName,CompanyName,PAYRefNr,UIFRefNr,CompReg,ContactPerson,CPhone,CFax,CMail,CAddr1,CAddr2,CAddr3," & _
                "CAddr4,CPCode,PAddr1,PAddr2,PAddr3,PAddr4,PPCode,BalanceYearEndDate,EnvelopeR20Change,EvvelopeBigBanknote,DipInd,IRP5No," & _
                "CompCode,CompName,CompAccNo,UserRef,ACBService,BankLanguage,Class,TaxCode,BatchNo,Test,PayMethod,BankCode," & _
                "SickDaysInFirstMnths,SickFirstMonths,SickDaysInYearsCycle,SickYearsCycle,VacationDays,VacationType,HrVacForHoursWorked," & _
                "DayVacForDaysWorked,AllocReportFMA,CostingPath")

            ' Farms with a blank LegacyId are skipped; the farm's LegacyId becomes the Id column.
            For Each row In farmTable.Rows
                If CType(row("LegacyId"), String).Trim.Length > 0 Then
                    'Company Stuff
                    _writer.Write(QuoteCSVText(row("LegacyId")) & ",")
                    ' Each company lookup writes its columns once per matching company row. A farm
                    ' with no matching company drops those columns and shifts the rest of the line
                    ' left, and a duplicated CompanyId repeats them. The same holds for the two
                    ' lookups further down.
                    For Each rw In CompanyTable.Rows
                        If (CType(row("CompanyId"), String) = CType(rw("CompanyId"), String)) Then
                            _writer.Write(QuoteCSVText(rw("Description")) & ",")
                        End If
                    Next
                    ' CompanyName takes the farm's Description, while TradeName above took the
                    ' company's Description.
                    _writer.Write(QuoteCSVText(row("Description")) & ",")
                    For Each re In CompanyTable.Rows
                        If (CType(row("CompanyId"), String) = CType(re("CompanyId"), String)) Then
                            _writer.Write(QuoteCSVText(re("PAYERefNumber")) & "," & QuoteCSVText(re("UIFRefNumber")) & "," & QuoteCSVText(re("CompanyRegistration")) & ",")
                        End If
                    Next

                    _writer.Write(QuoteCSVText(row("ContactPerson")) & "," & QuoteCSVText(row("Telephone")) & "," & QuoteCSVText(row("Fax")) & "," & QuoteCSVText(row("Email")) & "," & QuoteCSVText(row("PostalAddress1")) & "," & QuoteCSVText(row("PostalAddress2")) & "," & QuoteCSVText(row("PostalAddress3")) & "," & QuoteCSVText(row("PostalAddress4")) & "," & QuoteCSVText(row("PostalCode")) & "," & QuoteCSVText(row("PhysicalAddress1")) & "," & QuoteCSVText(row("PhysicalAddress2")) & "," & QuoteCSVText(row("PhysicalAddress3")) & "," & QuoteCSVText(row("PhysicalAddress4")) & "," & QuoteCSVText(row("PhysicalCode")) & ",")
                    ' An empty BalanceYearEndDate is written as an empty text.
                    _writer.Write(ConvertDateToText(row("BalanceYearEndDate"), "/") & ",")
                    _writer.Write(ConvertBoolToText(CType(row("EnvelopeR50Change"), Boolean)) & ",")
                    _writer.Write(QuoteCSVText(row("EnvelopeBigBankNote")) & ",")
                    For Each rt In CompanyTable.Rows
                        If (CType(row("CompanyId"), String) = CType(rt("CompanyId"), String)) Then
                            _writer.Write(ConvertBoolToText(CType(rt("DiplomaticIndemnity"), Boolean)) & ",")
                            _writer.Write(QuoteCSVText(rt("IRP5Number")) & ",")
                        End If
                    Next
                    ' The banking and leave values pass through QuoteCSVText with no other
                    ' conversion. The line ends with CostingPath and a line break, so unlike the
                    ' workers section it has no trailing comma.
                    _writer.Write(QuoteCSVText(row("CompanyCode")) & "," & QuoteCSVText(row("CompName")) & "," & QuoteCSVText(row("CompanyAccountNumber")) & "," & QuoteCSVText(row("UserRef")) & "," & QuoteCSVText(row("ACBService")) & "," & QuoteCSVText(row("BankLanguage")) & "," & QuoteCSVText(row("BankClass")) & "," & QuoteCSVText(row("TaxCode")) & "," & QuoteCSVText(row("BatchNo")) & "," & QuoteCSVText(row("Test")) & "," & QuoteCSVText(row("PayMethod")) & "," & QuoteCSVText(row("BankCode")) & ",")
                    _writer.WriteLine(QuoteCSVText(row("SickDaysInFirstMonths")) & "," & QuoteCSVText(row("SickFirstMonths")) & "," & QuoteCSVText(row("SickDaysInYearsCycle")) & "," & QuoteCSVText(row("SickYearsCycle")) & "," & QuoteCSVText(row("VacationDays")) & "," & QuoteCSVText(row("VacationType")) & "," & QuoteCSVText(row("HourVacationForHoursWorked")) & "," & QuoteCSVText(row("DayVacationForDaysWorked")) & "," & QuoteCSVText(row("AllocReportFMA")) & "," & QuoteCSVText(row("CostingPath")))
                End If
            Next

        End If

        'Call increment ProgressBar
        IncrementProgressBar(syncForm)
        Return True
    End Function

    Private Function WriteEmployeeGroupTableToCSV(ByRef syncForm As Form) As Boolean

        'Do the EmployeeGroup Stuff
        Dim ListCommand As DBCommand = _engine.CommandCreate("ListEmployeeGroup", CommandType.StoredProcedure)
        Dim dtable As New DataTable
        _engine.RecordGetList(ListCommand, dtable)
        If Not dtable Is Nothing AndAlso dtable.Rows.Count > 0 Then
            _writer.WriteLine("[WorkerGroups]")
            _writer.WriteLine("WorkGroup,Descr")
            'TableID,Description
            For Each GroupRow As DataRow In dtable.Rows
                If CType(GroupRow("LegacyId"), String).Trim.Length > 0 Then
                    'WorkGroup,Descr
                    _writer.WriteLine(QuoteCSVText(GroupRow("LegacyId")) & "," & QuoteCSVText(GroupRow("Description")))
                End If
            Next
        End If

        'Call increment ProgressBar
        IncrementProgressBar(syncForm)
        Return True
    End Function

    ''' <summary>
    ''' Builds the [Workers] section. All lookup lists are loaded once up front, then each employee
    ''' with a non-blank LegacyId becomes one line, pieced together from several Write calls and
    ''' ended by WriteLine. Foreign keys are resolved by linear scans that compare ids as text:
    ''' JobTypeId gives JobTypeCode, EmployeeGroupId gives the group's Code, CoinGroupId gives the
    ''' coin group's LegacyId, FarmId gives the farm's LegacyId and LanguageId gives the language's
    ''' Description. For n employees and m rows in a lookup list, each scan costs n×m comparisons.
    ''' </summary>
    Private Function WriteEmployeeTableToCSV(ByRef syncForm As Form) As Boolean

        'Do the Employee Stuff
        Dim EmpListCommand As DBCommand = _engine.CommandCreate("ListEmployee", CommandType.StoredProcedure)
        Dim EmpTable As New DataTable
        _engine.RecordGetList(EmpListCommand, EmpTable)

        'Get JobTypes
        Dim JobTypeListCommand As DBCommand = _engine.CommandCreate("ListJobType", CommandType.StoredProcedure)
        Dim JobTypeTable As New DataTable
        _engine.RecordGetList(JobTypeListCommand, JobTypeTable)

        'Get Employee Groups
        Dim EmployeeGroupListCommand As DBCommand = _engine.CommandCreate("ListEmployeeGroup", CommandType.StoredProcedure)
        Dim EmployeeGroupTable As New DataTable
        _engine.RecordGetList(EmployeeGroupListCommand, EmployeeGroupTable)

        'Get Coin Groups
        Dim CoinGroupListCommand As DBCommand = _engine.CommandCreate("ListCoinGroup", CommandType.StoredProcedure)
        Dim CoinGroupTable As New DataTable
        _engine.RecordGetList(CoinGroupListCommand, CoinGroupTable)

        'Get Languages
        Dim LanguageListCommand As DBCommand = _engine.CommandCreate("ListLanguage", CommandType.StoredProcedure)
        Dim LanguageTable As New DataTable
        _engine.RecordGetList(LanguageListCommand, LanguageTable)

        'Get Settings
        Dim settingListCommand As DBCommand = _engine.CommandCreate("ListSetting", CommandType.StoredProcedure)
        Dim settingTable As New DataTable
        _engine.RecordGetList(settingListCommand, settingTable)

        'Get Farm
        Dim farmListCommand As DBCommand = _engine.CommandCreate("ListFarm", CommandType.StoredProcedure)
        Dim farmTable As New DataTable
        _engine.RecordGetList(farmListCommand, farmTable)

        Dim row, rw, re, rt, rr As DataRow

        If Not EmpTable Is Nothing AndAlso EmpTable.Rows.Count > 0 Then

            _writer.WriteLine("[Workers]")
            _writer.WriteLine("Number,Initials,Surname,FirstName,Nickname,JobDescr,WorkGroup,CoinGroup,CoinNr,IDNr,PassportNr,TaxNr," & _
                "CCTrustNr,DirectiveNr,Addr1,Addr2,Addr3,Addr4,Code,BankBranch,AccNo,AccName,AccType,BirthDate,StartDate,ResignationDate," & _
                "TaxYearStartDate,StartWage,CurrentWage,PeriodLength,AnnualLeave,RoundCent,PAYERate,NatOfPers,AnnuityNo1,AnnuityNo2," & _
                "AnnuityNo3,AnnuityNo4,AnnuityNo5,Notes,EnvelopeMessage,TaxYearEndDate,LeavePeriods,LeaveDays,LastActiveDate,LastBruto," & _
                "LastAddit,LastDeduct,LastNetto,TempCoinGroup,Active,RoundOff,DeductPAYE,DeductUnion,DeductUIF,Benefits,TempWorker," & _
                "OverDeduct,Contractor,Sex,PaymentMet,OvertimeOn,New,OldActive,Selected,Photo,Payslip,LabourBroker,Company,Status,UIFreason,VacationType,Language")

            For Each row In EmpTable.Rows
                ' Employees with a blank LegacyId are skipped. For the Number column, a LegacyId
                ' of 17|2 gives 17, and one with no bar is written whole, because Split then
                ' returns the entire text as element 0.
                If CType(row("LegacyId"), String).Trim.Length > 0 Then
                    ' A worker imported from XML has the LegacyId "Number|Company"; the Number
                    ' column takes the number alone.
                    _writer.Write(QuoteCSVText(CType(row("LegacyId"), String).Split("|"c)(0)) & "," & QuoteCSVText(row("Initials")) & "," & QuoteCSVText(row("Surname")) & _
                        "," & QuoteCSVText(row("FirstName")) & "," & QuoteCSVText(row("Nickname")) & ",")
                    ' A missing or duplicated match in any of these scans drops or repeats that
                    ' column, shifting every later value on the line, as in the company section.
                    For Each re In JobTypeTable.Rows
                        If (CType(row("JobTypeId"), String) = CType(re("JobTypeId"), String)) Then
                            _writer.Write(QuoteCSVText(re("JobTypeCode")) & ",")
                        End If
                    Next
                    For Each rw In EmployeeGroupTable.Rows
                        If (CType(row("EmployeeGroupId"), String) = CType(rw("EmployeeGroupId"), String)) Then
                            _writer.Write(QuoteCSVText(rw("Code")) & ",")
                        End If
                    Next
                    For Each rt In CoinGroupTable.Rows
                        If (CType(row("CoinGroupId"), String) = CType(rt("CoinGroupId"), String)) Then
                            _writer.Write(QuoteCSVText(rt("LegacyId")) & ",")
                        End If
                    Next
                    ' AccType takes the raw BankAccountTypeId value, not a looked-up name.
                    _writer.Write(QuoteCSVText(row("CoinNumber")) & "," & QuoteCSVText(row("IdNumber")) & "," & QuoteCSVText(row("PassportNumber")) & "," & QuoteCSVText(row("TaxNumber")) & "," & QuoteCSVText(row("CCTrustNumber")) & "," & QuoteCSVText(row("DirectiveNumber")) & "," & QuoteCSVText(row("PhysicalAddress1")) & "," & QuoteCSVText(row("PhysicalAddress2")) & "," & QuoteCSVText(row("PhysicalAddress3")) & "," & QuoteCSVText(row("PhysicalAddress4")) & "," & QuoteCSVText(row("PhysicalAddressCode")) & "," & QuoteCSVText(row("BankBranch")) & "," & QuoteCSVText(row("BankAccountNumber")) & "," & QuoteCSVText(row("BankAccountName")) & "," & QuoteCSVText(row("BankAccountTypeId")) & ",")
                    ' An empty date column is written as an empty text.
                    _writer.Write(ConvertDateToText(row("BirthDate"), "/") & "," & ConvertDateToText(row("StartDate"), "/") & "," & _
                        ConvertDateToText(row("Resignationdate"), "/") & "," & ConvertDateToText(row("TaxYearStartDate"), "/") & "," & _
                        QuoteCSVText(row("StartWage")) & "," & QuoteCSVText(row("CurrentWage")) & "," & QuoteCSVText(row("PeriodLength")) & "," & _
                        QuoteCSVText(row("AnnualLeave")) & "," & QuoteCSVText(row("RoundCent")) & "," & QuoteCSVText(row("PAYERate")) & "," & _
                        QuoteCSVText(row("NatureOfPerson")) & "," & QuoteCSVText(row("Annuity1")) & "," & QuoteCSVText(row("Annuity2")) & "," & _
                        QuoteCSVText(row("Annuity3")) & "," & QuoteCSVText(row("Annuity4")) & "," & QuoteCSVText(row("Annuity5")) & "," & _
                        QuoteCSVText(row("Notes")) & "," & QuoteCSVText(row("EnvelopeMessage")) & "," & ConvertDateToText(row("TaxYearEndDate"), "/") & "," & _
                        QuoteCSVText(row("LeavePeriods")) & "," & QuoteCSVText(row("LeaveDays")) & "," & ConvertDateToText(row("LastActiveDate"), "/") & "," & _
                        QuoteCSVText(row("LastBruto")) & "," & QuoteCSVText(row("LastEdit")) & "," & QuoteCSVText(row("LastDeduct")) & "," & _
                        QuoteCSVText(row("LastNetto")) & "," & QuoteCSVText(row("TempCoinGroup")) & "," & ConvertBoolToText(CType(row("IsActive"), _
                        Boolean)) & "," & ConvertBoolToText(CType(row("RoundOff"), Boolean)) & "," & ConvertBoolToText( _
                        CType(row("DeductPAYE"), Boolean)) & "," & ConvertBoolToText(CType(row("DeductUnion"), Boolean)) & "," & _
                        ConvertBoolToText(CType(row("DeductUIF"), Boolean)) & "," & ConvertBoolToText(CType(row("Benefits"), Boolean)) _
                        & "," & ConvertBoolToText(CType(row("IsTemporaryWorker"), Boolean)) & "," & ConvertBoolToText( _
                        CType(row("OverDeduct"), Boolean)) & "," & ConvertBoolToText(CType(row("IsContractor"), Boolean)) & "," & _
                        ConvertNumberToGender(CType(row("Gender"), Integer)) & "," & QuoteCSVText(row("PaymentMethod")) & "," & _
                        QuoteCSVText(row("OvertimeOn")) & "," & ConvertBoolToText(CType(row("NewEmployee"), Boolean)) & "," & _
                        ConvertBoolToText(CType(row("OldActive"), Boolean)) & "," & ConvertBoolToText(CType(row("Selected"), Boolean)) _
                        & "," & QuoteCSVText(row("Photo")) & "," & QuoteCSVText(row("Payslip")) & "," & ConvertBoolToText(CType(row( _
                        "IsLabourBroker"), Boolean)) & ",")

                    ' The Company column holds the farm's LegacyId, the same value the [Company]
                    ' section writes in its Id column.
                    For Each re In farmTable.Rows
                        If (CType(row("FarmId"), String) = CType(re("FarmId"), String)) Then
                            _writer.Write(QuoteCSVText(re("LegacyId")) & ",")
                        End If
                    Next
                    _writer.Write(QuoteCSVText(row("Status")) & "," & QuoteCSVText(row("UIFReason")) & "," & QuoteCSVText(row("VacationType")) & ",")
                    ' The worker's line ends here, after the language and a trailing comma, also
                    ' when no language matches.
                    For Each rr In LanguageTable.Rows
                        If (CType(row("LanguageId"), String) = CType(rr("LanguageId"), String)) Then
                            _writer.Write(QuoteCSVText(rr("Description")) & ",")
                        End If
                    Next
                    _writer.WriteLine()
                End If
            Next
        End If

        'Call increment ProgressBar
        IncrementProgressBar(syncForm)
        Return True
    End Function

    ''' <summary>
    ''' Writes [PayScreenFields], one line per pay field with a non-blank LegacyId. Type and the
    ''' three colour values go through CInt and are written as plain numbers without QuoteCSVText. A
    ''' DBNull in any of them, or in one of the Boolean columns, makes the cast throw.
    ''' </summary>
    Private Function WritePayFieldTableToCSV(ByRef syncForm As Form) As Boolean

        'Do the Payfield Stuff
        Dim ListCommand As DBCommand = _engine.CommandCreate("ListPayField", CommandType.StoredProcedure)
        Dim dTable As New DataTable
        _engine.RecordGetList(ListCommand, dTable)
        Dim FormulaString As String


        If Not dTable Is Nothing AndAlso dTable.Rows.Count > 0 Then
            _writer.WriteLine("[PayScreenFields]")
            _writer.WriteLine("Number,Tipe,Descr,Editable,NegBal,PrintWage,PrintNot0,ClearPEnd,ClearYEnd,FormatHour,Decimals,Factor,PercTaxable,CalcSick,InclBenefits,FColor,BColor,SColor,CalcLeavePeriods,Changed,FullHours,Formula,CalcUIF,Equity")
            'TableID,Description
            For Each PayFieldRow As DataRow In dTable.Rows
                If CType(PayFieldRow("LegacyId"), String).Trim.Length > 0 Then

                    ' Line feeds and carriage returns are stripped so a multi-line formula stays
                    ' on one CSV line. A formula holding a comma is quoted.
                    FormulaString = CType(PayFieldRow("Formula"), String).Replace(ControlChars.Lf, "")
                    ' Removing LF and then CR also covers CR LF pairs and lone CRs. The pieces are
                    ' joined with nothing between them, so two statements on separate lines end up
                    ' touching.
                    FormulaString = FormulaString.Replace(ControlChars.Cr, "")

                    If Convert.ToBoolean(InStr(FormulaString, "IF A025 >= B004 THEN B = 1 ENDIF")) = True Then Application.DoEvents()

                    '0 Payfield,1 ='Number,2 ='Tipe,3 ='Descr,4 ='Editable,5 ='NegBal,6 ='PrintWage,7 ='PrintNot0,8 ='ClearPEnd,9 ='ClearYEnd,10 ='FormatHour,11 ='Decimals,12 ='Factor,13 ='PercTaxable,14 ='CalcSick,15 ='InclBenefits,16 ='FColor,17 ='BColor,18 ='SColor,19 ='CalcLeavePeriods,20 ='Changed,21 ='FullHours,22 ='Formula,23 ='CalcUIF,24 ='Equity
                    _writer.WriteLine(QuoteCSVText(PayFieldRow("LegacyId")) & "," & CType(CInt(PayFieldRow("Type")), String) & "," & QuoteCSVText(PayFieldRow("Description")) & "," & ConvertBoolToText(CType(PayFieldRow("Editable"), Boolean)) & "," & ConvertBoolToText(CType(PayFieldRow("NegativeBalance"), Boolean)) & "," & ConvertBoolToText(CType(PayFieldRow("PrintWage"), Boolean)) & "," & QuoteCSVText(PayFieldRow("PrintNotZero")) & "," & ConvertBoolToText(CType(PayFieldRow("ClearPeriodEnd"), Boolean)) & "," & ConvertBoolToText(CType(PayFieldRow("ClearYearEnd"), Boolean)) & "," & ConvertBoolToText(CType(PayFieldRow("FormatHour"), Boolean)) & "," & QuoteCSVText(PayFieldRow("Decimals")) & "," & QuoteCSVText(PayFieldRow("Factor")) & "," & QuoteCSVText(PayFieldRow("PercentageTaxable")) & "," & ConvertBoolToText(CType(PayFieldRow("CalculateSick"), Boolean)) & "," & ConvertBoolToText(CType(PayFieldRow("IncludeBenefits"), Boolean)) & "," & CType(CInt(PayFieldRow("ForeColor")), String) & "," & CType(CInt(PayFieldRow("BackColor")), String) & "," & CType(CInt(PayFieldRow("SColor")), String) & "," & ConvertBoolToText(CType(PayFieldRow("CalculateLeavePeriods"), Boolean)) & "," & ConvertBoolToText(CType(PayFieldRow("Changed"), Boolean)) & "," & ConvertBoolToText(CType(PayFieldRow("FullHours"), Boolean)) & "," & QuoteCSVText(FormulaString) & "," & ConvertBoolToText(CType(PayFieldRow("CalculateUIF"), Boolean)) & "," & ConvertBoolToText(CType(PayFieldRow("Equity"), Boolean)))

                End If
            Next
        End If

        'Call increment ProgressBar
        IncrementProgressBar(syncForm)
        Return True
    End Function

    ''' <summary>
    ''' Writes [Language] with Description only. LegacyId still decides which rows are exported but
    ''' is not written. The workers section refers to languages by this same Description.
    ''' </summary>
    Private Function WriteLanguageTableToCSV(ByRef syncForm As Form) As Boolean

        'Do the Language Stuff
        Dim listCommand As DBCommand = _engine.CommandCreate("ListLanguage", CommandType.StoredProcedure)
        Dim dTable As New DataTable
        _engine.RecordGetList(listCommand, dTable)
        If Not dTable Is Nothing AndAlso dTable.Rows.Count > 0 Then
            _writer.WriteLine("[Language]")
            _writer.WriteLine("Description")
            For Each langRow As DataRow In dTable.Rows
                If CType(langRow("LegacyId"), String).Trim.Length > 0 Then
                    _writer.WriteLine(QuoteCSVText(langRow("Description")))
                End If
            Next
        End If

        'Call increment ProgressBar
        IncrementProgressBar(syncForm)
        Return True
    End Function

    ''' <summary>
    ''' Writes [Settings]; each line carries the row's LegacyId, SettingName and SettingValue, and
    ''' rows are filtered on a non-blank LegacyId as in the other sections.
    ''' </summary>
    Private Function WriteSettingsTableToCSV(ByRef syncForm As Form) As Boolean

        'Do the Settings Stuff
        Dim listCommand As DBCommand = _engine.CommandCreate("ListSetting", CommandType.StoredProcedure)
        Dim dTable As New DataTable
        _engine.RecordGetList(listCommand, dTable)
        If Not dTable Is Nothing AndAlso dTable.Rows.Count > 0 Then
            _writer.WriteLine("[Settings]")
            _writer.WriteLine("Setting_ID, Setting_Value")
            For Each setRow As DataRow In dTable.Rows
                If CType(setRow("LegacyId"), String).Trim.Length > 0 Then
                    _writer.WriteLine(QuoteCSVText(setRow("LegacyId")) & "," & QuoteCSVText( _
                        setRow("SettingName")) & "," & QuoteCSVText(setRow("SettingValue")))
                End If
            Next
        End If

        'Call increment ProgressBar
        IncrementProgressBar(syncForm)
        Return True
    End Function

    ''' <summary>
    ''' Runs Selector on the shared OleDb Connection and writes the result to XMLName in the current
    ''' directory, replacing any file already there. The DataSet is named DhMaster and the adapter
    ''' names its one table Table, so the file has a DhMaster root with one Table element per row;
    ''' TempXML relies on both names.
    ''' </summary>
    Private Sub WriteXML(ByVal XMLName As String, ByVal Selector As String)
        Dim MasterDs As New DataSet
        Dim MasterDa As OleDbDataAdapter

        MasterDa = New OleDbDataAdapter(Selector, Connection)
        MasterDa.Fill(MasterDs)

        MasterDs.DataSetName = "DhMaster"
        MasterDs.WriteXml(XMLName)
    End Sub

    ''' <summary>
    ''' Builds WorkingFilename from the nine master tables. The scratch files are written and
    ''' trimmed first. The file is then created with the XML declaration and the DhMaster opening
    ''' tag, the trimmed fragments are appended in MainMasterXML's order, and the closing tag ends
    ''' it. The scratch files are deleted before the final stream closes.
    ''' </summary>
    Private Sub WriteMasterToXML(ByRef syncForm As Form)

        Dim myStreamWriter As StreamWriter
        Dim myFileStream As FileStream

        WriteMasterXML(syncForm)
        TempMasterXML(syncForm)

        'Create Main Body Of XMLFile
        myFileStream = _
           New FileStream(WorkingFilename, _
           FileMode.Create)

        myStreamWriter = New StreamWriter(myFileStream)

        myStreamWriter.WriteLine("<?xml version=" & ControlChars.Quote & "1.0" & ControlChars.Quote & " standalone=" & ControlChars.Quote & "yes" & ControlChars.Quote & "?>")
        myStreamWriter.WriteLine("<DhMaster>")

        ' Closing here releases the file so that MainXML can open it again for appending; its
        ' fragments then land after the header.
        myStreamWriter.Close()
        myFileStream.Close()

        MainMasterXML(syncForm)

        myFileStream = _
           New FileStream(WorkingFilename, _
           FileMode.Append)

        ' The closing tag goes through a new stream opened after MainMasterXML, so it follows all
        ' the appended fragments.
        myStreamWriter = New StreamWriter(myFileStream)

        myStreamWriter.Write("</DhMaster>")

        DelMasterXML(syncForm)

        myStreamWriter.Close()
        myFileStream.Close()


    End Sub

    Private Function OpenConnection() As Boolean

        ' Tries the same connection up to four times, letting the message queue run before each
        ' try. Only after the fourth failure does it show that failure's message and return False.
        ' Each try replaces Connection with a new object.
        Try

            Application.DoEvents()
            Connection = New OleDbConnection("Provider = Microsoft.JET.OleDB.4.0; Data Source= " & DbFilename & "; Persist Security Info=False;Jet OLEDB:Database Password= " & Password)
            Connection.Open()
            Return True

        Catch ex As Exception
            Try

                Application.DoEvents()
                Connection = New OleDbConnection("Provider = Microsoft.JET.OleDB.4.0; Data Source= " & DbFilename & "; Persist Security Info=False;Jet OLEDB:Database Password= " & Password)
                Connection.Open()
                Return True

            Catch ex2 As Exception
                Try

                    Application.DoEvents()
                    Connection = New OleDbConnection("Provider = Microsoft.JET.OleDB.4.0; Data Source= " & DbFilename & "; Persist Security Info=False;Jet OLEDB:Database Password= " & Password)
                    Connection.Open()
                    Return True

                Catch ex3 As Exception

                    Try

                        Application.DoEvents()
                        Connection = New OleDbConnection("Provider = Microsoft.JET.OleDB.4.0; Data Source= " & DbFilename & "; Persist Security Info=False;Jet OLEDB:Database Password= " & Password)
                        Connection.Open()
                        Return True

                    Catch ex4 As Exception

                        MsgBox.ErrorOK("Connection", ex4.Message)

                        Return False

                    End Try

                End Try

            End Try

        End Try

    End Function

    ''' <summary>
    ''' Opens Connection first and returns False if that fails, after OpenConnection has shown its
    ''' message. DLS1 always exports XML, while Master exports CSV or XML depending on Format; any
    ''' other Source or Format writes nothing. Returns True once the chosen export finishes without
    ''' an exception, whatever ExportCSV returned. After a DLS1 export Connection points at the
    ''' parameter database, so that is the connection the Finally closes.
    ''' </summary>
    Public Function WriteExport(ByRef syncForm As Form) As Boolean

        If OpenConnection() = False Then
            Return False
        End If

        Try
            Select Case ApplicationManager.Source

                Case ApplicationManager.ApplicationSource.DLS1

                    WriteDLS1ToXML(syncForm)

                Case ApplicationManager.ApplicationSource.Master

                    'What format is needed
                    Select Case ApplicationManager.Format

                        Case ApplicationManager.FileFormat.CSVFormat

                            WriteMasterToCSV(syncForm)

                        Case ApplicationManager.FileFormat.XMLFormat

                            WriteMasterToXML(syncForm)

                    End Select

            End Select
        Finally
            'Close The Connection, also after a failed export
            Connection.Close()
        End Try
        Return True

    End Function

    Public Sub TempXML(ByVal location As String, ByVal table As String)
        'Merges XML file to a XMLfile
        Dim myStreamWriter As StreamWriter
        Dim myStreamReader As StreamReader
        Dim myFileStreamReader As FileStream
        Dim myFileStreamWriter As FileStream
        Dim Count As Integer

        Dim MyString As String

        myFileStreamReader = _
        New FileStream(location, _
           FileMode.OpenOrCreate, FileAccess.Read)

        myStreamReader = New StreamReader(myFileStreamReader)

        Count = 0
        myFileStreamWriter = _
           New FileStream("TestXML" & table & ".xml", _
           FileMode.Create)

        myStreamWriter = New StreamWriter(myFileStreamWriter)

        ' The first line is read before the loop, and each pass writes the line held from the
        ' previous pass. The last line read, the one that ends the stream, is therefore never
        ' written.
        MyString = myStreamReader.ReadLine

        Do While Not myStreamReader.EndOfStream
            If Count > 1 Then

                MyString = MyString.Replace("<Table>", "<" & table & ">").Replace("</Table>", "</" & table & ">")
                myStreamWriter.WriteLine(MyString)

            End If
            MyString = myStreamReader.ReadLine
            Count = Count + 1

        Loop

        myStreamReader.Close()
        myFileStreamReader.Close()
        myStreamWriter.Close()
        myFileStreamWriter.Close()

    End Sub

    ''' <summary>
    ''' Appends every line of location to WorkingFilename, including the final line unless it is
    ''' empty. WorkingFilename must already hold the header and must not be held open by another
    ''' writer, because this method opens its own Append stream.
    ''' </summary>
    Public Sub MainXML(ByVal location As String)
        'Merges 2 XML files into one XMLfile
        Dim myStreamWriter As StreamWriter
        Dim myStreamReader As StreamReader
        Dim myFileStreamReader As FileStream
        Dim myFileStreamWriter As FileStream
        Dim MyString As String

        myFileStreamReader = _
            New FileStream(location, _
               FileMode.OpenOrCreate, FileAccess.Read)

        myStreamReader = New StreamReader(myFileStreamReader)

        myFileStreamWriter = _
           New FileStream(WorkingFilename, _
           FileMode.Append)

        myStreamWriter = New StreamWriter(myFileStreamWriter)

        ' The loop leaves the last line in MyString when it exits, and the check below writes it.
        ' For an empty source ReadLine returns Nothing, which VB compares equal to an empty
        ' string, so nothing is written.
        MyString = myStreamReader.ReadLine

        Do While Not myStreamReader.EndOfStream

            myStreamWriter.WriteLine(MyString)
            MyString = myStreamReader.ReadLine

        Loop

        If Not MyString = "" Then
            myStreamWriter.WriteLine(MyString)
        End If


        myStreamReader.Close()
        myFileStreamReader.Close()

        myStreamWriter.Close()
        myFileStreamWriter.Close()

    End Sub

    ''' <summary>
    ''' Exports each master table in full, every column included, to a scratch file named after the
    ''' table. These names must match the ones TempMasterXML reads and DelMasterXML deletes.
    ''' </summary>
    Private Sub WriteMasterXML(ByRef syncForm As Form)

        'Create XMLFiles
        WriteXML("tblCoinGroup.xml", "Select * from tblCoinGroup")
        WriteXML("tblCompany.xml", "Select * from tblCompany")
        WriteXML("tblEmployee.xml", "Select * from tblEmployee")
        WriteXML("tblEmployeeGroup.xml", "Select * from tblEmployeeGroup")
        WriteXML("tblFarm.xml", "Select * from tblFarm")
        WriteXML("tblJobType.xml", "Select * from tblJobType")
        WriteXML("tblLanguage.xml", "Select * from tblLanguage")
        WriteXML("tblPayField.xml", "Select * from tblPayField")
        WriteXML("tblSetting.xml", "Select * from tblSetting")

    End Sub
    ''' <summary>
    ''' Trims each scratch file into its TestXML counterpart, with row elements named after the
    ''' table.
    ''' </summary>
    Private Sub TempMasterXML(ByRef syncForm As Form)

        TempXML("tblCoinGroup.xml", "tblCoinGroup")
        TempXML("tblCompany.xml", "tblCompany")
        TempXML("tblEmployee.xml", "tblEmployee")
        TempXML("tblEmployeeGroup.xml", "tblEmployeeGroup")
        TempXML("tblFarm.xml", "tblFarm")
        TempXML("tblJobType.xml", "tblJobType")
        TempXML("tblLanguage.xml", "tblLanguage")
        TempXML("tblPayField.xml", "tblPayField")
        TempXML("tblSetting.xml", "tblSetting")

    End Sub
    ''' <summary>
    ''' The order of these calls sets the order of the tables inside WorkingFilename; here farms
    ''' come before employees, unlike the write order above.
    ''' </summary>
    Private Sub MainMasterXML(ByRef syncForm As Form)

        MainXML("TestXMLtblCoinGroup.xml")
        MainXML("TestXMLtblCompany.xml")
        MainXML("TestXMLtblFarm.xml")
        MainXML("TestXMLtblEmployee.xml")
        MainXML("TestXMLtblEmployeeGroup.xml")
        MainXML("TestXMLtblJobType.xml")
        MainXML("TestXMLtblLanguage.xml")
        MainXML("TestXMLtblPayField.xml")
        MainXML("TestXMLtblSetting.xml")

    End Sub

    ''' <summary>
    ''' Points the master engine at DbFilename and opens it only when it is closed; an engine that
    ''' is already open keeps its connection string. It then runs the CSV export. This engine is
    ''' separate from the OleDb Connection that WriteExport opened.
    ''' </summary>
    Private Sub WriteMasterToCSV(ByRef syncForm As Form)

        ' Connect to the Jet database.
        Dim builder As New JetDBConnectionStringBuilder
        builder.DataSource = Path.Combine(Path.GetDirectoryName(DbFilename), Path.GetFileName(DbFilename))
        If DDApplication.Manager.MasterEngine.ConnectionState = System.Data.ConnectionState.Closed Then
            DDApplication.Manager.MasterEngine.ConnectionString = builder.ConnectionString
            DDApplication.Manager.MasterEngine.ConnectionOpen()
        End If

        ExportCSV(syncForm)

    End Sub

    ''' <summary>
    ''' Builds a DLS root document in WorkingFilename from the eight DLS1 tables, then adds two
    ''' blocks from dls1param.mdb under DbPath. The first is its Settings table, also tagged
    ''' Settings; the second is a PayPeriod table derived from PayDates. If that database cannot be
    ''' opened, both blocks are left out and the root is still closed.
    ''' </summary>
    Private Sub WriteDLS1ToXML(ByRef syncForm As Form)
        Dim myStreamWriter As StreamWriter
        Dim myFileStream As FileStream
        Dim MyPath As String
        Dim da As OleDbDataAdapter
        Dim dt, NewTable As DataTable
        Dim i As Integer
        Dim pdate As Date
        Dim Month, Year, Day As String

        WriteDls1XML()
        TempDls1XML()

        'Create Main Body Of XMLFile
        myFileStream = _
           New FileStream(WorkingFilename, _
           FileMode.Create)

        myStreamWriter = New StreamWriter(myFileStream)

        myStreamWriter.WriteLine("<?xml version=" & ControlChars.Quote & "1.0" & ControlChars.Quote & " standalone=" & ControlChars.Quote & "yes" & ControlChars.Quote & "?>")
        myStreamWriter.WriteLine("<DLS>")

        myStreamWriter.Close()
        myFileStream.Close()


        MainDls1XML()


        myFileStream = _
           New FileStream(WorkingFilename, _
           FileMode.Append)

        myStreamWriter = New StreamWriter(myFileStream)

        MyPath = DbPath & "\dls1param.mdb"

        ' Closes the DLS1 connection before OpenConnection replaces Connection with one for the
        ' parameter database. DbFilename keeps that path after this method returns, so any later
        ' export in this instance reads it.
        Connection.Close()
        DbFilename = MyPath
        If OpenConnection() = True Then

            WriteXML("SettingsPar.xml", "Select * from Settings")
            ' TempXML overwrites TestXMLSettings.xml, which MainDls1XML has already appended, with
            ' the parameter settings; both scratch files are deleted right after their block is
            ' appended.
            TempXML("SettingsPar.xml", "Settings")

            ' The append stream is closed around each MainXML call so that only one writer holds
            ' WorkingFilename at a time, then reopened for the next block.
            myStreamWriter.Close()
            myFileStream.Close()

            MainXML("TestXMLSettings.xml")

            System.IO.File.Delete("SettingsPar.xml")
            System.IO.File.Delete("TestXMLSettings.xml")

            myFileStream = _
                 New FileStream(WorkingFilename, _
                 FileMode.Append)

            myStreamWriter = New StreamWriter(myFileStream)

            dt = New DataTable
            ' PayDates is read through the parameter-database connection opened above.
            da = New OleDbDataAdapter("Select * from PayDates", Connection)
            da.Fill(dt)

            'Create a pay period Table
            NewTable = New DataTable
            NewTable.Columns.Add("StartDate")
            NewTable.Columns.Add("EndDate")
            NewTable.TableName = "PayPeriod"
            ' Each PayDates row gives one period. EndDate is its first column as text, and
            ' StartDate is the previous row's end plus one day, or a fixed early date for the
            ' first row. Rows are taken in the order the query returns them.
            For i = 0 To dt.Rows.Count - 1
                NewTable.Rows.Add()
                NewTable.Rows(i).Item(1) = dt.Rows(i).Item(0).ToString

                If i = 0 Then
                    NewTable.Rows(i).Item(0) = "1899-01-01"
                Else
                    ' The previous end text must hold year, month and day at positions 0, 5 and 8,
                    ' a yyyy-MM-dd layout. Any other layout makes Substring or CInt fail, or reads
                    ' the wrong parts.
                    Year = dt.Rows(i - 1).Item(0).ToString.Substring(0, 4)
                    Month = dt.Rows(i - 1).Item(0).ToString.Substring(5, 2)
                    Day = dt.Rows(i - 1).Item(0).ToString.Substring(8, 2)
                    pdate = DateSerial(CInt(Year), CInt(Month), CInt(Day))
                    ' Worked case: a previous end on the last day of a month gives the first of
                    ' the next month, and the last day of a year gives the first of the next year,
                    ' because AddDays handles the carry. The padding below turns month 3 into 03
                    ' and day 1 into 01.
                    pdate = pdate.AddDays(1)
                    Year = CStr(pdate.Year)
                    If CStr(pdate.Month).Length = 1 Then
                        Month = "0" & CStr(pdate.Month)
                    Else
                        Month = CStr(pdate.Month)
                    End If
                    If CStr(pdate.Day).Length = 1 Then
                        Day = "0" & CStr(pdate.Day)
                    Else
                        Day = CStr(pdate.Day)
                    End If

                    NewTable.Rows(i).Item(0) = Year & "-" & Month & "-" & Day

                End If

            Next

            'Write a new xml file
            NewTable.WriteXml("PayPeriod.xml")
            ' Setting TableName above is what names the row elements PayPeriod in this file, so
            ' TempXML mainly strips the wrapper lines here.
            TempXML("PayPeriod.xml", "PayPeriod")

            myStreamWriter.Close()
            myFileStream.Close()

            MainXML("TestXMLPayPeriod.xml")

            System.IO.File.Delete("PayPeriod.xml")
            System.IO.File.Delete("TestXMLPayPeriod.xml")

            myFileStream = _
                 New FileStream(WorkingFilename, _
                 FileMode.Append)

            myStreamWriter = New StreamWriter(myFileStream)
        End If

        ' Reached with or without the parameter blocks; the open stream is either the one from
        ' before the If or the one from its last reopen.
        myStreamWriter.Write("</DLS>")
        DelDls1XML()

        myStreamWriter.Close()
        myFileStream.Close()

    End Sub

    ''' <summary>
    ''' Same scratch-file step as WriteMasterXML, applied to the DLS1 tables. Each file name matches
    ''' what TempDls1XML reads and DelDls1XML deletes.
    ''' </summary>
    Private Sub WriteDls1XML()
        'Create XMLFiles
        WriteXML("Company.xml", "Select * from Company")
        WriteXML("Language.xml", "Select * from [Language]")
        WriteXML("JobDescriptions.xml", "Select * from JobDescriptions")
        WriteXML("CoinGroups.xml", "Select * from CoinGroups")
        WriteXML("WorkerGroups.xml", "Select * from WorkerGroups")
        WriteXML("PayScreenFields.xml", "Select * from PayScreenFields")
        WriteXML("Workers.xml", "Select * from Workers")
        WriteXML("Settings.xml", "Select * from Settings")
    End Sub

    Private Sub TempDls1XML()
        TempXML("Company.xml", "Company")
        TempXML("Language.xml", "Language")
        TempXML("JobDescriptions.xml", "JobDescriptions")
        TempXML("CoinGroups.xml", "CoinGroups")
        TempXML("WorkerGroups.xml", "WorkerGroups")
        TempXML("PayScreenFields.xml", "PayScreenFields")
        TempXML("Workers.xml", "Workers")
        TempXML("Settings.xml", "Settings")
    End Sub

    ''' <summary>
    ''' Settings is appended first here, ahead of the order in which the tables were written; the
    ''' parameter-database settings are appended later by WriteDLS1ToXML.
    ''' </summary>
    Private Sub MainDls1XML()
        MainXML("TestXMLSettings.xml")
        MainXML("TestXMLCompany.xml")
        MainXML("TestXMLLanguage.xml")
        MainXML("TestXMLJobDescriptions.xml")
        MainXML("TestXMLCoinGroups.xml")
        MainXML("TestXMLWorkerGroups.xml")
        MainXML("TestXMLPayScreenFields.xml")
        MainXML("TestXMLWorkers.xml")

    End Sub

    ''' <summary>
    ''' Removes the plain and TestXML scratch files of the eight DLS1 tables; WriteDLS1ToXML deletes
    ''' the parameter-database scratch files inline. File.Delete does not throw when a file is
    ''' already gone.
    ''' </summary>
    Private Sub DelDls1XML()
        System.IO.File.Delete("CoinGroups.xml")
        System.IO.File.Delete("Company.xml")
        System.IO.File.Delete("JobDescriptions.xml")
        System.IO.File.Delete("Language.xml")
        System.IO.File.Delete("PayScreenFields.xml")
        System.IO.File.Delete("Settings.xml")
        System.IO.File.Delete("TestXMLCoinGroups.xml")
        System.IO.File.Delete("TestXMLCompany.xml")
        System.IO.File.Delete("TestXMLJobDescriptions.xml")
        System.IO.File.Delete("TestXMLLanguage.xml")
        System.IO.File.Delete("TestXMLPayScreenFields.xml")
        System.IO.File.Delete("TestXMLSettings.xml")
        System.IO.File.Delete("TestXMLWorkerGroups.xml")
        System.IO.File.Delete("TestXMLWorkers.xml")
        System.IO.File.Delete("WorkerGroups.xml")
        System.IO.File.Delete("Workers.xml")
    End Sub

    ''' <summary>
    ''' Mirrors WriteMasterXML and TempMasterXML: for each master table it removes both the plain
    ''' scratch file and the TestXML one.
    ''' </summary>
    Private Sub DelMasterXML(ByRef syncForm As Form)
        System.IO.File.Delete("tblCoinGroup.xml")
        System.IO.File.Delete("tblCompany.xml")
        System.IO.File.Delete("tblEmployee.xml")
        System.IO.File.Delete("tblEmployeeGroup.xml")
        System.IO.File.Delete("tblFarm.xml")
        System.IO.File.Delete("tblJobType.xml")
        System.IO.File.Delete("tblLanguage.xml")
        System.IO.File.Delete("tblPayField.xml")
        System.IO.File.Delete("tblSetting.xml")
        'Del Temp Test Files
        System.IO.File.Delete("TestXMLtblCoinGroup.xml")
        System.IO.File.Delete("TestXMLtblCompany.xml")
        System.IO.File.Delete("TestXMLtblEmployee.xml")
        System.IO.File.Delete("TestXMLtblEmployeeGroup.xml")
        System.IO.File.Delete("TestXMLtblFarm.xml")
        System.IO.File.Delete("TestXMLtblJobType.xml")
        System.IO.File.Delete("TestXMLtblLanguage.xml")
        System.IO.File.Delete("TestXMLtblPayField.xml")
        System.IO.File.Delete("TestXMLtblSetting.xml")
    End Sub

    ''' <summary>
    ''' Adds 10 to the ProgressBar named pbrStatus, which must be a direct child of the form. A CSV
    ''' export calls this once per section, eight times, so the bar needs at least 80 of headroom
    ''' above its starting Value, because ProgressBar throws when Value passes Maximum. On a form
    ''' without that control the cast gives Nothing and the next line throws.
    ''' </summary>
    Private Sub IncrementProgressBar(ByRef FormRef As Form)

        'Progress Bar
        Dim bar As ProgressBar = CType(FormRef.Controls("pbrStatus"), ProgressBar)
        bar.Value = bar.Value + 10

    End Sub
End Class
