' Provides shared conversions and folder checks for record handling: booleans and genders become
' one-letter codes, dates become year, month and day joined by a separator, and CSV values are
' quoted on write and split on read. The database file, working file and password are settable
' properties, and the protected path properties take their folder parts. TestDbPath and
' TestWorkingPath create those folders when missing. The connection is kept here for derived
' classes to set and use.
Imports System.IO

Namespace Business
    Public Class Helper

#Region " Field "
        Private _recordId As Int32
        Private _description As String
        Private _Pass As String
        Private _dbFile As String = String.Empty
        Private _workingFile As String = String.Empty
        Private _conn As OleDb.OleDbConnection
#End Region

#Region " Properties "
        Protected Property Connection() As OleDb.OleDbConnection
            Get
                Return _conn
            End Get
            Set(ByVal value As OleDb.OleDbConnection)
                _conn = value
            End Set
        End Property

        Public Property Password() As String
            Get
                Return _Pass
            End Get
            Set(ByVal value As String)
                _Pass = value
            End Set
        End Property

        ''' <summary>
        ''' Takes the folder part of the Password value, so Password is read as a file path here.
        ''' </summary>
        Protected ReadOnly Property PassPath() As String
            Get
                Return Path.GetDirectoryName(_Pass)
            End Get
        End Property

        Public Property DbFilename() As String
            Get
                Return _dbFile
            End Get
            Set(ByVal value As String)
                _dbFile = value
            End Set
        End Property

        Public Property WorkingFilename() As String
            Get
                Return _workingFile
            End Get
            Set(ByVal value As String)
                _workingFile = value
            End Set
        End Property

        Protected ReadOnly Property DbPath() As String
            Get
                Return Path.GetDirectoryName(_dbFile)
            End Get
        End Property

        Protected ReadOnly Property WorkingPath() As String
            Get
                Return Path.GetDirectoryName(_workingFile)
            End Get
        End Property
#End Region

        Function ConvertBoolToText(ByVal value As Boolean) As String
            If value Then Return "+" Else Return "-"
        End Function

        Function ConvertTextToBool(ByVal value As String) As Boolean
            ' Only the exact text "+" gives True; "-", empty or any other text gives False, which
            ' undoes ConvertBoolToText.
            If value = "+" Then Return True Else Return False
        End Function

        Function ConvertNumberToGender(ByVal value As Int32) As String
            ' Only 1 maps to F; 0, 2 and every other number map to M.
            If value = 1 Then Return "F" Else Return "M"
        End Function

        Function ConvertTextToDate(ByVal value As String, ByVal seperator As String) As DateTime
            Dim Year As String
            Dim Month As String
            Dim Day As String
            ' Empty text returns the fixed date written here instead of going through the parsing
            ' below.
            If value = String.Empty OrElse value = "" Then Return CDate("3000/12/31")
            ' InStr is 1-based, so with a four-digit year the separator is found at 5 and
            ' Substring takes the 4 characters before it; Remove then drops those 5 characters,
            ' separator included, leaving month and day. The text must hold two separators, since
            ' InStr returns 0 when none is left and Substring then gets a length of -1.
            Year = value.Substring(0, InStr(value, seperator) - 1)
            value = value.Remove(0, InStr(value, seperator))
            Month = value.Substring(0, InStr(value, seperator) - 1)
            value = value.Remove(0, InStr(value, seperator))
            Day = value
            ' DateSerial builds the date from the three numbers; CInt fails on any part that is
            ' not numeric.
            Return DateSerial(CInt(Year), CInt(Month), CInt(Day))
        End Function

        Function ConvertDateToText(ByVal value As DateTime, ByVal seperator As String) As String
            Dim Result As String
            Dim Year As String = value.Year.ToString()
            Dim Month As String = value.Month.ToString()
            Dim Day As String = value.Day.ToString()
            ' Parts are not zero-padded, so month four is written as 4; ConvertTextToDate reads
            ' either form.
            Result = Year & seperator & Month & seperator & Day
            Return Result
        End Function

        Function ConvertDateToText(ByVal value As Object, ByVal seperator As String) As String
            ' An empty date column (DBNull) gives an empty text.
            If IsDBNull(value) Then Return String.Empty
            Return ConvertDateToText(CDate(value), seperator)
        End Function

        Function QuoteCSVText(ByVal value As Object) As String
            ' A value holding a comma or a quote is written between quotes, its quotes doubled, so
            ' that SplitCSVLine reads it back as one value.
            Dim text As String = CStr(value)
            If text.Contains(",") OrElse text.Contains(ControlChars.Quote) Then Return ControlChars.Quote & text.Replace(ControlChars.Quote, ControlChars.Quote & ControlChars.Quote) & ControlChars.Quote
            Return text
        End Function

        Function SplitCSVLine(ByVal line As String) As String()
            Using parser As New FileIO.TextFieldParser(New StringReader(line))
                parser.SetDelimiters(",")
                ' TextFieldParser treats quoted fields as enclosed by default, so a comma inside
                ' quotes stays in its field and doubled quotes become one, undoing QuoteCSVText.
                Return parser.ReadFields()
            End Using
        End Function

        Private Function TestDirectory(ByVal dirPath As String) As Boolean
            ' A file named without a folder lies in the current folder, which exists.
            If dirPath = String.Empty Then Return True
            If Not Directory.Exists(dirPath) Then Directory.CreateDirectory(dirPath)
            ' Returns whether the folder exists after the attempt to create it.
            Return Directory.Exists(dirPath)
        End Function

        Protected Function TestWorkingPath() As Boolean
            Return TestDirectory(WorkingPath)
        End Function

        Protected Function TestDbPath() As Boolean
            Return TestDirectory(DbPath)
        End Function
    End Class
End Namespace
