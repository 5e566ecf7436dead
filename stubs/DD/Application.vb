' Stand-in for the maker's application framework (DD.DDApplication, DD.ErrorHandling, DD.UI),
' which can't be had here. There is no sign-in service: a start that requires a logon is refused.

Namespace Global.DD.DDApplication

    ''' <summary>
    ''' Starts an application: Run calls the application's steps in order and shows its main form.
    ''' The shared engines and current user are those of the running manager.
    ''' </summary>
    Public MustInherit Class Manager
        Private Shared _running As Manager
        Private ReadOnly _arguments() As String
        Private _requireLogon As Boolean = True

        Protected ProgramEngineInternal As DD.Data.DBEngine
        Protected MasterEngineInternal As DD.Data.DBEngine
        Protected CurrentUserInternal As DD.Master.Business.User
        Protected WorkstationInternal As DD.Business.WorkstationBase
        Protected ApplicationNameInternal As String
        Protected MinimumDBVersion As String
        Protected ReadOnly ApplicationPathInternal As String = Logging.ProgramFolder

        Public Sub New(ByVal arguments() As String)
            _arguments = arguments
        End Sub

        Public ReadOnly Property Arguments() As String()
            Get
                Return _arguments
            End Get
        End Property

        Public Property RequireLogon() As Boolean
            Get
                Return _requireLogon
            End Get
            Set(ByVal value As Boolean)
                _requireLogon = value
            End Set
        End Property

        Public Shared ReadOnly Property MasterEngine() As DD.Data.DBEngine
            Get
                Return _running.MasterEngineInternal
            End Get
        End Property

        Public Shared ReadOnly Property ProgramEngine() As DD.Data.DBEngine
            Get
                Return _running.ProgramEngineInternal
            End Get
        End Property

        Public Shared ReadOnly Property CurrentUser() As DD.Master.Business.User
            Get
                Return _running.CurrentUserInternal
            End Get
        End Property

        Public Sub Run()
            If RequireLogon Then
                DD.UI.MsgBox.ErrorOK("Logon", "No sign-in service is available here.")
                Return
            End If
            _running = Me
            LoadArguments()
            LoadProgramInfo()
            AttachGlobalEventHandlers()
            If Not OpenDatabaseConnections() Then Return
            InitializeWorkstation()
            InitializeClasses()
            PopulateClasses()
            LaunchMainForm()
        End Sub

        Protected MustOverride Sub LoadArguments()
        Protected MustOverride Sub LoadProgramInfo()
        Protected MustOverride Sub AttachGlobalEventHandlers()
        Protected MustOverride Function OpenDatabaseConnections() As Boolean
        Protected MustOverride Sub InitializeWorkstation()
        Protected MustOverride Sub InitializeClasses()
        Protected MustOverride Sub PopulateClasses()
        Protected MustOverride Sub LaunchMainForm()
        Protected MustOverride Sub ApplicationExitHandler(ByVal sender As Object, ByVal e As EventArgs)
        Protected MustOverride Function GetProgramConnectionString() As String
        Protected MustOverride Function GetMasterConnectionString() As String

        Protected Sub DetachGlobalEventHandlers()
            RemoveHandler Application.ApplicationExit, AddressOf ApplicationExitHandler
        End Sub
    End Class

    Public Class Logging
        Public Shared LogErrors As Boolean
        Friend Shared ReadOnly ProgramFolder As String = IO.Path.GetDirectoryName(GetType(Logging).Assembly.Location)
    End Class

End Namespace

Namespace Global.DD.ErrorHandling

    Public Class ErrorHandler
        ''' <summary>
        ''' Appends the exception to Errors.log in the program's folder while logging is on.
        ''' </summary>
        Public Shared Sub Handle(ByVal ex As Exception)
            If DD.DDApplication.Logging.LogErrors Then
                IO.File.AppendAllText(IO.Path.Combine(DD.DDApplication.Logging.ProgramFolder, "Errors.log"), DateTime.Now.ToString("s") & " " & ex.ToString & Environment.NewLine)
            End If
        End Sub
    End Class

End Namespace

Namespace Global.DD.UI

    Public Class MsgBox
        Public Shared Sub ErrorOK(ByVal caption As String, ByVal text As String)
            MessageBox.Show(text, caption, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Sub
    End Class

End Namespace
