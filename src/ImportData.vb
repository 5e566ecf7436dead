' Copies payroll master data from an exported file into the application's databases: a sectioned
' CSV file goes to the Wages tables, and an XML document goes to the master tables. Both paths
' first load existing records into in-memory lists. Then, for each incoming record, the code sets
' the _legacyId key, looks it up with List.Find and a Get* predicate, updates the match (MarkOld)
' or builds a new object, saves it with ApplyChanges and adds it back to its list. The XML path
' runs in one MasterEngine transaction. A record method that gives up rolls back and sets the
' shared _CloseForm flag, which ImportXML checks before each element and at the end.
Imports DD.Business
Imports DD.Data
Imports DD.Master.Business
Imports DD.Master.UI
Imports DD.UI
Imports System.IO
Imports Wages = dd.Sinc.Business.Wages

''' <summary>
''' One instance serves one import run. The lookup lists, the CSV section flags and _legacyId are
''' instance state, while _document and _CloseForm are Shared and so are seen by every instance.
''' </summary>
Public Class ImportData
    Inherits Business.Helper

    Private _business As BusinessBase
    Private Shared _fileName As String
    ''' <summary>
    ''' Shared, so the document loaded by any instance is the one every instance's Document property
    ''' returns; constructing a new instance reloads it from WorkingFilename and replaces it for all
    ''' of them.
    ''' </summary>
    Private Shared _document As Xml.XmlDocument
    ''' <summary>
    ''' Loads the document on first use. It stays Nothing while WorkingFilename does not exist, so a
    ''' caller must test the result for Nothing before reading nodes from it.
    ''' </summary>
    Public ReadOnly Property Document() As Xml.XmlDocument
        Get
            If _document Is Nothing Then InitializeXMLDocument()
            Return _document
        End Get
    End Property
    ''' <summary>
    ''' Replaces the shared document with a fresh parse of WorkingFilename. When the file is absent,
    ''' the previous document, possibly Nothing, is kept unchanged. XmlDocument.Load throws on
    ''' malformed XML; called from the constructor, that exception reaches whoever calls New.
    ''' </summary>
    Private Sub InitializeXMLDocument()
        If System.IO.File.Exists(WorkingFilename) Then
            _document = New Xml.XmlDocument
            _document.Load(WorkingFilename)
        End If
    End Sub

    ''' <summary>
    ''' Loading here means a document is ready as soon as the object exists. ImportXML loads it
    ''' again at its start, so edits made to the file between construction and import are picked up.
    ''' </summary>
    Public Sub New()
        InitializeXMLDocument()
    End Sub
    ''' <summary>
    ''' Master-side lookup lists. PopulateCollections fills them through MasterEngine, and the XML
    ''' record methods keep them current: a matched record is removed, then the saved object is
    ''' added back, so each list holds one entry per key.
    ''' </summary>
    Private _companies As New List(Of Company)
    Private _farms As New List(Of Farm)
    Private _coingroups As New List(Of CoinGroup)
    Private _jobtypes As New List(Of JobType)
    Private _payfields As New List(Of PayField)
    ''' <summary>
    ''' _workergroups is not filled by PopulateCollections; only AddWorkerGroupsRecord adds to it.
    ''' AddWorkersRecord therefore resolves only worker groups that came from a WorkerGroups element
    ''' earlier in the same XML file.
    ''' </summary>
    Private _workergroups As New List(Of EmployeeGroup)
    Private _employees As New List(Of Employee)
    Private _employeegroups As New List(Of EmployeeGroup)
    Private _languages As New List(Of Language)
    Private _emppayfields As New List(Of EmployeePayField)
    Private _settings As New List(Of Setting)
    Private _payPeriod As New List(Of PayPeriod)

    ''' <summary>
    ''' Each list is read through a throwaway instance whose DataEngine tells GetList which database
    ''' to query; the instance itself is discarded. ImportXML calls this after TransactionBegin, so
    ''' the existing records are in the lists before any element is matched against them.
    ''' </summary>
    Private Sub PopulateCollections()
        Dim busBase As BusinessBase

        ' busBase is reused for every table; only its DataEngine matters, and every table here is
        ' read from MasterEngine.
        busBase = New CoinGroup(DDApplication.Manager.MasterEngine)
        _coingroups = BusinessBase.GetList(Of CoinGroup)(busBase.DataEngine)

        busBase = New Company(DDApplication.Manager.MasterEngine)
        _companies = BusinessBase.GetList(Of Company)(busBase.DataEngine)

        busBase = New Farm(DDApplication.Manager.MasterEngine)
        _farms = BusinessBase.GetList(Of Farm)(busBase.DataEngine)

        busBase = New JobType(DDApplication.Manager.MasterEngine)
        _jobtypes = BusinessBase.GetList(Of JobType)(busBase.DataEngine)

        busBase = New Language(DDApplication.Manager.MasterEngine)
        _languages = BusinessBase.GetList(Of Language)(busBase.DataEngine)

        busBase = New PayField(DDApplication.Manager.MasterEngine)
        _payfields = BusinessBase.GetList(Of PayField)(busBase.DataEngine)

        busBase = New EmployeeGroup(DDApplication.Manager.MasterEngine)
        _employeegroups = BusinessBase.GetList(Of EmployeeGroup)(busBase.DataEngine)

        busBase = New Employee(DDApplication.Manager.MasterEngine, False)
        _employees = BusinessBase.GetList(Of Employee)(busBase.DataEngine)

        busBase = New EmployeePayField(DDApplication.Manager.MasterEngine)
        _emppayfields = BusinessBase.GetList(Of EmployeePayField)(busBase.DataEngine)

        busBase = New Setting(DDApplication.Manager.MasterEngine)
        _settings = BusinessBase.GetList(Of Setting)(busBase.DataEngine)


        busBase = New PayPeriod(DDApplication.Manager.MasterEngine)
        _payPeriod = BusinessBase.GetList(Of PayPeriod)(busBase.DataEngine)

    End Sub

    ''' <summary>
    ''' Wages-side counterparts used only by the CSV path; PopulateWagesCollections fills them from
    ''' ProgramEngine. Unlike the master lists, they are matched by natural keys such as coin group
    ''' code, company ID or worker number, not by LegacyId.
    ''' </summary>
    Private _wagesCompanies As New List(Of Wages.Company)
    Private _wagesFarms As New List(Of Wages.Company)
    Private _wagesCoingroups As New List(Of Wages.CoinGroups)
    Private _wagesJobtypes As New List(Of Wages.JobDescriptions)
    Private _wagesPayfields As New List(Of Wages.PayScreenFields)
    Private _wagesWorkergroups As New List(Of Wages.WorkerGroups)
    Private _wagesEmployees As New List(Of Wages.Workers)
    Private _wagesEmployeegroups As New List(Of Wages.WorkerGroups)
    Private _wagesLanguages As New List(Of Wages.Language)
    Private _wagesEmppayfields As New List(Of Wages.WorkerPayFields)
    Private _wagesSettings As New List(Of Wages.Settings)

    ''' <summary>
    ''' Key of the record currently being matched. List.Find takes a one-argument predicate, so each
    ''' Get* function reads the key from this field instead of a parameter. Every record method sets
    ''' it just before Find and clears it after a save. Because it is an instance field, two lookups
    ''' on the same instance cannot run at once.
    ''' </summary>
    Private _legacyId As String
    ''' <summary>
    ''' One flag per CSV section kind, so the progress bar advances once per kind even if a header
    ''' repeats. They start True and are never set back, so a second ImportCSV on the same instance
    ''' does not move the bar again.
    ''' </summary>
    Private blnCoinGroups As Boolean = True
    Private blnCompany As Boolean = True
    Private blnJobDescriptions As Boolean = True
    Private blnLanguage As Boolean = True
    Private blnPayScreenFields As Boolean = True
    Private blnWorkerGroups As Boolean = True
    Private blnWorkerPayFields As Boolean = True
    Private blnWorkers As Boolean = True
    Private blnEmpPayField As Boolean = True

    ''' <summary>
    ''' Loads each Wages table through ProgramEngine before any CSV line is read, so the record
    ''' methods can find rows already present and update them instead of inserting. Worker groups go
    ''' into _wagesEmployeegroups, the list AddWorkerGroupsRecord searches.
    ''' </summary>
    Private Sub PopulateWagesCollections()
        Dim busBase As BusinessBase

        busBase = New Wages.CoinGroups(DDApplication.Manager.ProgramEngine)
        _wagesCoingroups = BusinessBase.GetList(Of Wages.CoinGroups)(busBase.DataEngine)

        busBase = New Wages.Company(DDApplication.Manager.ProgramEngine)
        _wagesCompanies = BusinessBase.GetList(Of Wages.Company)(busBase.DataEngine)

        busBase = New Wages.JobDescriptions(DDApplication.Manager.ProgramEngine)
        _wagesJobtypes = BusinessBase.GetList(Of Wages.JobDescriptions)(busBase.DataEngine)

        busBase = New Wages.Language(DDApplication.Manager.ProgramEngine)
        _wagesLanguages = BusinessBase.GetList(Of Wages.Language)(busBase.DataEngine)

        busBase = New Wages.PayScreenFields(DDApplication.Manager.ProgramEngine)
        _wagesPayfields = BusinessBase.GetList(Of Wages.PayScreenFields)(busBase.DataEngine)

        busBase = New Wages.WorkerGroups(DDApplication.Manager.ProgramEngine)
        _wagesEmployeegroups = BusinessBase.GetList(Of Wages.WorkerGroups)(busBase.DataEngine)

        busBase = New Wages.Workers(DDApplication.Manager.ProgramEngine)
        _wagesEmployees = BusinessBase.GetList(Of Wages.Workers)(busBase.DataEngine)

        busBase = New Wages.WorkerPayFields(DDApplication.Manager.ProgramEngine)
        _wagesEmppayfields = BusinessBase.GetList(Of Wages.WorkerPayFields)(busBase.DataEngine)

        busBase = New Wages.Settings(DDApplication.Manager.ProgramEngine)
        _wagesSettings = BusinessBase.GetList(Of Wages.Settings)(busBase.DataEngine)
    End Sub

