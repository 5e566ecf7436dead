Imports System.Xml

''' <summary>
''' One test a job, each started as the calling program starts it.
''' </summary>
Public Class JobTests

    <Fact>
    Public Sub ExportsDls1DatabaseToXml()
        Dim folder As String = NewFolder()
        Dim db As String = MakeDatabase(Path.Combine(folder, "wages.mdb"), "wages",
            "INSERT INTO Company (ID, TradeName, CompanyName) VALUES (3, 'Acme Holdings', 'Acme Farm')",
            "INSERT INTO Workers (Number, Surname, Company) VALUES (12, 'Dlamini', 3)",
            "INSERT INTO Settings VALUES ('PeriodType', 'M')")
        MakeDatabase(Path.Combine(folder, "dls1param.mdb"), "dls1param",
            "INSERT INTO Settings VALUES ('Rate', '5')",
            "INSERT INTO PayDates VALUES ('2024-01-31')", "INSERT INTO PayDates VALUES ('2024-02-29')")
        Dim output As String = Path.Combine(folder, "out.xml")

        ' Across these tests, the third argument is 1 when the working file is XML and 0 when it
        ' is CSV. The fourth is 1 for an export and 0 for an import, and the fifth is 1 for a
        ' master database and 0 for a wages database. Run's returned lblName text is ignored.
        Run(output, db, "pw", "1", "1", "0")

        Dim document As New XmlDocument
        document.Load(output)
        Assert.Equal("DLS", document.DocumentElement.Name)
        Assert.Equal("Dlamini", document.SelectSingleNode("/DLS/Workers[Number='12']/Surname").InnerText)
        Assert.Equal("Acme Farm", document.SelectSingleNode("/DLS/Company/CompanyName").InnerText)
        Assert.Equal("5", document.SelectSingleNode("/DLS/Settings[Setting_ID='Rate']/Setting_Value").InnerText)
        Dim periods As XmlNodeList = document.SelectNodes("/DLS/PayPeriod")
        Assert.Equal(2, periods.Count)
        ' Each pay date closes a period, and the next period opens the day after it. So 2024-01-31
        ' ends the first period and the second runs from 2024-02-01 to 2024-02-29. The first
        ' period has no earlier date, and it is expected to start at 1899-01-01.
        Assert.Equal("1899-01-01|2024-01-31", periods(0)("StartDate").InnerText & "|" & periods(0)("EndDate").InnerText)
        Assert.Equal("2024-02-01|2024-02-29", periods(1)("StartDate").InnerText & "|" & periods(1)("EndDate").InnerText)
    End Sub

    ''' <summary>
    ''' Both master export tests use these rows. Employee e1 links to every lookup row, while e2
    ''' leaves LanguageId, JobTypeId, EmployeeGroupId and ResignationDate unset, so the export is
    ''' exercised on an employee without those links.
    ''' </summary>
    Private Shared Function MasterWithRows(ByVal folder As String) As String
        Return MakeDatabase(Path.Combine(folder, "master.mdb"), "master",
            "INSERT INTO tblCoinGroup (CoinGroupId, Description, LegacyId) VALUES ('c1', 'Alpha', 'A')",
            "INSERT INTO tblCompany (CompanyId, Description, PAYERefNumber) VALUES ('k1', 'Acme Holdings', '7000000001')",
            "INSERT INTO tblFarm (FarmId, CompanyId, Description, LegacyId, BalanceYearEndDate) VALUES ('f1', 'k1', 'Acme Farm', '3', '2024-02-28')",
            "INSERT INTO tblLanguage (LanguageId, Description, LegacyId) VALUES ('l1', 'English', 'English')",
            "INSERT INTO tblJobType (JobTypeId, JobTypeCode) VALUES ('j1', '07')",
            "INSERT INTO tblEmployeeGroup (EmployeeGroupId, Code) VALUES ('g1', 'G1')",
            "INSERT INTO tblEmployee (EmployeeId, LegacyId, Surname, CoinGroupId, FarmId, LanguageId, JobTypeId, EmployeeGroupId, ResignationDate) VALUES ('e1', '12', 'Dlamini', 'c1', 'f1', 'l1', 'j1', 'g1', NULL)",
            "INSERT INTO tblEmployee (EmployeeId, LegacyId, Surname, CoinGroupId, FarmId) VALUES ('e2', '13', 'Nkosi', 'c1', 'f1')")
    End Function

    <Fact>
    Public Sub ExportsMasterDatabaseToCsv()
        Dim folder As String = NewFolder()
        Dim db As String = MasterWithRows(folder)
        ' The CSV name passed to Run is relative, so the current directory is pointed at the
        ' temporary folder. This is process-wide state, and the assembly-level setting in Job that
        ' disables test parallelization keeps it from clashing with other tests.
        Environment.CurrentDirectory = folder

        Run("out.csv", db, "pw", "0", "1", "1")

        Dim lines() As String = File.ReadAllLines(Path.Combine(folder, "out.csv"))
        ' The test expects one line between each section header and its first row, so +2 gives the
        ' first data row and +3 the second. Coin group c1 comes out as its LegacyId A, then its
        ' Description.
        Assert.Equal("A,Alpha", lines(Array.IndexOf(lines, "[CoinGroups]") + 2))
        Dim farm() As String = lines(Array.IndexOf(lines, "[Company]") + 2).Split(","c)
        ' The company line starts with the farm's LegacyId 3, then the company name and farm name,
        ' then the PAYE number. The company name reaches the line only by following the farm's
        ' CompanyId k1 to tblCompany.
        Assert.Equal({"3", "Acme Holdings", "Acme Farm", "7000000001"}, farm.Take(4).ToArray)
        ' The stored '2024-02-28' is expected back as 2024/2/28, with slashes and no leading zero
        ' in the month.
        Assert.Equal("2024/2/28", farm(20))
        Dim worker() As String = lines(Array.IndexOf(lines, "[Workers]") + 2).Split(","c)
        Assert.Equal({"12", "", "Dlamini"}, worker.Take(3).ToArray)
        ' This position is expected to be empty for e1, whose ResignationDate was inserted as
        ' NULL.
        Assert.Equal("", worker(25))
        ' The check is by content, not position. Language l1 has English as both its Description
        ' and its LegacyId, so this passes whichever of the two the export writes.
        Assert.Contains("English", worker)
        ' Employee e2 has no language, job type or employee group, yet it still gets its own row,
        ' with the same empty second column as e1.
        Assert.StartsWith("13,,Nkosi,", lines(Array.IndexOf(lines, "[Workers]") + 3))
    End Sub

    <Fact>
    Public Sub ExportsMasterDatabaseToXml()
        Dim folder As String = NewFolder()
        Dim db As String = MasterWithRows(folder)
        Dim output As String = Path.Combine(folder, "out.xml")

        ' This uses the same rows as the CSV test but with the XML flag. The output path is
        ' absolute, so the current directory plays no part here.
        Run(output, db, "pw", "1", "1", "1")

        Dim document As New XmlDocument
        document.Load(output)
        ' Rows are expected as elements named after their tables under a DhMaster root, with each
        ' column as a child element. Keys such as FarmId f1 and CompanyId k1 are written
        ' unchanged.
        Assert.Equal("DhMaster", document.DocumentElement.Name)
        Assert.Equal("Alpha", document.SelectSingleNode("/DhMaster/tblCoinGroup/Description").InnerText)
        Assert.Equal("k1", document.SelectSingleNode("/DhMaster/tblFarm[FarmId='f1']/CompanyId").InnerText)
        Assert.Equal("Dlamini", document.SelectSingleNode("/DhMaster/tblEmployee/Surname").InnerText)
    End Sub

    <Fact>
    Public Sub ImportsDlsXmlIntoMasterDatabase()
        Dim folder As String = NewFolder()
        Dim db As String = MakeDatabase(Path.Combine(folder, "master.mdb"), "master")

        ' The same file is imported twice into an empty master database. Assert.Single below then
        ' shows that the second run leaves exactly one employee instead of adding another.
        Run(DataFile("dls.xml"), db, "pw", "1", "0", "1")
        Run(DataFile("dls.xml"), db, "pw", "1", "0", "1")

        Dim employee As DataRow = Assert.Single(Query(db, "SELECT * FROM tblEmployee").Rows.Cast(Of DataRow))
        Assert.Equal("Dlamini", employee("Surname"))
        Assert.Equal("12|3", employee("LegacyId"))
        Assert.Equal("1234567890128", employee("IdNumber"))
        Assert.Equal(New Date(2025, 2, 28), CDate(employee("TaxYearEndDate")))
        Dim farm As DataRow = Query(db, "SELECT * FROM tblFarm WHERE FarmId = '" & CStr(employee("FarmId")) & "'").Rows(0)
        Assert.Equal("Acme Farm", farm("Description"))
        ' The third argument makes xUnit compare the two doubles rounded to 3 decimal places, so
        ' tiny floating-point differences from storage do not fail the test.
        Assert.Equal(1.25, CDbl(farm("DayVacPerPeriod")), 3)
        Assert.Equal("Acme Holdings", Query(db, "SELECT Description FROM tblCompany WHERE CompanyId = '" & CStr(farm("CompanyId")) & "'").Rows(0)(0))
        Assert.Equal("A", Query(db, "SELECT Description FROM tblCoinGroup WHERE CoinGroupId = '" & CStr(employee("CoinGroupId")) & "'").Rows(0)(0))
        Assert.Equal("Pickers", Query(db, "SELECT Description FROM tblEmployeeGroup WHERE EmployeeGroupId = '" & CStr(employee("EmployeeGroupId")) & "'").Rows(0)(0))
        Assert.Equal(250.75, CDbl(Query(db, "SELECT FieldValue FROM tblEmployeePayField WHERE EmployeeId = '" & CStr(employee("EmployeeId")) & "'").Rows(0)(0)))
        ' Finding one row with this description after two imports shows that the pay period is not
        ' inserted a second time.
        Assert.Equal(1, Query(db, "SELECT * FROM tblPayPeriod WHERE Description = '2024-02-29'").Rows.Count)
    End Sub

    <Fact>
    Public Sub ImportsCsvIntoDls1Database()
        Dim folder As String = NewFolder()
        ' Coin group A already exists with the description Old. After the import, the test expects
        ' a single A row whose Descr has become Alpha, so the existing row is updated in place and
        ' no duplicate is added.
        Dim db As String = MakeDatabase(Path.Combine(folder, "wages.mdb"), "wages",
            "INSERT INTO CoinGroups VALUES ('A', 'Old')")

        Run(DataFile("master.csv"), db, "pw", "0", "0", "0")

        Assert.Equal("Alpha", Query(db, "SELECT Descr FROM CoinGroups WHERE CoinGroup = 'A'").Rows(0)(0))
        Assert.Equal(1, Query(db, "SELECT * FROM CoinGroups").Rows.Count)
        Dim worker As DataRow = Query(db, "SELECT * FROM Workers").Rows(0)
        ' The three columns are joined with | so that one assertion checks the surname, the
        ' company number 3 and the language name together.
        Assert.Equal("Dlamini|3|English", worker("Surname") & "|" & worker("Company") & "|" & worker("Language"))
        Assert.Equal("Acme Farm", Query(db, "SELECT CompanyName FROM Company WHERE ID = 3").Rows(0)(0))
        Assert.Equal("M", Query(db, "SELECT Setting_Value FROM Settings WHERE Setting_ID = 'PeriodType'").Rows(0)(0))
    End Sub

End Class
