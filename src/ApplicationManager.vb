' Runs a small Windows Forms program that is started by another application with command-line
' arguments and opens a synchronization form. Main builds the manager and runs it only when
' arguments are present. LoadArguments copies those arguments into shared fields. Those fields are
' the database name, password, file format, function and source, and other code reads them through
' the shared properties. The overridden Manager hooks supply program details, database engines,
' connection strings, a fixed user and the main form. OpenMasterConnection and
' OpenProgramConnection read Password, so they give a meaningful password only after LoadArguments
' has run.
Imports DD.DDApplication

Public Class ApplicationManager
    Inherits Manager
    ''' <summary>
    ''' Shared fields hold one process-wide configuration, so every ApplicationManager instance and
    ''' caller sees the same values.
    ''' </summary>
    Private Shared _currentDBName As String = String.Empty
    Private Shared _pword As String = String.Empty
    Private Shared _fileFormat As FileFormat
    Private Shared _function As AppFunction
    Private Shared _appSource As ApplicationSource
    Private Shared _defaultDistrict As DD.Business.District


    Public  Shared Property CurrentDbName() As String
        Get
            Return _currentDBName
        End Get
        Set(ByVal Value As String)
            _currentDBName = Value
        End Set
    End Property

    Public Shared Property Password() As String
        Get
            Return _pword
        End Get
        Set(ByVal Value As String)
            _pword = Value
        End Set
    End Property

    Public Shared Property Format() As FileFormat
        Get
            Return _fileFormat
        End Get
        Set(ByVal Value As FileFormat)
            _fileFormat = Value
        End Set
    End Property

    Public Shared Property PerformedFunction() As AppFunction
        Get
            Return _function
        End Get
        Set(ByVal Value As AppFunction)
            _function = Value
        End Set
    End Property

    Public Shared Property Source() As ApplicationSource
        Get
            Return _appSource
        End Get
        Set(ByVal Value As ApplicationSource)
            _appSource = Value
        End Set
    End Property

    ''' <summary>
    ''' Maps Format to a file extension and falls back to ".csv" for any value outside the two enum
    ''' members.
    ''' </summary>
    Public Shared ReadOnly Property Extension() As String
        Get
            Dim ext As String = ".csv"
            ' For example, an argument of "1" gives XMLFormat and ".xml", while a cast value such
            ' as 5 matches no case and keeps ".csv".
            Select Case Format
                Case FileFormat.CSVFormat

                    ext = ".csv"
                Case FileFormat.XMLFormat

                    ext = ".xml"

            End Select

            Return ext

        End Get
    End Property

    Public Shared Property DefaultDistrict() As DD.Business.District
        Get
            Return _defaultDistrict
        End Get
        Set(ByVal Value As DD.Business.District)
            _defaultDistrict = Value
        End Set
    End Property

    ''' <summary>
    ''' STAThread gives the UI thread the single-threaded apartment that Windows Forms expects.
    ''' </summary>
    <System.ComponentModel.Description("The main entry point for the application"), STAThread()> _
    Protected Shared Overloads Sub Main(ByVal arguments() As String)
        Dim app As New ApplicationManager(arguments)
        ' LoadArguments reads indexes 0 to 4, so a non-empty array with fewer than five entries
        ' would fail there even though this check passes.
        If arguments.Length > 0 Then
            ' Logon is skipped because InitializeClasses creates the current user with fixed
            ' credentials.
            app.RequireLogon = False
            app.Run()
        Else
            MessageBox.Show("This function may be performed from a valid Quadenix Data application only.", "Invalid Operation", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If



    End Sub

    Public Sub New(ByVal arguments() As String)
        MyBase.New(arguments)

    End Sub

    Protected Overloads Overrides Sub LoadArguments()
        CurrentDbName = Arguments(0)
        Password = Arguments(1)
        ' Each numeric argument is converted from string to Integer and then to the enum, so a
        ' non-numeric string throws an InvalidCastException.
        Format = CType(CType(Arguments(2), Integer), FileFormat)
        PerformedFunction = CType(CType(Arguments(3), Integer), AppFunction)
        Source = CType(CType(Arguments(4), Integer), ApplicationSource)

    End Sub

    Protected Overloads Overrides Sub AttachGlobalEventHandlers()
        AddHandler Application.ApplicationExit, AddressOf ApplicationExitHandler
    End Sub

    Protected Overloads Overrides Sub LoadProgramInfo()
        ApplicationNameInternal = "Piecework 2007"
        MinimumDBVersion = "200605291045"
        DD.DDApplication.Logging.LogErrors = True
        Application.EnableVisualStyles()

    End Sub

    Protected Overloads Overrides Function OpenDatabaseConnections() As Boolean

            ' Only creates the engine objects and always returns True. The connections themselves
            ' are opened later by OpenMasterConnection and OpenProgramConnection.
            ProgramEngineInternal = GetProgramDBEngine()
            MasterEngineInternal = GetMasterDBEngine()

        Return True

    End Function

    Public Shared Sub OpenMasterConnection(ByVal dbFile As String)
        Dim dbstr As DD.Data.JetDBConnectionStringBuilder = New DD.Data.JetDBConnectionStringBuilder
        dbstr.DataSource = dbFile
        dbstr.DatabasePassword = Password
        ' A connection string that is already set, even one pointing at another file, is kept. In
        ' that case dbFile and Password are not applied. Only a null, empty or whitespace string
        ' is replaced.
        If Manager.MasterEngine.ConnectionString Is Nothing OrElse Manager.MasterEngine.ConnectionString.Trim.Length = 0 Then
            Manager.MasterEngine.ConnectionString = dbstr.ConnectionString

        End If

        ' Opens the connection only when it is closed, so repeated calls do not reopen a
        ' connection that is already in use.
        If Manager.MasterEngine.ConnectionState = ConnectionState.Closed Then
            Manager.MasterEngine.ConnectionOpen()

        End If
    End Sub

    ''' <summary>
    ''' Follows the same rules as OpenMasterConnection but works on the program engine.
    ''' </summary>
    Public Shared Sub OpenProgramConnection(ByVal dbFile As String)
        Dim dbstr As DD.Data.JetDBConnectionStringBuilder = New DD.Data.JetDBConnectionStringBuilder
        dbstr.DataSource = dbFile
        dbstr.DatabasePassword = Password
        If Manager.ProgramEngine.ConnectionString Is Nothing OrElse Manager.ProgramEngine.ConnectionString.Trim.Length = 0 Then
            Manager.ProgramEngine.ConnectionString = dbstr.ConnectionString
        End If
        If Manager.ProgramEngine.ConnectionState = ConnectionState.Closed Then
            Manager.ProgramEngine.ConnectionOpen()
        End If
    End Sub

    Protected Overloads Overrides Sub InitializeWorkstation()

    End Sub

    Protected Overloads Overrides Sub InitializeClasses()
        ' Creates a base workstation and a user bound to the master engine, so
        ' OpenDatabaseConnections must already have set MasterEngineInternal.
        WorkstationInternal = New DD.Business.WorkstationBase
        CurrentUserInternal = New DD.Master.Business.User(MasterEngineInternal)
        CurrentUserInternal.Username = "Quadenix"
        CurrentUserInternal.Password = "<password>"

    End Sub


    ''' <summary>
    ''' Gets the connection string that is to be used to access the Program database.
    ''' </summary>
    ''' <returns>A connection string that can be assigned to an ADO.NET connection.</returns>
    Protected Overloads Overrides Function GetProgramConnectionString() As String
        Dim builder As New Data.JetDBConnectionStringBuilder
        ' The program database is resolved relative to the application folder, for example
        ' ApplicationPath\Data\Equity.mdb.
        builder.DataSource = System.IO.Path.Combine(ApplicationPathInternal, "Data\Equity.mdb")

        Return builder.ConnectionString

    End Function

    ''' <summary>
    ''' Gets the connection string that is to be used to access the Master database.
    ''' </summary>
    ''' <returns>A connection string that can be assigned to an ADO.NET connection.</returns>
    ''' <remarks>This reads the program database connection string and uses the Master database in the same folder as the program database.</remarks>
    Protected Overloads Overrides Function GetMasterConnectionString() As String
        Dim builder As New Data.JetDBConnectionStringBuilder(GetProgramConnectionString)

        ' Keeps the rest of the program connection string and swaps only the file. For example,
        ' ...\Data\Equity.mdb becomes the full path ...\Data\DHMaster.mdb.
        builder.DataSource = System.IO.Path.GetFullPath(System.IO.Path.Combine(System.IO.Path.GetDirectoryName(builder.DataSource), "DHMaster.mdb"))
        Return builder.ConnectionString

    End Function


    ''' <summary>
    ''' Gets the database engine that should be used to access the program database.
    ''' </summary>
    ''' <returns>A DBEngine object that should be connected to the program database.</returns>
    Protected Overloads Function GetProgramDBEngine() As DD.Data.DBEngine
        ' Each call returns a new, unconnected engine, and the master engine is created the same
        ' way.
        Return New DD.Data.DBOleEngine()

    End Function


    ''' <summary>
    ''' Gets the database engine that should be used to access the Master database.
    ''' </summary>
    ''' <returns>A DBEngine object that should be connected to the Master database.</returns>
    Protected Overloads Function GetMasterDBEngine() As DD.Data.DBEngine
        Return New DD.Data.DBOleEngine()

    End Function

    Protected Overloads Overrides Sub PopulateClasses()


    End Sub

    Protected Overloads Overrides Sub LaunchMainForm()
        Dim form As New frmSync
        ' Application.Run blocks until frmSync closes, which ends the message loop and raises
        ' ApplicationExit.
        Application.Run(form)

    End Sub

    Protected Overloads Overrides Sub ApplicationExitHandler(ByVal sender As Object, ByVal e As EventArgs)

        ' Removes the handlers added in AttachGlobalEventHandlers, including this handler, when
        ' the application exits.
        DetachGlobalEventHandlers()

    End Sub

    ''' <summary>
    ''' The integer values 0 and 1 are what the command-line format argument must carry. AppFunction
    ''' and ApplicationSource follow the same order-based numbering.
    ''' </summary>
    Public Enum FileFormat
        CSVFormat
        XMLFormat
    End Enum

    Public Enum AppFunction
        ImportFile
        ExportFile
    End Enum


    Public Enum ApplicationSource
        DLS1
        Master
    End Enum

End Class
