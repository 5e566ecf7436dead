Imports System.Xml
Imports dd.Sinc.Business

''' <summary>
''' The rules, branches and error paths that the jobs rest on.
''' </summary>
Public Class RuleTests

    ''' <summary>
    ''' Checks the Helper conversions as these assertions pin them, including the fallbacks for
    ''' blank or out-of-range date text and the one-character flag and gender codes.
    ''' </summary>
    <Fact>
    Public Sub Helper_ConvertsDatesFlagsAndGender()
        Dim helper As New Helper
        Assert.Equal(New Date(2024, 2, 28), helper.ConvertTextToDate("2024-02-28", "-"))
        Assert.Equal(New Date(2024, 2, 8), helper.ConvertTextToDate("2024/2/8", "/"))
        ' An empty date text is expected to give 31 December 3000 rather than throw.
        Assert.Equal(New Date(3000, 12, 31), helper.ConvertTextToDate("", "-"))
        ' Month 13 is expected to roll over into the next year, so 2024-13-01 reads as 1 January
        ' 2025.
        Assert.Equal(New Date(2025, 1, 1), helper.ConvertTextToDate("2024-13-01", "-"))
        ' Text that lacks the given separator is expected to fail; the test accepts any exception
        ' type.
        Assert.ThrowsAny(Of Exception)(Function() helper.ConvertTextToDate("20240228", "-"))
        Assert.Equal("2024/3/5", helper.ConvertDateToText(New Date(2024, 3, 5), "/"))
        Assert.Equal("+-", helper.ConvertBoolToText(True) & helper.ConvertBoolToText(False))
        Assert.True(helper.ConvertTextToBool("+"))
        ' Only "+" counts as true, so the word "true" reads as false.
        Assert.False(helper.ConvertTextToBool("true"))
        ' Code 1 gives F, while 0 and 2 both give M.
        Assert.Equal("FMM", helper.ConvertNumberToGender(1) & helper.ConvertNumberToGender(0) & helper.ConvertNumberToGender(2))
    End Sub

    ''' <summary>
    ''' Checks that an overlong value breaks the length rule and that the broken rule carries both
    ''' the field name and the full message.
    ''' </summary>
    <Fact>
    Public Sub WagesRecord_LengthRuleBreaksOnOverlongValueAndNamesItsField()
        Dim group As New Wages.CoinGroups
        group.CoinGroup = "AB"
        Assert.True(group.IsValid)
        ' Three characters exceed the two-character limit, so the record turns invalid.
        group.CoinGroup = "ABC"
        Assert.False(group.IsValid)
        Assert.Equal("CoinGroup", group.GetBrokenRules(0).FieldName)
        Assert.Equal("CoinGroup must be between 0 and 2 characters in length.", group.GetBrokenRules(0).Description)

        Dim setting As New Wages.Settings
        ' At 21 characters, exactly one rule is expected to break, and it must name Setting_Value.
        setting.Setting_Value = New String("x"c, 21)
        Assert.Equal("Setting_Value", Assert.Single(setting.GetBrokenRules()).FieldName)
    End Sub

    ''' <summary>
    ''' An identity number and coin number that the import rejects are stored blank, and an empty
    ''' job description is stored as the job code in brackets.
    ''' </summary>
    <Fact>
    Public Sub XmlImport_BlanksInvalidIdAndCoinNumbersAndBracketsTheJobCode()
        Dim folder As String = NewFolder()
        Dim db As String = MakeDatabase(Path.Combine(folder, "master.mdb"), "master")
        Dim input As String = Path.Combine(folder, "dls.xml")
        ' Valid values in the data file are swapped for ones the import is expected to reject, and
        ' the job description element is emptied.
        File.WriteAllText(input, File.ReadAllText(DataFile("dls.xml")) _
            .Replace("<IDNr>1234567890128</IDNr>", "<IDNr>1234567890123</IDNr>") _
            .Replace("<CoinNr>01234567890123</CoinNr>", "<CoinNr>11234567890123</CoinNr>") _
            .Replace("<Descr>Driver</Descr>", "<Descr />"))

        Run(input, db, "pw", "1", "0", "1")

        Dim employee As DataRow = Query(db, "SELECT * FROM tblEmployee").Rows(0)
        Assert.Equal("", employee("IdNumber"))
        Assert.Equal("", employee("CoinNumber"))
        ' The job type is found through the employee's JobTypeId, and its stored description must
        ' be "(07)".
        Assert.Equal("(07)", Query(db, "SELECT Description FROM tblJobType WHERE JobTypeId = '" & CStr(employee("JobTypeId")) & "'").Rows(0)(0))
    End Sub

    ''' <summary>
    ''' A short line is skipped while the other lines of its section still save, and a section with
    ''' an unknown name is passed over together with its lines.
    ''' </summary>
    <Fact>
    Public Sub CsvImport_SavesTheGoodLinesOfASectionWhenOneIsShortAndPassesOverAnUnknownSection()
        Dim folder As String = NewFolder()
        Dim db As String = MakeDatabase(Path.Combine(folder, "wages.mdb"), "wages")
        Dim input As String = Path.Combine(folder, "in.csv")
        ' Each section is a bracketed name, then a header line, then data lines. "B" gives one
        ' value for two columns, and "[Unknown]" matches no table.
        File.WriteAllLines(input, {"[CoinGroups]", "CoinGroup,Descr", "A,Alpha", "B", "C,Gamma", "[Unknown]", "x,y", "[Language]", "Description", "English"})

        Run(input, db, "pw", "0", "0", "0")

        Dim groups As DataTable = Query(db, "SELECT CoinGroup FROM CoinGroups ORDER BY CoinGroup")
        ' Only A and C are expected to be saved, because line B was dropped.
        Assert.Equal({"A", "C"}, groups.Rows.Cast(Of DataRow).Select(Function(row) CStr(row(0))).ToArray)
        ' [Language] follows the unknown section and still imports, so reading resumes at the next
        ' known heading.
        Assert.Equal(1, Query(db, "SELECT * FROM [Language]").Rows.Count)
    End Sub

    ''' <summary>
    ''' Twenty-one nines make the company invalid, so neither farm nor setting rows remain, and a
    ''' later import into the same database still succeeds.
    ''' </summary>
    <Fact>
    Public Sub XmlImport_RolledBackByAnInvalidCompanySavesNoFarmAndTheNextImportRuns()
        Dim folder As String = NewFolder()
        Dim db As String = MakeDatabase(Path.Combine(folder, "master.mdb"), "master")
        Dim input As String = Path.Combine(folder, "dls.xml")
        File.WriteAllText(input, File.ReadAllText(DataFile("dls.xml")).Replace("<UIFRefNr>U12345678</UIFRefNr>", "<UIFRefNr>" & New String("9"c, 21) & "</UIFRefNr>"))

        ' OK is set as the dialog answer before this run.
        Answer(DialogResult.OK)
        Run(input, db, "pw", "1", "0", "1")
        ' Adding the two counts checks that both tables are empty in one assertion.
        Assert.Equal(0, Query(db, "SELECT * FROM tblFarm").Rows.Count + Query(db, "SELECT * FROM tblSetting").Rows.Count)

        ' The unmodified file imports afterwards, which shows the failed run left the database
        ' usable.
        Run(DataFile("dls.xml"), db, "pw", "1", "0", "1")
        Assert.Equal("Dlamini", Query(db, "SELECT Surname FROM tblEmployee").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub XmlImport_MissingAKeyElementRollsBackAndReleasesTheDatabase()
        Dim folder As String = NewFolder()
        Dim db As String = MakeDatabase(Path.Combine(folder, "master.mdb"), "master")
        Dim input As String = Path.Combine(folder, "dls.xml")
        ' The regex removes the first CoinGroup element (A), together with the whitespace before
        ' it.
        File.WriteAllText(input, Text.RegularExpressions.Regex.Replace(File.ReadAllText(DataFile("dls.xml")), "<CoinGroups>\s*<CoinGroup>A</CoinGroup>", "<CoinGroups>"))

        Assert.ThrowsAny(Of NullReferenceException)(Sub() Run(input, db, "pw", "1", "0", "1"))

        ' No settings remain, which shows the failed run was rolled back.
        Assert.Equal(0, Query(db, "SELECT * FROM tblSetting").Rows.Count)
        ' This delete can only run if the failed import released the database.
        Execute(db, "DELETE FROM tblDistrict")
    End Sub

    ''' <summary>
    ''' The XML is imported into master, then exported to CSV, then imported into wages, and a value
    ''' that holds a comma and quotes must survive the whole trip.
    ''' </summary>
    <Fact>
    Public Sub CsvRoundTrip_OfAnXmlImportKeepsTheWorkerThePayFieldAndTheCommasInValues()
        Dim folder As String = NewFolder()
        Dim master As String = MakeDatabase(Path.Combine(folder, "master.mdb"), "master")
        Dim wages As String = MakeDatabase(Path.Combine(folder, "wages.mdb"), "wages")
        Dim input As String = Path.Combine(folder, "dls.xml")
        Dim csv As String = Path.Combine(folder, "master.csv")
        File.WriteAllText(input, File.ReadAllText(DataFile("dls.xml")).Replace("<Addr1>Farm Road</Addr1>", "<Addr1>Farm Road, ""Plot"" 4</Addr1>"))

        Run(input, master, "pw", "1", "0", "1")
        ' master.csv does not exist before this run and the next run reads it, so this run is
        ' expected to write it.
        Run(csv, master, "pw", "0", "1", "1")
        Run(csv, wages, "pw", "0", "0", "0")

        Dim worker As DataRow = Query(wages, "SELECT * FROM Workers").Rows(0)
        ' The address must come back as Farm Road, "Plot" 4, with its comma and quotes intact.
        Assert.Equal("12|Farm Road, ""Plot"" 4|Dlamini", worker("Number") & "|" & worker("Addr1") & "|" & worker("Surname"))
        Assert.Equal("Overtime", Query(wages, "SELECT Descr FROM PayScreenFields WHERE Number = 5").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub Import_OfAMissingWorkingFileChangesNothing()
        Dim folder As String = NewFolder()
        ' One coin group is seeded so the test can see that a failed run leaves it unchanged.
        Dim wages As String = MakeDatabase(Path.Combine(folder, "wages.mdb"), "wages", "INSERT INTO CoinGroups VALUES ('A', 'Old')")
        Dim master As String = MakeDatabase(Path.Combine(folder, "master.mdb"), "master")
        Dim missing As String = Path.Combine(folder, "missing")

        ' For a missing CSV, the run is expected to return a message with the full path.
        Assert.Equal("Working file not found: " & missing & ".csv", Run(missing & ".csv", wages, "pw", "0", "0", "0"))
        Assert.Equal("Old", Query(wages, "SELECT Descr FROM CoinGroups").Rows(0)(0))
        Run(missing & ".xml", master, "pw", "1", "0", "1")
        ' The XML run on a missing file must add neither coin groups nor employees.
        Assert.Equal(0, Query(master, "SELECT * FROM tblCoinGroup").Rows.Count + Query(master, "SELECT * FROM tblEmployee").Rows.Count)
    End Sub

End Class
