' Stand-in for the framework's System.ServiceProcess, whose ServiceController Mono does not
' implement: the Windows service manager, with only the members DRAMEVIA Installer calls. Mono
' loads it in place of its own when its build folder is on MONO_PATH. The services are the lines
' of the text file named by STANDIN_SERVICES: name, display name and status, separated by tabs.

Public Enum ServiceControllerStatus
    Stopped = 1
    StartPending = 2
    StopPending = 3
    Running = 4
    ContinuePending = 5
    PausePending = 6
    Paused = 7
End Enum

<Flags>
Public Enum ServiceType
    KernelDriver = 1
    FileSystemDriver = 2
    Adapter = 4
    RecognizerDriver = 8
    Win32OwnProcess = 16
    Win32ShareProcess = 32
    InteractiveProcess = 256
End Enum

Public Class ServiceController
    Public ReadOnly Property ServiceName As String

    Public Sub New(ByVal name As String)
        ServiceName = name
    End Sub

    Public ReadOnly Property DisplayName As String
        Get
            Return Find(ReadServices())(1)
        End Get
    End Property

    ''' <summary>
    ''' Throws InvalidOperationException for a service that isn't there, as Windows does.
    ''' </summary>
    Public ReadOnly Property Status As ServiceControllerStatus
        Get
            Return CType([Enum].Parse(GetType(ServiceControllerStatus), Find(ReadServices())(2)), ServiceControllerStatus)
        End Get
    End Property

    Public ReadOnly Property ServiceType As ServiceType
        Get
            Find(ReadServices())
            Return ServiceType.Win32OwnProcess
        End Get
    End Property

    Public Sub Start()
        SetStatus(ServiceControllerStatus.Running)
    End Sub

    Public Sub [Stop]()
        SetStatus(ServiceControllerStatus.Stopped)
    End Sub

    Public Sub WaitForStatus(ByVal desiredStatus As ServiceControllerStatus)
        While Status <> desiredStatus
            Threading.Thread.Sleep(100)
        End While
    End Sub

    Public Shared Function GetServices() As ServiceController()
        Return ReadServices().Select(Function(s) New ServiceController(s(0))).ToArray()
    End Function

    Private Shared ReadOnly Property ServicesFile As String
        Get
            Return Environment.GetEnvironmentVariable("STANDIN_SERVICES")
        End Get
    End Property

    Private Shared Function ReadServices() As List(Of String())
        If String.IsNullOrEmpty(ServicesFile) OrElse Not File.Exists(ServicesFile) Then Return New List(Of String())
        Return File.ReadAllLines(ServicesFile).Where(Function(l) l <> "").Select(Function(l) l.Split(ControlChars.Tab)).ToList()
    End Function

    ''' <summary>
    ''' This service's line among the services given.
    ''' </summary>
    Private Function Find(ByVal services As List(Of String())) As String()
        Dim service As String() = services.FirstOrDefault(Function(s) s(0).Equals(ServiceName, StringComparison.OrdinalIgnoreCase))
        If service Is Nothing Then Throw New InvalidOperationException("Cannot open " & ServiceName & " service on computer '.'.")
        Return service
    End Function

    Private Sub SetStatus(ByVal status As ServiceControllerStatus)
        Dim services As List(Of String()) = ReadServices()
        Find(services)(2) = status.ToString()
        File.WriteAllLines(ServicesFile, services.Select(Function(s) String.Join(ControlChars.Tab, s)))
    End Sub
End Class
