Imports Mono.Data.Sqlite

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs a job as the program joins it: ApplicationManager set up from the five arguments as Run
''' does up to the main form, then frmSync's Start with the working file, on SQLite databases made
''' in a temporary folder from stubs/schema.
''' </summary>
Friend Module Job

    Private ReadOnly TestFolder As String = AppDomain.CurrentDomain.BaseDirectory

    Friend Function NewFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "ddSinc-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    Friend Function DataFile(ByVal name As String) As String
        Return Path.Combine(TestFolder, "data", name)
    End Function

    ''' <summary>
    ''' Makes the database from its schema and runs the given statements in it.
    ''' </summary>
    Friend Function MakeDatabase(ByVal file As String, ByVal schema As String, ByVal ParamArray statements() As String) As String
        Execute(file, IO.File.ReadAllText(Path.Combine(TestFolder, schema & ".sql")) & String.Join(";", statements))
        Return file
    End Function

    Friend Sub Execute(ByVal file As String, ByVal sql As String)
        Using connection As New SqliteConnection("Data Source=" & file)
            connection.Open()
            Using command As New SqliteCommand(sql, connection)
                command.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Friend Function Query(ByVal file As String, ByVal sql As String) As DataTable
        Dim table As New DataTable
        Using connection As New SqliteConnection("Data Source=" & file & ";FailIfMissing=True")
            Using adapter As New SqliteDataAdapter(sql, connection)
                adapter.Fill(table)
            End Using
        End Using
        Return table
    End Function

    ''' <summary>
    ''' Starts the program with the arguments, types the working file into the sync window, presses
    ''' Start and gives what lblName then says.
    ''' </summary>
    Friend Function Run(ByVal workingFile As String, ByVal ParamArray arguments() As String) As String
        Dim manager As New Starter(arguments)
        manager.Run()
        Using form As frmSync = manager.Form
            form.Show()
            form.Controls("txtFile").Text = workingFile
            DirectCast(form.Controls("btnStart"), Button).PerformClick()
            Return form.Controls("lblName").Text
        End Using
    End Function

    ''' <summary>
    ''' Answers the next dialog or message box that the job shows with the given result, as a person
    ''' would.
    ''' </summary>
    Friend Sub Answer(ByVal result As DialogResult)
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each form As Form In Application.OpenForms
                                       If form.Modal Then
                                           timer.Dispose()
                                           form.DialogResult = result
                                           Return
                                       End If
                                   Next
                               End Sub
        timer.Start()
    End Sub

    Private Class Starter
        Inherits ApplicationManager
        Public Form As frmSync

        Public Sub New(ByVal arguments() As String)
            MyBase.New(arguments)
            RequireLogon = False
        End Sub

        Protected Overrides Sub LaunchMainForm()
            Form = New frmSync
        End Sub
    End Class

End Module