#Region "CSV"

    ''' <summary>
    ''' Reads a file made of sections, each a "[Name]" header line, a column-header line and data
    ''' lines, and writes each data line to the Wages tables through the matching Add...Record
    ''' method. The guard tests WorkingFilename, while the file actually opened and read is path. No
    ''' transaction is used: each record is saved as soon as it is read, and a failing line is
    ''' logged and skipped by its record method.
    ''' </summary>
    Public Sub ImportCSV(ByRef syncForm As Form, ByRef path As String)
        If System.IO.File.Exists(WorkingFilename) = False Then Exit Sub

        ' Define the file stream
        Dim csvFile As New FileStream(path, FileMode.Open)
        ' Define the stream reader
        Dim csvReader As New StreamReader(csvFile)
        ' Receives each column-header line only to step past it; the record methods take columns
        ' purely by position.
        Dim strHeader As String
        ' Declare the variable we will use to store the line read from the file
        Dim fileLine As String = csvReader.ReadLine()

        ' Loaded before the first section so the record methods can find rows already in the Wages
        ' tables and update them.
        PopulateWagesCollections()

        ' Read the lines till the end of the file
        Do While fileLine <> String.Empty
            ' Every line reached here should be one of the headers below. Any other line is
            ' passed over.
            Select Case fileLine
                ' Example: the lines "[CoinGroups]", "CoinGroup,Descr", "A,Alpha", "B,Beta",
                ' "[Company]" save coin groups A and B. The inner loop stops on "[Company]"
                ' without consuming it, and the next pass of the outer loop handles that header.
                Case "[CoinGroups]"
                    If blnCoinGroups = True Then
                        ' Adds 10 to the bar, once for this section kind; see IncrementProgressBar
                        ' for its limit.
                        IncrementProgressBar(syncForm)
                        blnCoinGroups = False
                    End If
                    ' The line after a section header is a column header and is not used.
                    strHeader = csvReader.ReadLine()
                    ' The first data line is read here; the inner loop then reads one more line
                    ' after each record until a stop line.
                    fileLine = csvReader.ReadLine()
                    ' A section ends at end of file, at a blank line, or at a line that starts
                    ' with "[" or ends with "]". A blank line equals Nothing under VB string
                    ' comparison, and OrElse keeps fileLine(0) from being evaluated on it. A data
                    ' line whose last character is "]" also ends the section; the outer Select
                    ' then finds no matching header and skips it.
                    Do Until fileLine = Nothing OrElse fileLine(0) = "[" OrElse fileLine.Substring(fileLine.Length - 1, 1) = "]"
                        AddCoinGroupRecord(fileLine, syncForm)
                        fileLine = csvReader.ReadLine()
                    Loop
                Case "[Company]"
                    If blnCompany = True Then
                        IncrementProgressBar(syncForm)
                        blnCompany = False
                    End If
                    strHeader = csvReader.ReadLine()
                    fileLine = csvReader.ReadLine()
                    ' Company lines must carry 47 columns, mapped by position in AddCompanyRecord.
                    Do Until fileLine = Nothing OrElse fileLine(0) = "[" OrElse fileLine.Substring(fileLine.Length - 1, 1) = "]"
                        AddCompanyRecord(fileLine, syncForm)
                        fileLine = csvReader.ReadLine()
                    Loop

                Case "[Workers]"
                    If blnWorkers = True Then
                        IncrementProgressBar(syncForm)
                        blnWorkers = False
                    End If
                    strHeader = csvReader.ReadLine()
                    fileLine = csvReader.ReadLine()
                    ' Workers lines must carry 73 columns, mapped by position in AddWorkersRecord.
                    Do Until fileLine = Nothing OrElse fileLine(0) = "[" OrElse fileLine.Substring(fileLine.Length - 1, 1) = "]"
                        AddWorkersRecord(fileLine, syncForm)
                        fileLine = csvReader.ReadLine()
                    Loop

                Case "[WorkerGroups]"
                    If blnWorkerGroups = True Then
                        IncrementProgressBar(syncForm)
                        blnWorkerGroups = False
                    End If
                    strHeader = csvReader.ReadLine()
                    fileLine = csvReader.ReadLine()
                    Do Until fileLine = Nothing OrElse fileLine(0) = "[" OrElse fileLine.Substring(fileLine.Length - 1, 1) = "]"
                        AddWorkerGroupsRecord(fileLine, syncForm)
                        fileLine = csvReader.ReadLine()
                    Loop

                Case "[WorkerPayFields]"
                    If blnWorkerPayFields = True Then
                        IncrementProgressBar(syncForm)
                        blnWorkerPayFields = False
                    End If
                    strHeader = csvReader.ReadLine()
                    fileLine = csvReader.ReadLine()
                    ' Each line holds a worker number, a field number and two numeric values; the
                    ' first two together form the key.
                    Do Until fileLine = Nothing OrElse fileLine(0) = "[" OrElse fileLine.Substring(fileLine.Length - 1, 1) = "]"
                        AddWorkerPayFieldRecord(fileLine, syncForm)
                        fileLine = csvReader.ReadLine()
                    Loop

                Case "[JobDescriptions]"
                    If blnJobDescriptions = True Then
                        IncrementProgressBar(syncForm)
                        blnJobDescriptions = False
                    End If
                    strHeader = csvReader.ReadLine()
                    fileLine = csvReader.ReadLine()
                    Do Until fileLine = Nothing OrElse fileLine(0) = "[" OrElse fileLine.Substring(fileLine.Length - 1, 1) = "]"
                        AddJobDescriptionRecord(fileLine, syncForm)
                        fileLine = csvReader.ReadLine()
                    Loop

                Case "[PayScreenFields]"
                    If blnPayScreenFields = True Then
                        IncrementProgressBar(syncForm)
                        blnPayScreenFields = False
                    End If
                    strHeader = csvReader.ReadLine()
                    fileLine = csvReader.ReadLine()
                    Do Until fileLine = Nothing OrElse fileLine(0) = "[" OrElse fileLine.Substring(fileLine.Length - 1, 1) = "]"
                        AddPayScreenFieldsRecord(fileLine, syncForm)
                        fileLine = csvReader.ReadLine()
                    Loop

                Case "[Language]"
                    If blnLanguage = True Then
                        IncrementProgressBar(syncForm)
                        blnLanguage = False
                    End If
                    strHeader = csvReader.ReadLine()
                    fileLine = csvReader.ReadLine()
                    Do Until fileLine = Nothing OrElse fileLine(0) = "[" OrElse fileLine.Substring(fileLine.Length - 1, 1) = "]"
                        AddLanguageRecord(fileLine, syncForm)
                        fileLine = csvReader.ReadLine()
                    Loop

                ' Settings is the only section that does not advance the progress bar.
                Case "[Settings]"
                    strHeader = csvReader.ReadLine()
                    fileLine = csvReader.ReadLine()
                    Do Until fileLine = Nothing OrElse fileLine(0) = "[" OrElse fileLine.Substring(fileLine.Length - 1, 1) = "]"
                        AddSettingRecord(fileLine, syncForm)
                        fileLine = csvReader.ReadLine()
                    Loop

                ' An unknown header, and each line after it, falls through here one line at a
                ' time. Skipping continues until a known header, a blank line or end of file.
                Case Else
                    fileLine = csvReader.ReadLine()

            End Select

        Loop

        ' Closes ProgramEngine, through which PopulateWagesCollections read the Wages lists, after
        ' all sections are read.
        DDApplication.Manager.ProgramEngine.ConnectionClose()

        ' StreamReader.Close also closes the FileStream it wraps, so the second call has nothing
        ' left to release.
        csvReader.Close()
        csvFile.Close()


    End Sub


    ''' <summary>
    ''' Inserts or updates one CSV coin group line. A match in the list is reused, and MarkOld makes
    ''' ApplyChanges update it instead of inserting. The match is removed and re-added so the list
    ''' keeps one entry per key, holding the saved object. A quoted value may hold commas. A line with
    ''' too few columns throws and is only logged; earlier lines stay written.
    ''' </summary>
    Private Sub AddCoinGroupRecord(ByVal line As String, ByRef FormRef As Form)
        ' A new record is built on MasterEngine, while a matched one keeps the engine it was
        ' loaded with in PopulateWagesCollections, which is ProgramEngine.
        Dim cgroup As New Wages.CoinGroups(DDApplication.Manager.MasterEngine)
        Dim words As String()
        Try
            words = SplitCSVLine(line)
            If words IsNot Nothing AndAlso words.Length > 0 Then
                _legacyId = words(0)
                ' The key is the first column as split, while the saved CoinGroup is trimmed. A
                ' first column with surrounding spaces would therefore not match the stored value
                ' on a later run.
                Dim Wagescg As Wages.CoinGroups = _wagesCoingroups.Find(AddressOf GetWagesCoinGroup)
                If Not Wagescg Is Nothing Then
                    cgroup = Wagescg
                    _wagesCoingroups.Remove(Wagescg)
                    cgroup.MarkOld()
                End If

                cgroup.CoinGroup = words(0).Trim
                cgroup.Descr = words(1).Trim


                ' Lets the form repaint and handle input between saves, so the window stays
                ' responsive during a long file.
                Application.DoEvents()
                cgroup.ApplyChanges()
                _wagesCoingroups.Add(cgroup)
                ' Cleared only after a successful save; after an exception the key stays set until
                ' the next record method overwrites it.
                _legacyId = String.Empty
            End If
        Catch ex As Exception
            ErrorHandling.ErrorHandler.Handle(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as AddCoinGroupRecord, keyed by the numeric company ID in the first column.
    ''' GetWagesCompany compares with CDbl, so a non-numeric first column throws inside Find and is
    ''' only logged. The line needs at least 47 columns; fewer makes a later index throw after the
    ''' match was removed, so the match is not put back in the list.
    ''' </summary>
    Private Sub AddCompanyRecord(ByVal line As String, ByRef FormRef As Form)
        Dim company As New Wages.Company(DDApplication.Manager.MasterEngine)
        Dim words As String()
        Try
            words = SplitCSVLine(line)
            If words IsNot Nothing AndAlso words.Length > 0 Then
                _legacyId = words(0)
                Dim Wagescomp As Wages.Company = _wagesCompanies.Find(AddressOf GetWagesCompany)
                If Not Wagescomp Is Nothing Then
                    company = Wagescomp
                    _wagesCompanies.Remove(Wagescomp)
                    company.MarkOld()
                End If

                ' CShort accepts only -32768 to 32767 and rounds fractions; a larger ID throws
                ' OverflowException, which the Catch logs.
                company.ID = CShort(words(0).Trim)
                company.TradeName = words(1).Trim
                company.CompanyName = words(2).Trim
                company.PAYERefNr = words(3).Trim
                company.UIFRefNr = words(4).Trim
                company.CompReg = words(5).Trim
                company.ContactPerson = words(6).Trim
                company.CPhone = words(7).Trim
                company.CFax = words(8).Trim
                company.CEmail = words(9).Trim
                company.CAddr1 = words(10).Trim
                company.CAddr2 = words(11).Trim
                company.CAddr3 = words(12).Trim
                company.CAddr4 = words(13).Trim
                company.CPCode = words(14).Trim
                company.PAddr1 = words(15).Trim
                company.PAddr2 = words(16).Trim
                company.PAddr3 = words(17).Trim
                company.PAddr4 = words(18).Trim
                company.PPCode = words(19).Trim
                company.BalanceYearEndDate = words(20).Trim
                company.EnvelopeR20Change = words(21).Trim
                company.EnvelopeBigBanknote = words(22).Trim
                company.DipInd = words(23).Trim
                company.IRP5No = words(24).Trim
                company.CompCode = words(25).Trim
                company.CompName = words(26).Trim
                company.CompAccNo = words(27).Trim
                company.UserRef = words(28).Trim
                company.ACBService = words(29).Trim
                company.BankLanguage = words(30).Trim
                company.CompanyClass = words(31).Trim
                company.TaxCode = words(32).Trim
                company.BatchNo = words(33).Trim
                company.Test = words(34).Trim
                company.PayMethod = words(35).Trim
                company.BankCode = words(36).Trim
                company.SickDaysInFirstMnths = words(37).Trim
                company.SickFirstMonths = words(38).Trim
                company.SickDaysInYearsCycle = words(39).Trim
                company.SickYearsCycle = words(40).Trim
                company.VacationDays = words(41).Trim
                company.VacationType = words(42).Trim
                company.HrVacForHoursWorked = words(43).Trim
                company.DayVacForDaysWorked = words(44).Trim
                company.AllocReportFMA = words(45).Trim
                company.CostingPath = words(46).Trim
                ' Users is not a column in the file; it is set to a single space on every save.
                company.Users = " "

                Application.DoEvents()
                company.ApplyChanges()
                _wagesCompanies.Add(company)
                _legacyId = String.Empty
            End If
        Catch ex As Exception
            ErrorHandling.ErrorHandler.Handle(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Keyed by worker number in the first column; GetWagesEmployee compares it with CDbl. The line
    ''' needs 73 columns, mapped by position. CShort conversions on columns 0, 27, 28, 29, 68, 69
    ''' and 70 throw on non-numeric or out-of-range text, and the row is then logged and left
    ''' unsaved.
    ''' </summary>
    Private Sub AddWorkersRecord(ByVal line As String, ByRef FormRef As Form)
        Dim worker As New Wages.Workers(DDApplication.Manager.MasterEngine)
        Dim words As String()
        Try
            words = SplitCSVLine(line)
            If words IsNot Nothing AndAlso words.Length > 0 Then
                _legacyId = words(0)
                Dim Wageswrk As Wages.Workers = _wagesEmployees.Find(AddressOf GetWagesEmployee)
                If Not Wageswrk Is Nothing Then
                    worker = Wageswrk
                    _wagesEmployees.Remove(Wageswrk)
                    worker.MarkOld()
                End If

                worker.Number = CShort(words(0).Trim)
                worker.Initials = words(1).Trim
                worker.Surname = words(2).Trim
                worker.FirstName = words(3).Trim
                worker.Nickname = words(4).Trim
                worker.JobDescr = words(5).Trim
                worker.WorkGroup = words(6).Trim
                worker.CoinGroup = words(7).Trim
                worker.CoinNr = words(8).Trim
                worker.IDNr = words(9).Trim
                worker.PassportNr = words(10).Trim
                worker.TaxNr = words(11).Trim
                worker.CCTrustNr = words(12).Trim
                worker.DirectiveNr = words(13).Trim
                worker.Addr1 = words(14).Trim
                worker.Addr2 = words(15).Trim
                worker.Addr3 = words(16).Trim
                worker.Addr4 = words(17).Trim
                worker.Code = words(18).Trim
                worker.BankBranch = words(19).Trim
                worker.AccNo = words(20).Trim
                worker.AccName = words(21).Trim
                worker.AccType = words(22).Trim
                worker.BirthDate = words(23).Trim
                worker.StartDate = words(24).Trim
                worker.ResignationDate = words(25).Trim
                worker.TaxYearStartDate = words(26).Trim
                ' Wages go through CShort, which rounds to whole numbers with ties to even:
                ' "1234.50" becomes 1234, "1234.6" becomes 1235, and anything above 32767 throws.
                worker.StartWage = CShort(words(27).Trim)
                worker.CurrentWage = CShort(words(28).Trim)
                worker.PeriodLength = CShort(words(29).Trim)
                worker.AnnualLeave = words(30).Trim
                worker.RoundCent = words(31).Trim
                worker.PAYERate = words(32).Trim
                worker.NatOfPers = words(33).Trim
                worker.AnnuityNo1 = words(34).Trim
                worker.AnnuityNo2 = words(35).Trim
                worker.AnnuityNo3 = words(36).Trim
                worker.AnnuityNo4 = words(37).Trim
                worker.AnnuityNo5 = words(38).Trim
                worker.Notes = words(39).Trim
                worker.EnvelopeMessage = words(40).Trim
                worker.TaxYearEndDate = words(41).Trim
                worker.LeavePeriods = words(42).Trim
                worker.LeaveDays = words(43).Trim
                worker.LastActiveDate = words(44).Trim
                worker.LastBruto = words(45).Trim
                worker.LastAddit = words(46).Trim
                worker.LastDeduct = words(47).Trim
                worker.LastNetto = words(48).Trim
                worker.TempCoinGroup = words(49).Trim
                worker.Active = words(50).Trim
                worker.RoundOff = words(51).Trim
                worker.DeductPAYE = words(52).Trim
                worker.DeductUnion = words(53).Trim
                worker.DeductUIF = words(54).Trim
                worker.Benefits = words(55).Trim
                worker.TempWorker = words(56).Trim
                worker.OverDeduct = words(57).Trim
                worker.Contractor = words(58).Trim
                worker.Sex = words(59).Trim
                worker.PaymentMet = words(60).Trim
                worker.OvertimeOn = words(61).Trim
                worker.WorkerNew = words(62).Trim
                worker.OldActive = words(63).Trim
                worker.Selected = words(64).Trim
                worker.Photo = words(65).Trim
                worker.Payslip = words(66).Trim
                worker.LabourBroker = words(67).Trim
                worker.Company = CShort(words(68).Trim)
                worker.Status = CShort(words(69).Trim)
                worker.UIFreason = CShort(words(70).Trim)
                worker.VacationType = words(71).Trim
                worker.Language = words(72).Trim

                Application.DoEvents()
                worker.ApplyChanges()
                _wagesEmployees.Add(worker)
                _legacyId = String.Empty
            End If
        Catch ex As Exception
            ErrorHandling.ErrorHandler.Handle(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Keyed by the WorkGroup code in the first column, compared with GetWagesEmployeeGroup; the
    ''' second column is the description.
    ''' </summary>
    Private Sub AddWorkerGroupsRecord(ByVal line As String, ByRef FormRef As Form)
        Dim wrkergroup As New Wages.WorkerGroups(DDApplication.Manager.MasterEngine)
        Dim words As String()
        Try
            words = SplitCSVLine(line)
            If words IsNot Nothing AndAlso words.Length > 0 Then
                _legacyId = words(0)
                Dim Wageswg As Wages.WorkerGroups = _wagesEmployeegroups.Find(AddressOf GetWagesEmployeeGroup)
                If Not Wageswg Is Nothing Then
                    wrkergroup = Wageswg
                    _wagesEmployeegroups.Remove(Wageswg)
                    wrkergroup.MarkOld()
                End If

                wrkergroup.WorkGroup = words(0).Trim
                wrkergroup.Descr = words(1).Trim

                Application.DoEvents()
                wrkergroup.ApplyChanges()
                _wagesEmployeegroups.Add(wrkergroup)
                _legacyId = String.Empty
            End If
        Catch ex As Exception
            ErrorHandling.ErrorHandler.Handle(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Two-part key: the worker number and field number joined with a comma. For example, "12" and
    ''' "3" give "12,3", which GetWagesEmpPayField splits again and compares as Short values with
    ''' WorkerNumber and FieldNumber.
    ''' </summary>
    Private Sub AddWorkerPayFieldRecord(ByVal line As String, ByRef FormRef As Form)
        Dim empyfield As New Wages.WorkerPayFields(DDApplication.Manager.MasterEngine)
        Dim words As String()
        Try
            words = SplitCSVLine(line)
            If words IsNot Nothing AndAlso words.Length > 0 Then
                _legacyId = words(0) & "," & words(1)

                Dim WagesEmppayfield As Wages.WorkerPayFields = _wagesEmppayfields.Find(AddressOf GetWagesEmpPayField)
                If Not WagesEmppayfield Is Nothing Then
                    empyfield = WagesEmppayfield
                    _wagesEmppayfields.Remove(WagesEmppayfield)
                    empyfield.MarkOld()
                End If

                empyfield.WorkerNumber = CShort(words(0).Trim)
                empyfield.FieldNumber = CShort(words(1).Trim)
                ' CDbl follows the current culture, so the decimal separator in these columns must
                ' be the one the machine expects.
                empyfield.FieldIni = CDbl(words(2).Trim)
                empyfield.FieldValue = CDbl(words(3).Trim)

                Application.DoEvents()
                empyfield.ApplyChanges()
                _wagesEmppayfields.Add(empyfield)
                _legacyId = String.Empty
            End If
        Catch ex As Exception
            ErrorHandling.ErrorHandler.Handle(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Keyed by the JobDescr code in the first column; the second column is the description.
    ''' </summary>
    Private Sub AddJobDescriptionRecord(ByVal line As String, ByRef FormRef As Form)
        Dim jdesc As New Wages.JobDescriptions(DDApplication.Manager.MasterEngine)
        Dim words As String()
        Try
            words = SplitCSVLine(line)
            If words IsNot Nothing AndAlso words.Length > 0 Then
                _legacyId = words(0)
                Dim wagesJbtype As Wages.JobDescriptions = _wagesJobtypes.Find(AddressOf GetWagesJobType)
                If Not wagesJbtype Is Nothing Then
                    jdesc = wagesJbtype
                    _wagesJobtypes.Remove(wagesJbtype)
                    jdesc.MarkOld()
                End If

                jdesc.JobDescr = words(0).Trim
                jdesc.Descr = words(1).Trim

                Application.DoEvents()
                jdesc.ApplyChanges()
                _wagesJobtypes.Add(jdesc)
                _legacyId = String.Empty
            End If
        Catch ex As Exception
            ErrorHandling.ErrorHandler.Handle(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Keyed by field number, which GetWagesPayField compares with CDbl. The line needs 24 columns.
    ''' Flag columns go through ConvertTextToBool, the colours through CInt, and PrintNot0,
    ''' Decimals, Factor, PercTaxable and Formula are assigned as text.
    ''' </summary>
    Private Sub AddPayScreenFieldsRecord(ByVal line As String, ByRef FormRef As Form)
        Dim field As New Wages.PayScreenFields(DDApplication.Manager.MasterEngine)
        Dim words As String()
        Try
            words = SplitCSVLine(line)
            If words IsNot Nothing AndAlso words.Length > 0 Then
                _legacyId = words(0)
                Dim wagesField As Wages.PayScreenFields = _wagesPayfields.Find(AddressOf GetWagesPayField)
                If Not wagesField Is Nothing Then
                    field = wagesField
                    _wagesPayfields.Remove(wagesField)
                    field.MarkOld()
                End If

                field.Number = CShort(words(0).Trim)
                field.Tipe = CShort(words(1).Trim)
                field.Descr = words(2).Trim
                field.Editable = ConvertTextToBool(words(3).Trim)
                field.NegBal = ConvertTextToBool(words(4).Trim)
                field.PrintWage = ConvertTextToBool(words(5).Trim)
                field.PrintNot0 = words(6).Trim
                field.ClearPEnd = ConvertTextToBool(words(7).Trim)
                field.ClearYEnd = ConvertTextToBool(words(8).Trim)
                field.FormatHour = ConvertTextToBool(words(9).Trim)
                field.Decimals = words(10).Trim
                field.Factor = words(11).Trim
                field.PercTaxable = words(12).Trim
                field.CalcSick = ConvertTextToBool(words(13).Trim)
                field.InclBenefits = ConvertTextToBool(words(14).Trim)
                field.FColor = CInt(words(15).Trim)
                field.BColor = CInt(words(16).Trim)
                field.SColor = CInt(words(17).Trim)
                field.CalcLeavePeriods = ConvertTextToBool(words(18).Trim)
                field.Changed = ConvertTextToBool(words(19).Trim)
                field.FullHours = ConvertTextToBool(words(20).Trim)
                field.Formula = words(21).Trim
                field.CalcUIF = ConvertTextToBool(words(22).Trim)
                field.Equity = ConvertTextToBool(words(23).Trim)

                Application.DoEvents()
                field.ApplyChanges()
                _wagesPayfields.Add(field)
                _legacyId = String.Empty
            End If
        Catch ex As Exception
            ErrorHandling.ErrorHandler.Handle(ex)
        End Try

    End Sub
    ''' <summary>
    ''' The single column is both the key and the description, so a matched language gets the same
    ''' value back and is still saved through MarkOld.
    ''' </summary>
    Private Sub AddLanguageRecord(ByVal line As String, ByRef FormRef As Form)
        Dim langu As New Wages.Language(DDApplication.Manager.MasterEngine)
        Dim words As String()
        Try
            words = SplitCSVLine(line)
            If words IsNot Nothing AndAlso words.Length > 0 Then
                _legacyId = words(0)
                Dim wagesLang As Wages.Language = _wagesLanguages.Find(AddressOf GetWagesLanguage)
                If Not wagesLang Is Nothing Then
                    langu = wagesLang
                    _wagesLanguages.Remove(wagesLang)
                    langu.MarkOld()
                End If

                langu.Description = words(0).Trim

                Application.DoEvents()
                langu.ApplyChanges()
                _wagesLanguages.Add(langu)
                _legacyId = String.Empty
            End If
        Catch ex As Exception
            ErrorHandling.ErrorHandler.Handle(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Keyed by Setting_ID in the first column; the second column is the value.
    ''' </summary>
    Private Sub AddSettingRecord(ByVal line As String, ByRef FormRef As Form)
        Dim setting As New Wages.Settings(DDApplication.Manager.MasterEngine)
        Dim words As String()
        Try
            words = SplitCSVLine(line)
            If words IsNot Nothing AndAlso words.Length > 0 Then
                _legacyId = words(0)
                Dim wagesSettings As Wages.Settings = _wagesSettings.Find(AddressOf GetWagesSettings)
                If Not wagesSettings Is Nothing Then
                    setting = wagesSettings
                    _wagesSettings.Remove(wagesSettings)
                    setting.MarkOld()
                End If

                setting.Setting_ID = words(0).Trim
                setting.Setting_Value = words(1).Trim

                Application.DoEvents()
                setting.ApplyChanges()
                _wagesSettings.Add(setting)
                _legacyId = String.Empty
            End If
        Catch ex As Exception
            ErrorHandling.ErrorHandler.Handle(ex)
        End Try

    End Sub
#End Region

#Region "XML"
    ''' <summary>
    ''' Imports the XML document's top-level elements into the master tables in one transaction,
    ''' dispatching on element name and ignoring other names. Elements are taken in file order, and
    ''' those that reference others rely on it: a Workers element finds its worker group only if a
    ''' WorkerGroups element came earlier. syncForm needs a Label named lblName; if it is missing,
    ''' DirectCast yields Nothing and setting Text throws.
    ''' </summary>
    Public Sub ImportXML(ByRef syncForm As Form)
        If System.IO.File.Exists(WorkingFilename) = False Then Exit Sub
        ' An import that an earlier one in this session stopped starts afresh.
        _CloseForm = False
        ' Everything written after this point is committed only at the end, and only when no
        ' record method has set _CloseForm.
        DDApplication.Manager.MasterEngine.TransactionBegin()

        ' A failure that leaves a record method closes the connection, which rolls back what the
        ' import wrote, and is passed on.
        Try
            InitializeXMLDocument()
            PopulateCollections()

            ' Reloads the current user's record through the GetUser stored procedure, passing the
            ' username as a 50-character input parameter.
            DDApplication.Manager.CurrentUser.GetRecord("GetUser", CommandType.StoredProcedure, New DBParameter() {New DBParameter("@Username", DbType.String, DDApplication.Manager.CurrentUser.Username, 50, False, ParameterDirection.Input)})

            ' The document's last child is taken as the root. A comment placed after the root
            ' element would become LastChild, whose child list is empty, and nothing would be
            ' imported before the commit. Each child element of the root is one record.
            For Each node As Xml.XmlNode In _document.LastChild.ChildNodes
                Select Case node.Name.Trim
                    Case "CoinGroups"
                        ' Checked before every element so nothing more is written once a record
                        ' method has rolled back. Closing the connection without a commit ends the
                        ' import.
                        If _CloseForm = True Then
                            DDApplication.Manager.MasterEngine.ConnectionClose()
                            Exit Sub
                        End If
                        ' lblName shows the kind of element being imported;
                        ' AddWorkerPayFieldRecord appends worker numbers to the same label.
                        DirectCast(syncForm.Controls("lblName"), Label).Text = "Coin Groups . . . ."
                        AddCoinGroupRecord(node, syncForm)
                    Case "Company"
                        If _CloseForm = True Then
                            DDApplication.Manager.MasterEngine.ConnectionClose()
                            Exit Sub
                        End If
                        DirectCast(syncForm.Controls("lblName"), Label).Text = "Company . . . ."
                        ' AddCompanyRecord fills this with the company's RecordID, whether the
                        ' company is new or already present. AddFarmRecord then uses it as the
                        ' farm's CompanyId. It stays empty if AddCompanyRecord fails before
                        ' setting it, and AddFarmRecord then rejects the farm.
                        Dim companyID As String = String.Empty
                        AddCompanyRecord(node, companyID, syncForm)
                        ' A company that rolled the import back gets no farm.
                        If _CloseForm = False Then AddFarmRecord(node, companyID, syncForm)
                    Case "JobDescriptions"
                        If _CloseForm = True Then
                            DDApplication.Manager.MasterEngine.ConnectionClose()
                            Exit Sub
                        End If
                        DirectCast(syncForm.Controls("lblName"), Label).Text = "Job Descriptions . . . ."
                        AddJobDescriptionRecord(node, syncForm)
                    Case "Language"
                        If _CloseForm = True Then
                            DDApplication.Manager.MasterEngine.ConnectionClose()
                            Exit Sub
                        End If
                        DirectCast(syncForm.Controls("lblName"), Label).Text = "Language . . . ."
                        AddLanguageRecord(node, syncForm)
                    Case "PayScreenFields"
                        If _CloseForm = True Then
                            DDApplication.Manager.MasterEngine.ConnectionClose()
                            Exit Sub
                        End If
                        DirectCast(syncForm.Controls("lblName"), Label).Text = "PayScreen Fields . . . ."
                        AddPayScreenFieldsRecord(node, syncForm)
                    Case "WorkerGroups"
                        If _CloseForm = True Then
                            DDApplication.Manager.MasterEngine.ConnectionClose()
                            Exit Sub
                        End If
                        DirectCast(syncForm.Controls("lblName"), Label).Text = "Worker Groups . . . ."
                        AddWorkerGroupsRecord(node, syncForm)
                    Case "Workers"
                        If _CloseForm = True Then
                            DDApplication.Manager.MasterEngine.ConnectionClose()
                            Exit Sub
                        End If
                        DirectCast(syncForm.Controls("lblName"), Label).Text = "Workers . . . ."
                        AddWorkersRecord(node, syncForm)
                    Case "WorkerPayFields"
                        If _CloseForm = True Then
                            DDApplication.Manager.MasterEngine.ConnectionClose()
                            Exit Sub
                        End If
                        DirectCast(syncForm.Controls("lblName"), Label).Text = "Worker Pay Fields . . . ."
                        AddWorkerPayFieldRecord(node, syncForm)
                    Case "Settings"
                        If _CloseForm = True Then
                            DDApplication.Manager.MasterEngine.ConnectionClose()
                            Exit Sub
                        End If
                        DirectCast(syncForm.Controls("lblName"), Label).Text = "Settings . . . ."
                        AddSettingsRecord(node, syncForm)
                    ' Pay periods are independent of the other elements and can come anywhere in
                    ' the file.
                    Case "PayPeriod"
                        If _CloseForm = True Then
                            DDApplication.Manager.MasterEngine.ConnectionClose()
                            Exit Sub
                        End If
                        DirectCast(syncForm.Controls("lblName"), Label).Text = "PayPeriod . . . ."
                        AddPayPeriodRecord(node, syncForm)
                End Select
            Next
        Catch
            DDApplication.Manager.MasterEngine.ConnectionClose()
            Throw
        End Try
        ' The last element may set _CloseForm after the final check in the loop, so the flag is
        ' tested once more. The commit runs only when it is still False.
        If _CloseForm = True Then
            DDApplication.Manager.MasterEngine.ConnectionClose()
        Else
            DDApplication.Manager.MasterEngine.TransactionCommit()
            DDApplication.Manager.MasterEngine.ConnectionClose()
        End If
    End Sub

    ''' <summary>
    ''' Matches by LegacyId equal to the CoinGroup text. An invalid record opens frmCoinGroup on it:
    ''' OK keeps it in the list without ApplyChanges being called here, and Cancel rolls back the
    ''' transaction and sets _CloseForm so ImportXML stops. An exception during lookup or save takes
    ''' the same dialog path after logging.
    ''' </summary>
    Private Sub AddCoinGroupRecord(ByVal node As Xml.XmlNode, ByRef FormRef As Form)
        Dim _coingroup As New CoinGroup(DDApplication.Manager.MasterEngine)
        ' node("CoinGroup") returns Nothing when the element is absent, and .InnerText then
        ' throws. This line is outside the Try, so that exception goes to ImportXML, which rolls
        ' the import back and passes it on. The same holds for the key line at the top of each XML
        ' record method.
        _legacyId = node("CoinGroup").InnerText.Trim
        Try
            Dim _item As CoinGroup = _coingroups.Find(AddressOf GetCoinGroup)
            If Not _item Is Nothing Then
                _coingroup = _item
                _coingroups.Remove(_item)
                _coingroup.MarkOld()
            End If
            _coingroup.Description = node("Descr").InnerText.Trim
            ' Example: <CoinGroup>A</CoinGroup> with an empty Descr is saved with the description
            ' "A".
            If _coingroup.Description.Trim.Length = 0 Then _coingroup.Description = _legacyId
            _coingroup.LegacyId = node("CoinGroup").InnerText.Trim
            ' LegacyId together with LegacyDbId record where the row came from; matching in this
            ' class compares LegacyId only.
            _coingroup.LegacyDbId = DbFilename
            If Not _coingroup.IsValid Then
                Dim coinForm As New frmCoinGroup(_coingroup, False)
                If coinForm.ShowDialog() = DialogResult.OK Then
                    _coingroups.Add(_coingroup)
                Else
                    MessageBox.Show("Export not completed, Rolling back the sync!", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    DDApplication.Manager.MasterEngine.TransactionRollback()
                    _CloseForm = True
                    Exit Sub
                End If
            Else
                _coingroup.ApplyChanges()
                _coingroups.Add(_coingroup)
            End If
            _legacyId = String.Empty
        Catch ex As Exception
            ErrorHandling.ErrorHandler.Handle(ex)

            Dim coinForm As New frmCoinGroup(_coingroup, False)
            If coinForm.ShowDialog() = DialogResult.OK Then
                _coingroups.Add(_coingroup)
            Else
                MessageBox.Show("Export not completed, Rolling back the sync!", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                DDApplication.Manager.MasterEngine.TransactionRollback()
                _CloseForm = True
                Exit Sub
            End If
            _legacyId = String.Empty
        End Try
    End Sub

    ''' <summary>
    ''' Keyed by PAYERefNr. A company already in the list is not changed; only its RecordID is
    ''' passed back through the company argument so the farm can be linked. A new company is saved,
    ''' or, if invalid, the first broken rule is shown and the import rolled back. After an
    ''' exception the frmCompany dialog is offered, and Cancel there does not stop the import.
    ''' </summary>
    Private Sub AddCompanyRecord(ByVal node As Xml.XmlNode, ByRef company As String, ByRef FormRef As Form)
        Dim _compny As New Company(DDApplication.Manager.MasterEngine)
        _legacyId = node("PAYERefNr").InnerText.Trim
        Try
            Dim _item As Company = _companies.Find(AddressOf GetCompany)
            If Not _item Is Nothing Then
                _legacyId = String.Empty
                company = _item.RecordID
                Exit Sub
            End If
            _compny.LegacyId = _legacyId
            _compny.Description = node("TradeName").InnerText.Trim
            _compny.PAYERefNumber = node("PAYERefNr").InnerText.Trim
            _compny.UIFRefNumber = node("UIFRefNr").InnerText.Trim
            _compny.CompanyRegistration = node("CompReg").InnerText.Trim
            _compny.DiplomaticIndemnity = ConvertTextToBool(node("DipInd").InnerText.Trim)
            _compny.IRP5Number = node("IRP5No").InnerText.Trim
            ' RecordID is read before ApplyChanges, so the farm receives the ID the new object
            ' holds at this moment.
            company = _compny.RecordID
            _compny.LegacyDbId = DbFilename
            If Not _compny.IsValid Then
                MessageBox.Show("Company " & _compny.GetBrokenRules(0).FieldName & vbCrLf & _compny.GetBrokenRules(0).Description & vbCrLf & _
                                        "Export not completed, Rolling back the sync!", "Wages Error" _
                                        , MessageBoxButtons.OK, MessageBoxIcon.Information)
                DDApplication.Manager.MasterEngine.TransactionRollback()
                _CloseForm = True
                Exit Sub
            Else
                _compny.ApplyChanges()
                _companies.Add(_compny)
            End If
            _legacyId = String.Empty
        Catch ex As Exception
            ErrorHandling.ErrorHandler.Handle(ex)
            Dim companyForm As New frmCompany(_compny, False)
            If companyForm.ShowDialog() = DialogResult.OK Then
                _companies.Add(_compny)
            End If
            _legacyId = String.Empty
        End Try
    End Sub

    ''' <summary>
    ''' Builds the farm that belongs to each Company element from the same node, and links it
    ''' through the company RecordID passed in. It is keyed by the node's ID text, which
    ''' AddWorkersRecord later matches against a worker's Company element. An existing farm is
    ''' updated. The farm needs a non-empty CompanyId and IsValid; otherwise the first broken rule
    ''' is shown and the transaction rolled back.
    ''' </summary>
    Private Sub AddFarmRecord(ByVal node As Xml.XmlNode, ByRef company As String, ByRef FormRef As Form)
        Dim _farm As New Farm(DDApplication.Manager.MasterEngine)
        _legacyId = node("ID").InnerText.Trim
        Try
            Dim _item As Farm = _farms.Find(AddressOf GetFarm)
            If Not _item Is Nothing Then
                _farm = _item
                _farms.Remove(_item)
                _farm.MarkOld()
            End If
            _farm.CompanyId = company.Trim
            ' Each imported farm is placed in the application's default district; the file carries
            ' no district.
            _farm.DistrictId = ApplicationManager.DefaultDistrict.RecordID
            _farm.BankCompanyAccountTypeId = node("AccType").InnerText.Trim
            _farm.Description = node("CompanyName").InnerText.Trim
            _farm.ContactPerson = node("ContactPerson").InnerText.Trim
            _farm.Telephone = node("CPhone").InnerText.Trim
            _farm.Fax = node("CFax").InnerText.Trim
            _farm.Email = node("CEmail").InnerText.Trim
            _farm.PostalAddress1 = node("CAddr1").InnerText.Trim
            _farm.PostalAddress2 = node("CAddr2").InnerText.Trim
            _farm.PostalAddress3 = node("CAddr3").InnerText.Trim
            _farm.PostalAddress4 = node("CAddr4").InnerText.Trim
            _farm.PostalCode = node("CPCode").InnerText.Trim

            _farm.PhysicalAddress1 = node("PAddr1").InnerText.Trim
            _farm.PhysicalAddress2 = node("PAddr2").InnerText.Trim
            _farm.PhysicalAddress3 = node("PAddr3").InnerText.Trim
            _farm.PhysicalAddress4 = node("PAddr4").InnerText.Trim
            _farm.PhysicalCode = node("PPCode").InnerText.Trim

            ' BalanceYearEndDate also fills ClearTotalsDate below, and both are parsed with "-" as
            ' the separator.
            _farm.BalanceYearEndDate = ConvertTextToDate(node("BalanceYearEndDate").InnerText.Trim, "-")
            ' The EnvelopeR20Change element feeds the EnvelopeR50Change property, and
            ' EnvelopeBigBanknote is read as an integer.
            _farm.EnvelopeR50Change = ConvertTextToBool(node("EnvelopeR20Change").InnerText.Trim)
            _farm.EnvelopeBigBankNote = CInt(node("EnvelopeBigBanknote").InnerText.Trim)
            _farm.BankCompanyCode = node("CompCode").InnerText.Trim
            _farm.BankCompName = node("CompName").InnerText.Trim
            _farm.BankCompanyAccountNumber = node("CompAccNo").InnerText.Trim
            _farm.BankUserRef = node("UserRef").InnerText.Trim
            _farm.BankACBService = node("ACBService").InnerText.Trim
            _farm.BankLanguage = node("BankLanguage").InnerText.Trim
            _farm.BankClass = node("Class").InnerText.Trim
            _farm.BankCode = node("BankCode").InnerText.Trim
            _farm.BankTaxCode = node("TaxCode").InnerText.Trim
            _farm.BankBatchNo = node("BatchNo").InnerText.Trim
            _farm.Test = node("Test").InnerText.Trim
            _farm.BankPaymentMethod = node("PayMethod").InnerText.Trim
            _farm.SickDaysInFirstMonths = CDbl(node("SickDaysInFirstMnths").InnerText.Trim)
            _farm.SickFirstMonths = CInt(node("SickFirstMonths").InnerText.Trim)
            _farm.ClearTotalsDate = ConvertTextToDate(node("BalanceYearEndDate").InnerText.Trim, "-")
            _farm.VacationType = node("VacationType").InnerText.Trim

            _farm.LeaveDaysPerYear = CDbl(node("VacationDays").InnerText.Trim)

            _farm.HrVacForHoursWorked = CDbl(node("HrVacForHoursWorked").InnerText.Trim)
            _farm.DayVacForDaysWorked = CDbl(node("DayVacForDaysWorked").InnerText.Trim)

            _farm.LegacyId = _legacyId
            _farm.LegacyDbId = DbFilename

            ' _legacyId is reused here to look up the PeriodType setting, so the farm's own key
            ' has to be stored in LegacyId first. _settings holds the database values plus any
            ' Settings element imported earlier in this file. If no PeriodType setting exists,
            ' _setting is Nothing and the next line throws into the outer Catch.
            _legacyId = "PeriodType"
            Dim _setting As Setting = _settings.Find(AddressOf GetSettings)
            Dim period As String = _setting.SettingValue.Trim
            Try
                ' Spreads yearly leave over pay periods. For 15 days a year, "M" gives 15/12 =
                ' 1.25 per period, "W" gives 15/52 ≈ 0.288 and "W2" gives 15/26 ≈ 0.577. Any other
                ' PeriodType leaves DayVacPerPeriod as it was, and any exception here is ignored.
                If period = "M" Then _farm.DayVacPerPeriod = _farm.LeaveDaysPerYear / 12
                If period = "W" Then _farm.DayVacPerPeriod = _farm.LeaveDaysPerYear / 52
                If period = "W2" Then _farm.DayVacPerPeriod = _farm.LeaveDaysPerYear / 26
            Catch ex As Exception

            End Try

            If _farm.IsValid AndAlso (_farm.CompanyId.Trim.Length <> 0) Then
                _farm.ApplyChanges()
                _farms.Add(_farm)
            Else
                MessageBox.Show("Company " & _farm.GetBrokenRules(0).FieldName & vbCrLf & _farm.GetBrokenRules(0).Description & vbCrLf & _
                                        "Export not completed, Rolling back the sync!", "Wages Error" _
                                        , MessageBoxButtons.OK, MessageBoxIcon.Information)
                DDApplication.Manager.MasterEngine.TransactionRollback()
                _CloseForm = True
                Exit Sub
            End If
            _legacyId = String.Empty
        Catch ex As Exception
            ErrorHandling.ErrorHandler.Handle(ex)
            ' After an exception the farm dialog is offered; Cancel leaves the farm unsaved but
            ' does not stop the import, and workers pointing at this company are then skipped.
            Dim farmForm As New frmFarm(_farm, False)
            If farmForm.ShowDialog() = DialogResult.OK Then
                _farms.Add(_farm)
            End If
            _legacyId = String.Empty
        End Try
    End Sub

    ''' <summary>
    ''' Keyed by JobDescr. If the description fails validation, it is retried with the code
    ''' appended, before any dialog is shown. For example, Descr "Picker" with JobDescr "P1" becomes
    ''' "Picker(P1)". If that also fails, frmJobType opens, and Cancel rolls back and stops the
    ''' import.
    ''' </summary>
    Private Sub AddJobDescriptionRecord(ByVal node As Xml.XmlNode, ByRef FormRef As Form)
        Dim _jobtype As New JobType(DDApplication.Manager.MasterEngine)
        _legacyId = node("JobDescr").InnerText.Trim
        Try
            Dim _item As JobType = _jobtypes.Find(AddressOf GetJobType)
            If Not _item Is Nothing Then
                _jobtype = _item
                _jobtypes.Remove(_item)
                _jobtype.MarkOld()
            End If
            _jobtype.Description = node("Descr").InnerText.Trim
            _jobtype.LegacyId = _legacyId.Trim
            _jobtype.LegacyDbId = DbFilename
            If Not _jobtype.IsValid Then
                _jobtype.Description = node("Descr").InnerText.Trim & "(" & node("JobDescr").InnerText.Trim & ")"
                If Not _jobtype.IsValid Then
                    Dim jobTypeForm As New frmJobType(_jobtype, False)
                    If jobTypeForm.ShowDialog() = DialogResult.OK Then
                        _jobtypes.Add(_jobtype)
                    Else
                        MessageBox.Show("Export not completed, Rolling back the sync!", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        DDApplication.Manager.MasterEngine.TransactionRollback()
                        _CloseForm = True
                        Exit Sub
                    End If
                Else
                    _jobtype.ApplyChanges()
                    _jobtypes.Add(_jobtype)
                End If
            Else
                _jobtype.ApplyChanges()
                _jobtypes.Add(_jobtype)
            End If
            _legacyId = String.Empty
        Catch ex As Exception
            ErrorHandling.ErrorHandler.Handle(ex)

            Dim jobTypeForm As New frmJobType(_jobtype, False)
            If jobTypeForm.ShowDialog() = DialogResult.OK Then
                _jobtypes.Add(_jobtype)
            Else
                MessageBox.Show("Export not completed, Rolling back the sync!", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                DDApplication.Manager.MasterEngine.TransactionRollback()
                _CloseForm = True
                Exit Sub
            End If

            _legacyId = String.Empty
        End Try
    End Sub

    ''' <summary>
    ''' Keyed and described by the Description text. There is no validation step or dialog, and a
    ''' failure is only logged; workers naming a language that is not in the list are then skipped.
    ''' </summary>
    Private Sub AddLanguageRecord(ByVal node As Xml.XmlNode, ByRef FormRef As Form)
        Dim _language As New Language(DDApplication.Manager.MasterEngine)
        _legacyId = node("Description").InnerText.Trim
        Try
            Dim _item As Language = _languages.Find(AddressOf GetLanguage)
            If Not _item Is Nothing Then
                _language = _item
                _languages.Remove(_item)
                _language.MarkOld()
            End If
            _language.Description = node("Description").InnerText.Trim
            _language.LegacyId = node("Description").InnerText.Trim
            _language.LegacyDbId = DbFilename
            _language.ApplyChanges()
            _languages.Add(_language)

            _legacyId = String.Empty
        Catch ex As Exception
            ErrorHandling.ErrorHandler.Handle(ex)

        End Try
    End Sub

    ''' <summary>
    ''' Pay fields are keyed by number. Elements with an empty Descr are skipped, and a field that
    ''' fails validation is not saved, without a message; an existing one stays in the list.
    ''' </summary>
    Private Sub AddPayScreenFieldsRecord(ByVal node As Xml.XmlNode, ByRef FormRef As Form)
        Dim _payfield As New PayField(DDApplication.Manager.MasterEngine)
        _legacyId = node("Number").InnerText.Trim
        Try
            Dim _item As PayField = _payfields.Find(AddressOf GetPayField)
            If Not _item Is Nothing Then
                _payfield = _item
                _payfields.Remove(_item)
                _payfield.MarkOld()
            End If
            If node("Descr").InnerText.Trim.Length > 0 Then
                _payfield.Number = CInt(node("Number").InnerText.Trim)
                _payfield.Type = CInt(node("Tipe").InnerText.Trim)
                _payfield.Description = node("Descr").InnerText.Trim
                _payfield.Editable = ConvertTextToBool(node("Editable").InnerText.Trim)
                _payfield.NegativeBalance = ConvertTextToBool(node("NegBal").InnerText.Trim)
                _payfield.PrintWage = ConvertTextToBool(node("PrintWage").InnerText.Trim)
                _payfield.PrintNotZero = node("PrintNot0").InnerText.Trim
                _payfield.ClearPeriodEnd = ConvertTextToBool(node("ClearPEnd").InnerText.Trim)
                _payfield.ClearYearEnd = ConvertTextToBool(node("ClearYEnd").InnerText.Trim)
                _payfield.FormatHour = ConvertTextToBool(node("FormatHour").InnerText.Trim)
                _payfield.Decimals = CShort(node("Decimals").InnerText.Trim)
                _payfield.Factor = CShort(node("Factor").InnerText.Trim)
                _payfield.PercentageTaxable = CInt(node("PercTaxable").InnerText.Trim)
                _payfield.CalculateSick = ConvertTextToBool(node("CalcSick").InnerText.Trim)
                _payfield.IncludeBenefits = ConvertTextToBool(node("InclBenefits").InnerText.Trim)
                _payfield.ForeColor = CInt(node("FColor").InnerText.Trim)
                _payfield.BackColor = CInt(node("BColor").InnerText.Trim)
                _payfield.SColor = CInt(node("SColor").InnerText.Trim)
                _payfield.CalculateLeavePeriods = ConvertTextToBool(node("CalcLeavePeriods").InnerText.Trim)
                _payfield.Changed = ConvertTextToBool(node("Changed").InnerText.Trim)
                _payfield.FullHours = ConvertTextToBool(node("FullHours").InnerText.Trim)
                _payfield.Formula = node("Formula").InnerText.Trim
                _payfield.CalculateUIF = ConvertTextToBool(node("CalcUIF").InnerText.Trim)
                ' Equity uses CBool rather than ConvertTextToBool: "True", "False" and numeric
                ' text convert, and any other text throws into the Catch and is only logged.
                _payfield.Equity = CBool(node("Equity").InnerText.Trim)

                _payfield.LegacyId = _legacyId
                _payfield.LegacyDbId = DbFilename

                If _payfield.IsValid Then
                    _payfield.ApplyChanges()
                    _payfields.Add(_payfield)
                ElseIf Not _item Is Nothing Then
                    _payfields.Add(_item)
                End If
                _legacyId = String.Empty
            ElseIf Not _item Is Nothing Then
                _payfields.Add(_item)
            End If
        Catch ex As Exception
            ' An exception after the match was removed leaves that field out of the list, so
            ' worker pay fields with its number are skipped later in the import.
            ErrorHandling.ErrorHandler.Handle(ex)

        End Try
    End Sub

    ''' <summary>
    ''' Matches against _employeegroups, which is loaded from the database, but adds the result to
    ''' _workergroups, the list AddWorkersRecord reads. A matched group therefore moves from one
    ''' list to the other. An invalid group goes to frmEmployeeGroup, where Cancel rolls back and
    ''' stops the import.
    ''' </summary>
    Private Sub AddWorkerGroupsRecord(ByVal node As Xml.XmlNode, ByRef FormRef As Form)
        Dim _empgroup As New EmployeeGroup(DDApplication.Manager.MasterEngine)
        _legacyId = node("WorkGroup").InnerText.Trim
        Try
            Dim _item As EmployeeGroup = _employeegroups.Find(AddressOf GetEmployeeGroup)
            If Not _item Is Nothing Then
                _empgroup = _item
                _employeegroups.Remove(_item)
                _empgroup.MarkOld()
            End If
            _empgroup.Description = node("Descr").InnerText.Trim
            _empgroup.LegacyId = node("WorkGroup").InnerText.Trim
            _empgroup.LegacyDbId = DbFilename
            If Not _empgroup.IsValid Then
                Dim empgroupForm As New frmEmployeeGroup(_empgroup, False)
                If empgroupForm.ShowDialog() = DialogResult.OK Then
                    _workergroups.Add(_empgroup)
                Else
                    MessageBox.Show("Export not completed, Rolling back the sync!", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    DDApplication.Manager.MasterEngine.TransactionRollback()
                    _CloseForm = True
                    Exit Sub
                End If
            Else
                _empgroup.ApplyChanges()
                _workergroups.Add(_empgroup)
            End If
            _legacyId = String.Empty
        Catch ex As Exception
            ErrorHandling.ErrorHandler.Handle(ex)

            Dim empgroupForm As New frmEmployeeGroup(_empgroup, False)
            If empgroupForm.ShowDialog() = DialogResult.OK Then
                _workergroups.Add(_empgroup)
            Else
                MessageBox.Show("Export not completed, Rolling back the sync!", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                DDApplication.Manager.MasterEngine.TransactionRollback()
                _CloseForm = True
                Exit Sub
            End If

            _legacyId = String.Empty
        End Try
    End Sub

    ''' <summary>
    ''' Links a worker's value for one pay field, keyed by "WorkerNumber|FieldNumber", for example
    ''' "105|7". The raw numbers are stored first and then replaced by the RecordIDs of the matching
    ''' employee and pay field. If either cannot be found, the method returns without saving and
    ''' without a message, and the transaction continues.
    ''' </summary>
    Private Sub AddWorkerPayFieldRecord(ByVal node As Xml.XmlNode, ByRef FormRef As Form)
        Dim _emppayfield As New EmployeePayField(DDApplication.Manager.MasterEngine)
        _legacyId = node("WorkerNumber").InnerText.Trim & "|" & node("FieldNumber").InnerText.Trim
        Try
            ' Appends the worker number to lblName for every element, so the label grows through a
            ' run of pay fields until ImportXML sets it again.
            DirectCast(FormRef.Controls("lblName"), Label).Text = DirectCast(FormRef.Controls("lblName"), Label).Text & "   " & node("WorkerNumber").InnerText.Trim

            Dim _item As EmployeePayField = _emppayfields.Find(AddressOf GetEmpPayField)
            If Not _item Is Nothing Then
                _emppayfield = _item
                _emppayfields.Remove(_item)
                _emppayfield.MarkOld()
            End If
            _emppayfield.EmployeeId = node("WorkerNumber").InnerText.Trim
            _emppayfield.PayFieldId = node("FieldNumber").InnerText.Trim
            _emppayfield.FieldIni = CDbl(node("FieldIni").InnerText.Trim)
            _emppayfield.FieldValue = CDbl(node("FieldValue").InnerText.Trim)

            _emppayfield.LegacyId = _legacyId
            _emppayfield.LegacyDbId = DbFilename
            ' GetEmployeeByNumber compares only the part of an employee's LegacyId before "|", so
            ' worker 105 of any company matches and Find returns the first in list order. Example:
            ' employees keyed "105|1" and "105|2" both match "105".
            _legacyId = node("WorkerNumber").InnerText.Trim
            Dim _emp As Employee = _employees.Find(AddressOf GetEmployeeByNumber)
            If _emp Is Nothing Then Exit Sub
            _emppayfield.EmployeeId = _emp.RecordID
            _legacyId = String.Empty

            ' Pay fields are looked up by number in _payfields, which also holds those imported
            ' earlier from PayScreenFields elements.
            _legacyId = node("FieldNumber").InnerText.Trim
            Dim _payfield As PayField = _payfields.Find(AddressOf GetPayField)
            If _payfield Is Nothing Then Exit Sub
            _emppayfield.PayFieldId = _payfield.RecordID
            _legacyId = String.Empty
            Application.DoEvents()
            _emppayfield.ApplyChanges()
            _emppayfields.Add(_emppayfield)

            _legacyId = String.Empty
        Catch ex As Exception
            ErrorHandling.ErrorHandler.Handle(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds or updates an employee keyed by "Number|Company", for example "105|2". Missing or
    ''' empty numeric elements become 0, unparseable start and resignation dates fall back to
    ''' MinValue or MaxValue, and ID and coin numbers that fail their checks are blanked. The coin
    ''' group, farm, language, job type and worker group references are then resolved, and a missing
    ''' one ends the method without saving or any message.
    ''' </summary>
    Private Sub AddWorkersRecord(ByVal node As Xml.XmlNode, ByRef FormRef As Form)
        Dim _employee As New Employee(DDApplication.Manager.MasterEngine, False)
        _legacyId = node("Number").InnerText.Trim & "|" & node("Company").InnerText.Trim
        Try
            Dim _item As Employee = _employees.Find(AddressOf GetEmployee)
            If Not _item Is Nothing Then
                _employee = _item
                _employees.Remove(_item)
                _employee.MarkOld()
            End If
            _employee.FirstName = node("FirstName").InnerText.Trim
            _employee.Initials = node("Initials").InnerText.Trim
            _employee.Surname = node("Surname").InnerText.Trim
            Dim strDateOfBirth As String = node("BirthDate").InnerText.Trim.Replace(" ", "")
            ' Spaces are stripped first, so an empty date written as " - - " also becomes "--" and
            ' maps to DateTime.MinValue.
            If strDateOfBirth = "--" Then
                _employee.BirthDate = DateTime.MinValue
            Else
                _employee.BirthDate = ConvertTextToDate(strDateOfBirth, "-")
            End If

            ' The Try covers a missing IDNr element, where the Nothing node makes InnerText throw.
            Try
                _employee.IdNumber = node("IDNr").InnerText.Trim

            Catch ex As Exception
                _employee.IdNumber = ""
            End Try

            ' A failing ID number is blanked rather than rejecting the worker; ValidIdNumber
            ' treats empty as valid.
            If ValidIdNumber(_employee.IdNumber) = False Then
                _employee.IdNumber = ""
            End If

            _employee.PassportNumber = node("PassportNr").InnerText.Trim
            _employee.Nickname = node("Nickname").InnerText.Trim

            Try
                _employee.CoinNumber = node("CoinNr").InnerText.Trim

            Catch ex As Exception
                _employee.CoinNumber = ""
            End Try
            ' An invalid coin number is blanked the same way; see ValidCoinNumber for the rule.
            If ValidCoinNumber(_employee.CoinNumber) = False Then
                _employee.CoinNumber = ""
            End If


            _employee.TaxNumber = node("TaxNr").InnerText.Trim
            _employee.CCTrustNumber = node("CCTrustNr").InnerText.Trim
            _employee.DirectiveNumber = node("DirectiveNr").InnerText.Trim
            _employee.BankBranch = node("BankBranch").InnerText.Trim
            _employee.BankAccountNumber = node("AccNo").InnerText.Trim
            _employee.BankAccountName = node("AccName").InnerText.Trim


            _employee.PaymentMethod = node("PaymentMet").InnerText.Trim
            _employee.OvertimeOn = node("OvertimeOn").InnerText.Trim

            ' Uses And, not AndAlso, so both sides are evaluated. RoundCent is set only when the
            ' text is non-empty after trimming.
            If node("RoundCent").InnerText IsNot Nothing And node("RoundCent").InnerText <> String.Empty Then
                If node("RoundCent").InnerText.Trim <> "" Then
                    _employee.RoundCent = CInt(node("RoundCent").InnerText.Trim)
                End If
            End If

            ' This value is replaced further down, where UIFReason is set again with "0" as the
            ' default.
            If node("UIFreason").InnerText IsNot Nothing And node("UIFreason").InnerText <> String.Empty Then
                _employee.UIFReason = node("UIFreason").InnerText.Trim
            End If

            ' Tries "-" as the separator, then "/", and falls back to DateTime.MinValue if both
            ' fail.
            Try
                _employee.StartDate = ConvertTextToDate(node("StartDate").InnerText.Trim, "-")
            Catch ex As Exception
                Try
                    _employee.StartDate = ConvertTextToDate(node("StartDate").InnerText.Trim, "/")
                Catch ex1 As Exception
                    _employee.StartDate = DateTime.MinValue
                End Try
            End Try

            ' Resignation falls back to DateTime.MaxValue, which the check below treats as no
            ' resignation date.
            Try
                _employee.ResignationDate = ConvertTextToDate(node("ResignationDate").InnerText.Trim, "-")
            Catch ex As Exception
                Try
                    _employee.ResignationDate = ConvertTextToDate(node("ResignationDate").InnerText.Trim, "/")
                Catch ex1 As Exception
                    _employee.ResignationDate = DateTime.MaxValue
                End Try
            End Try

            ' A year difference below 100 marks a resignation date. Any past date, including
            ' MinValue, or a date up to 99 years ahead qualifies, while MaxValue in year 9999 does
            ' not.
            If _employee.ResignationDate.Year - DateTime.Now.Year < 100 Then
                _employee.HasResignDate = True
            End If

            ' Address lines are optional; a missing element leaves the current value, which on a
            ' matched employee is the stored one.
            If Not node("Addr1") Is Nothing Then
                _employee.PhysicalAddress.Line1 = node("Addr1").InnerText.Trim
            End If

            If Not node("Addr2") Is Nothing Then
                _employee.PhysicalAddress.Line2 = node("Addr2").InnerText.Trim
            End If

            If Not node("Addr3") Is Nothing Then
                _employee.PhysicalAddress.Line3 = node("Addr3").InnerText.Trim
            End If

            If Not node("Addr4") Is Nothing Then
                _employee.PhysicalAddress.Line4 = node("Addr4").InnerText.Trim
            End If

            If Not node("Code") Is Nothing Then
                _employee.PhysicalAddress.Code = node("Code").InnerText.Trim
            End If
            ' The same pattern serves every numeric field below: a missing element or empty text
            ' gives 0, otherwise CDbl parses the text, and non-numeric text throws into the outer
            ' Catch.
            If node("StartWage") Is Nothing Then
                _employee.StartWage = 0.0
            Else
                If node("StartWage").InnerText.Trim = String.Empty Then
                    _employee.StartWage = 0.0
                Else
                    _employee.StartWage = CDbl(node("StartWage").InnerText.Trim)
                End If
            End If

            If node("CurrentWage") Is Nothing Then
                _employee.CurrentWage = 0.0
            Else
                If node("CurrentWage").InnerText.Trim = String.Empty Then
                    _employee.CurrentWage = 0.0
                Else
                    _employee.CurrentWage = CDbl(node("CurrentWage").InnerText.Trim)
                End If
            End If

            If node("PeriodLength") Is Nothing Then
                _employee.PeriodLength = 0.0
            Else
                If node("PeriodLength").InnerText.Trim = String.Empty Then
                    _employee.PeriodLength = 0.0
                Else
                    _employee.PeriodLength = CDbl(node("PeriodLength").InnerText.Trim)
                End If
            End If
            ' AnnualLeave alone falls back to 0 on any failure, including a missing element or
            ' non-numeric text.
            Try
                _employee.AnnualLeave = CDbl(node("AnnualLeave").InnerText)
            Catch ex As Exception
                _employee.AnnualLeave = 0.0
            End Try
            If node("PAYERate") Is Nothing Then
                _employee.PAYERate = 0.0
            Else
                If node("PAYERate").InnerText.Trim = String.Empty Then
                    _employee.PAYERate = 0.0
                Else
                    _employee.PAYERate = CDbl(node("PAYERate").InnerText.Trim)
                End If
            End If

            If node("UnionRate") Is Nothing Then
                _employee.UnionRate = 0.0
            Else
                If node("UnionRate").InnerText.Trim = String.Empty Then
                    _employee.UnionRate = 0.0
                Else
                    _employee.UnionRate = CDbl(node("UnionRate").InnerText.Trim)
                End If
            End If

            _employee.NatureOfPerson = node("NatOfPers").InnerText.Trim
            _employee.Annuity1 = node("AnnuityNo1").InnerText.Trim
            _employee.Annuity2 = node("AnnuityNo2").InnerText.Trim
            _employee.Annuity3 = node("AnnuityNo3").InnerText.Trim
            _employee.Annuity4 = node("AnnuityNo4").InnerText.Trim

            _employee.Notes = node("Notes").InnerText.Trim
            _employee.EnvelopeMessage = node("EnvelopeMessage").InnerText.Trim

            ' A missing TaxYearEndDate element leaves the current value, but one that is present
            ' and unparseable throws into the outer Catch.
            If node("TaxYearEndDate") IsNot Nothing Then
                _employee.TaxYearEndDate = ConvertTextToDate(node("TaxYearEndDate").InnerText.Trim, "-")
            End If

            If node("LeavePeriods") Is Nothing Then
                _employee.LeavePeriods = 0.0
            Else
                If node("LeavePeriods").InnerText.Trim = String.Empty Then
                    _employee.LeavePeriods = 0.0
                Else
                    _employee.LeavePeriods = CDbl(node("LeavePeriods").InnerText.Trim)
                End If
            End If

            If node("LeaveDays") Is Nothing Then
                _employee.LeaveDays = 0.0
            Else
                If node("LeaveDays").InnerText.Trim = String.Empty Then
                    _employee.LeaveDays = 0.0
                Else
                    _employee.LeaveDays = CDbl(node("LeaveDays").InnerText.Trim)
                End If
            End If

            ' LastActiveDate has no fallback; an unparseable or missing value throws into the
            ' outer Catch and opens the employee dialog.
            _employee.LastActiveDate = ConvertTextToDate(node("LastActiveDate").InnerText.Trim, "-")
            If node("LastBruto") Is Nothing Then
                _employee.LastBruto = 0.0
            Else
                If node("LastBruto").InnerText.Trim = String.Empty Then
                    _employee.LastBruto = 0.0
                Else
                    _employee.LastBruto = CDbl(node("LastBruto").InnerText.Trim)
                End If
            End If

            If node("LastAddit") Is Nothing Then
                ' The LastAddit element feeds the LastEdit property.
                _employee.LastEdit = 0.0
            Else
                If node("LastAddit").InnerText.Trim = String.Empty Then
                    _employee.LastEdit = 0.0
                Else
                    _employee.LastEdit = CDbl(node("LastAddit").InnerText.Trim)
                End If
            End If

            If node("LastDeduct") Is Nothing Then
                _employee.LastDeduct = 0.0
            Else
                If node("LastDeduct").InnerText.Trim = String.Empty Then
                    _employee.LastDeduct = 0.0
                Else
                    _employee.LastDeduct = CDbl(node("LastDeduct").InnerText.Trim)
                End If
            End If

            If node("LastNetto") Is Nothing Then
                _employee.LastNetto = 0.0
            Else
                If node("LastNetto").InnerText.Trim = String.Empty Then
                    _employee.LastNetto = 0.0
                Else
                    _employee.LastNetto = CDbl(node("LastNetto").InnerText.Trim)
                End If
            End If

            _employee.TempCoinGroup = node("TempCoinGroup").InnerText.Trim
            _employee.IsActive = ConvertTextToBool(node("Active").InnerText.Trim)
            ' An active worker always gets status "0"; an inactive one takes the Status element,
            ' defaulting to "0".
            If _employee.IsActive Then
                _employee.Status = "0"
            Else
                If node("Status") Is Nothing Then
                    _employee.Status = "0"
                Else
                    If node("Status").InnerText.Trim = String.Empty Then
                        _employee.Status = "0"
                    Else
                        _employee.Status = node("Status").InnerText.Trim
                    End If
                End If
            End If

            _employee.RoundOff = ConvertTextToBool(node("RoundOff").InnerText.Trim)
            _employee.DeductPAYE = ConvertTextToBool(node("DeductPAYE").InnerText.Trim)
            _employee.DeductUnion = ConvertTextToBool(node("DeductUnion").InnerText.Trim)
            _employee.DeductUIF = ConvertTextToBool(node("DeductUIF").InnerText.Trim)
            _employee.Benefits = ConvertTextToBool(node("Benefits").InnerText.Trim)
            _employee.IsTemporaryWorker = ConvertTextToBool(node("TempWorker").InnerText.Trim)
            _employee.OverDeduct = ConvertTextToBool(node("OverDeduct").InnerText.Trim)
            _employee.IsContractor = ConvertTextToBool(node("Contractor").InnerText.Trim)
            ' PaymentMethod and OvertimeOn receive the same values they were given above.
            _employee.PaymentMethod = node("PaymentMet").InnerText.Trim
            _employee.OvertimeOn = node("OvertimeOn").InnerText.Trim
            _employee.NewEmployee = ConvertTextToBool(node("New").InnerText.Trim)
            _employee.OldActive = ConvertTextToBool(node("OldActive").InnerText.Trim)
            _employee.Payslip = node("Payslip").InnerText.Trim
            If Not node("LabourBroker") Is Nothing Then
                _employee.IsLabourBroker = ConvertTextToBool(node("LabourBroker").InnerText.Trim)
            End If
            If node("UIFreason") Is Nothing Then
                _employee.UIFReason = "0"
            Else
                If node("UIFreason").InnerText.Trim = String.Empty Then
                    _employee.UIFReason = "0"
                Else
                    _employee.UIFReason = node("UIFreason").InnerText.Trim
                End If
            End If

            _employee.VacationType = node("VacationType").InnerText.Trim

            ' Stores the "Number|Company" key before _legacyId is reused for the lookups below;
            ' GetEmployee and GetEmployeeByNumber depend on this format.
            _employee.LegacyId = _legacyId

            If node("Number") Is Nothing Then
                _employee.EmployeeNumber = 0
            Else
                If node("Number").InnerText.Trim = String.Empty Then
                    _employee.EmployeeNumber = 0
                Else
                    _employee.EmployeeNumber = CInt(node("Number").InnerText.Trim)
                End If
            End If

            ' Each reference is resolved by setting _legacyId to the element's text and searching
            ' a list built earlier in the run. The worker's Company text must equal a farm's
            ' LegacyId, which is the ID of a Company element.
            _legacyId = node("CoinGroup").InnerText.Trim
            Dim _coingroup As CoinGroup = _coingroups.Find(AddressOf GetCoinGroup)
            If _coingroup Is Nothing Then Exit Sub
            _employee.CoinGroupID = _coingroup.RecordID
            _legacyId = String.Empty

            _legacyId = node("Company").InnerText.Trim
            Dim _farm As Farm = _farms.Find(AddressOf GetFarm)
            If _farm Is Nothing Then Exit Sub
            _employee.FarmId = _farm.RecordID
            _legacyId = String.Empty

            _legacyId = node("Language").InnerText.Trim
            Dim _language As Language = _languages.Find(AddressOf GetLanguage)
            If _language Is Nothing Then Exit Sub
            _employee.LanguageId = _language.RecordID
            _legacyId = String.Empty

            _legacyId = node("JobDescr").InnerText.Trim
            Dim _jobdescr As JobType = _jobtypes.Find(AddressOf GetJobType)
            If _jobdescr Is Nothing Then Exit Sub
            _employee.JobTypeId = _jobdescr.RecordID
            _legacyId = String.Empty

            ' Worker groups come only from _workergroups, so a WorkerGroups element must precede
            ' Workers in the file for the worker to be saved.
            _legacyId = node("WorkGroup").InnerText.Trim
            Dim _empinfo As EmployeeGroup = _workergroups.Find(AddressOf GetEmployeeGroup)
            If _empinfo Is Nothing Then Exit Sub
            _employee.EmployeeGroupId = _empinfo.RecordID
            _legacyId = String.Empty
            _employee.LegacyDbId = DbFilename
            ' Only a validation failure rolls back; the silent exits above leave the worker
            ' unsaved while the import continues.
            If Not _employee.IsValid Then
                MessageBox.Show("Worker " & _employee.GetBrokenRules(0).FieldName & vbCrLf & _employee.GetBrokenRules(0).Description & vbCrLf & _
                        "Export not completed, Rolling back the sync!", "Wages Error" _
                        , MessageBoxButtons.OK, MessageBoxIcon.Information)
                DDApplication.Manager.MasterEngine.TransactionRollback()
                _CloseForm = True
                Exit Sub
            End If
            _employee.ApplyChanges()
            _employees.Add(_employee)

            _legacyId = String.Empty
        Catch ex As Exception
            ErrorHandling.ErrorHandler.Handle(ex)

            ' OK adds the edited employee to the list without ApplyChanges being called here;
            ' Cancel leaves the worker unsaved and the import continues.
            Dim empForm As New frmEmployee(_employee, False)
            If empForm.ShowDialog() = DialogResult.OK Then
                Application.DoEvents()
                _employees.Add(_employee)
            End If

            _legacyId = String.Empty
        End Try
    End Sub
    ''' <summary>
    ''' Keyed by Setting_ID and matched by SettingName. A missing or unreadable Setting_Value
    ''' becomes an empty string, and the setting is saved only when IsSavable.
    ''' </summary>
    Private Sub AddSettingsRecord(ByVal node As Xml.XmlNode, ByRef FormRef As Form)
        Dim _setting As New Setting(DDApplication.Manager.MasterEngine)
        _legacyId = node("Setting_ID").InnerText.Trim
        Try
            Dim _item As Setting = _settings.Find(AddressOf GetSettings)
            If Not _item Is Nothing Then
                _setting = _item
                _settings.Remove(_item)
                _setting.MarkOld()
            End If

            _setting.SettingName = node("Setting_ID").InnerText.Trim
            Try
                If node("Setting_Value") Is Nothing Then
                    _setting.SettingValue = ""
                Else
                    Try
                        _setting.SettingValue = node("Setting_Value").InnerText.Trim
                    Catch ex As Exception
                        _setting.SettingValue = ""
                    End Try

                End If
            Catch ex As Exception
                _setting.SettingValue = ""
            End Try
            If _setting.IsSavable Then
                _setting.ApplyChanges()
                _settings.Add(_setting)
            Else
                ' An existing setting that needs no save stays in the list.
                If Not _item Is Nothing Then _settings.Add(_item)
            End If

            _legacyId = String.Empty
        Catch ex As Exception
            ErrorHandling.ErrorHandler.Handle(ex)
            ' Only this database message, the one for a duplicate key, stops the import, by
            ' setting _CloseForm; no rollback is issued here. Any other exception is logged and
            ' the next element is processed. The match is on exact text, so any other wording of
            ' the message does not match.
            If ex.Message = "The changes you requested to the table were not successful because they would create duplicate values in the index, primary key, or relationship.  Change the data in the field or fields that contain duplicate data, remove the index, or redefine the index to permit duplicate entries and try again." Then
                _CloseForm = True
                Exit Sub
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The description takes the EndDate text, which is also the key, and both dates are parsed
    ''' with "-" separators. A period that is not savable is skipped.
    ''' </summary>
    Private Sub AddPayPeriodRecord(ByVal node As Xml.XmlNode, ByRef FormRef As Form)
        Dim PayPer As New PayPeriod(DDApplication.Manager.MasterEngine)
        _legacyId = node("EndDate").InnerText.Trim
        Try
            ' GetPayPeriod compares Description, which holds the raw EndDate text, so the same end
            ' date written in another form creates a new period.
            Dim _item As PayPeriod = _payPeriod.Find(AddressOf GetPayPeriod)
            If Not _item Is Nothing Then
                PayPer = _item
                _payPeriod.Remove(_item)
                PayPer.MarkOld()
            End If
            PayPer.Description = node("EndDate").InnerText.Trim
            PayPer.StartDate = ConvertTextToDate(node("StartDate").InnerText.Trim, "-")
            PayPer.EndDate = ConvertTextToDate(node("EndDate").InnerText.Trim, "-")

            If PayPer.IsSavable Then
                PayPer.ApplyChanges()
                _payPeriod.Add(PayPer)
            End If

            _legacyId = String.Empty
        Catch ex As Exception
            ErrorHandling.ErrorHandler.Handle(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Check that if an Identity number is passed through that the number is valid
    ''' </summary>
    ''' <param name="strID">String value of SA numeric Id</param>
    ''' <returns>True if valid, False if not</returns>
    ''' <remarks>This will also validate a empty string</remarks>
    Private Function ValidIdNumber(ByVal strID As String) As Boolean

        ' Example for "1234567890128": the digits at even positions 1,3,5,7,9,1 sum to 26. The
        ' odd-position digits form 246802, doubled to 493604, whose digits sum to 26, for a total
        ' of 52. The check digit is (10 - 2) Mod 10 = 8, which matches the last digit. A non-digit
        ' character makes CInt throw into the caller's Catch.
        If strID.Trim.Length = 13 Then
            Dim even As Integer = CInt(strID.Substring(0, 1)) + CInt(strID.Substring(2, 1)) _
                                + CInt(strID.Substring(4, 1)) + CInt(strID.Substring(6, 1)) + CInt(strID.Substring(8, 1)) _
                                + CInt(strID.Substring(10, 1))
            Dim doubledOdd As Integer = CInt(strID.Substring(1, 1) + strID.Substring(3, 1) + strID.Substring(5, 1) _
                                + strID.Substring(7, 1) + strID.Substring(9, 1) + strID.Substring(11, 1)) * 2
            Dim odd As Integer = 0
            For i As Integer = 0 To CStr(doubledOdd).Length - 1
                odd = odd + CInt(CStr(doubledOdd).Substring(i, 1))
            Next

            Dim total As Integer = even + odd
            ' Appending "00" gives a one-digit total enough characters to index. A total of 7
            ' gives "700", character 1 is "0", and the check digit is 0. For two-digit totals,
            ' character 1 is the units digit.
            Dim checkDigit As Integer = (10 - CInt((CStr(total) + "00").Substring(1, 1))) Mod 10
            If checkDigit = CInt(strID.Substring(12, 1)) Then
                Return True
            Else
                Return False
            End If
        ElseIf strID.Trim.Length = 0 Then
            Return True
        ElseIf strID.Trim.Length > 0 Then
            Return False
        End If

    End Function

    ''' <summary>
    ''' A coin number is valid when empty, or when it starts with "0" and is 14 characters long
    ''' after trimming. Example: "01234567890123" passes, "11234567890123" fails on the first
    ''' character, and "0123" fails on length. The first-character test uses the untrimmed string,
    ''' so a leading space fails.
    ''' </summary>
    Private Function ValidCoinNumber(ByVal strID As String) As Boolean

        If strID.Trim.Length > 0 Then
            If Not strID.Substring(0, 1) = "0" Then
                Return False
            End If
        End If
        If strID.Trim.Length = 14 Then
            Return True
        ElseIf strID.Trim.Length = 0 Then
            Return True
        ElseIf strID.Trim.Length > 0 Then
            Return False
        End If

    End Function

#End Region

    ''' <summary>
    ''' FormRef must hold a ProgressBar named pbrStatus. ProgressBar.Value throws
    ''' ArgumentOutOfRangeException above Maximum, so the eight CSV steps of 10 need a Maximum of at
    ''' least the starting value plus 80.
    ''' </summary>
    Private Sub IncrementProgressBar(ByRef FormRef As Form)
        Dim bar As ProgressBar = DirectCast(FormRef.Controls("pbrStatus"), ProgressBar)
        bar.Value = bar.Value + 10
    End Sub

    ''' <summary>
    ''' Predicate for List.Find, which passes each element in order and returns the first for which
    ''' this is True, or Nothing. The element's LegacyId must equal the current key in _legacyId
    ''' exactly; the other LegacyId predicates below work the same way.
    ''' </summary>
    Private Function GetJobType(ByVal item As JobType) As Boolean
        If item.LegacyId = _legacyId Then Return True
        Return False
    End Function

    Private Function GetEmployeeGroup(ByVal item As EmployeeGroup) As Boolean
        If item.LegacyId = _legacyId Then Return True
        Return False
    End Function

    Private Function GetFarm(ByVal item As Farm) As Boolean
        If item.LegacyId = _legacyId Then Return True
        Return False
    End Function

    Private Function GetEmployee(ByVal item As Employee) As Boolean
        If item.LegacyId = _legacyId Then Return True
        Return False
    End Function

    Private Shared _LegacyDbId As String
    ''' <summary>
    ''' Shared, so every ImportData instance sees the same value. ImportXML sets it back to False
    ''' when it starts.
    ''' </summary>
    Private Shared _CloseForm As Boolean = False
    Private Shared _settingName As String
    Private Function GetSettingByName(ByVal item As Setting) As Boolean
        If item.SettingName = _settingName Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Splitting on "|" takes the worker number from a "Number|Company" key; a LegacyId without "|"
    ''' is compared whole.
    ''' </summary>
    Private Function GetEmployeeByNumber(ByVal item As Employee) As Boolean
        If item.LegacyId.Split("|"c)(0) = _legacyId Then Return True
        Return False
    End Function


    Private Function GetCoinGroup(ByVal item As CoinGroup) As Boolean
        If item.LegacyId = _legacyId Then Return True
        Return False
    End Function
    Private Function GetLanguage(ByVal item As Language) As Boolean
        If item.LegacyId = _legacyId Then Return True
        Return False
    End Function
    Private Function GetPayField(ByVal item As PayField) As Boolean
        If item.LegacyId = _legacyId Then Return True
        Return False
    End Function

    Private Function GetCompany(ByVal item As Company) As Boolean
        If item.LegacyId = _legacyId Then Return True
        Return False
    End Function

    Private Function GetEmpPayField(ByVal item As EmployeePayField) As Boolean
        If item.LegacyId = _legacyId Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Settings are matched by SettingName, not LegacyId.
    ''' </summary>
    Private Function GetSettings(ByVal item As Setting) As Boolean
        If item.SettingName = _legacyId Then Return True
        Return False
    End Function
    ''' <summary>
    ''' Pay periods are matched by Description, which AddPayPeriodRecord sets to the EndDate text.
    ''' </summary>
    Private Function GetPayPeriod(ByVal item As PayPeriod) As Boolean
        If item.Description = _legacyId Then Return True
        Return False
    End Function

    'Wages
    Private Function GetWagesJobType(ByVal item As Wages.JobDescriptions) As Boolean
        ' Wages predicates compare natural keys read from the CSV line, not LegacyId.
        If item.JobDescr = _legacyId Then Return True
        Return False
    End Function

    Private Function GetWagesEmployeeGroup(ByVal item As Wages.WorkerGroups) As Boolean
        If item.WorkGroup = _legacyId Then Return True
        Return False
    End Function

    ''' <summary>
    ''' CDbl converts the key on every comparison, so "012" matches ID 12, and a non-numeric key
    ''' throws InvalidCastException out of Find into the caller's Catch.
    ''' </summary>
    Private Function GetWagesFarm(ByVal item As Wages.Company) As Boolean
        If item.ID = CDbl(_legacyId) Then Return True
        Return False
    End Function
    Private Function GetWagesEmployee(ByVal item As Wages.Workers) As Boolean
        ' Numeric match as in GetWagesFarm: a worker key of "7.0" matches Number 7.
        If item.Number = CDbl(_legacyId) Then Return True
        Return False
    End Function
    Private Function GetWagesCoinGroup(ByVal item As Wages.CoinGroups) As Boolean
        If item.CoinGroup = _legacyId Then Return True
        Return False
    End Function
    Private Function GetWagesLanguage(ByVal item As Wages.Language) As Boolean
        If item.Description = _legacyId Then Return True
        Return False
    End Function
    Private Function GetWagesPayField(ByVal item As Wages.PayScreenFields) As Boolean
        ' Numeric match on the field number, converted with CDbl on each call.
        If item.Number = CDbl(_legacyId) Then Return True
        Return False
    End Function
    Private Function GetWagesCompany(ByVal item As Wages.Company) As Boolean
        If item.ID = CDbl(_legacyId) Then Return True
        Return False
    End Function
    ''' <summary>
    ''' Splits the "worker,field" key from the CSV path on every call. A key without a comma makes
    ''' words(1) throw, and text beyond the Short range overflows.
    ''' </summary>
    Private Function GetWagesEmpPayField(ByVal item As Wages.WorkerPayFields) As Boolean
        Dim words As String()
        words = Split(_legacyId, ",")
        If item.WorkerNumber = CShort(words(0)) AndAlso item.FieldNumber = CShort(words(1)) Then Return True
        Return False
    End Function
    Private Function GetWagesSettings(ByVal item As Wages.Settings) As Boolean
        ' Settings in the Wages table are matched by Setting_ID.
        If item.Setting_ID = _legacyId Then Return True
        Return False
    End Function
End Class
