' Stand-in for the Windows programs that DRAMEVIA Installer starts: the SQL Server, SQL Studio
' and .NET setups, PsExec, ExtractFile, certutil, sc, osql, sqlcmd, and the document opener
' (xdg-open). It acts by its own file name, or by STANDIN_NAME where a PATH script starts it.
' Each call is logged as "<name> <arguments>", with its -f1 answer file, to STANDIN_LOG (default:
' /tmp/dramevia-standin.log).
' SQL setups and sc act on the services of the System.ServiceProcess stand-in (STANDIN_SERVICES).
Imports System.ServiceProcess
Imports System.Text.RegularExpressions

Module Program

    Function Main(ByVal args As String()) As Integer
        ' Run by the installer from a Windows path, the stand-in's own path may hold backslashes.
        Dim strSelf As String = Reflection.Assembly.GetEntryAssembly().Location
        Dim strFolder As String = strSelf.Substring(0, strSelf.LastIndexOfAny({"/"c, "\"c}) + 1)
        Dim strName As String = Environment.GetEnvironmentVariable("STANDIN_NAME")
        Environment.SetEnvironmentVariable("STANDIN_NAME", Nothing)
        If String.IsNullOrEmpty(strName) Then strName = strSelf.Substring(strFolder.Length)
        strName = Path.GetFileNameWithoutExtension(strName.Trim())
        Dim strLog As String = Environment.GetEnvironmentVariable("STANDIN_LOG")
        If String.IsNullOrEmpty(strLog) Then strLog = "/tmp/dramevia-standin.log"
        File.AppendAllText(strLog, strName & " " & String.Join(" ", args) & vbLf)
        ' An answer file given after -f1 is logged with the call, as the installer removes it.
        Dim iAnswerFile As Integer = Array.IndexOf(args, "-f1")
        If iAnswerFile >= 0 Then File.AppendAllText(strLog, File.ReadAllText(args(iAnswerFile + 1)))

        Select Case strName.ToLowerInvariant()
            Case "extractfile"
                ' The package's DotNetZip.dll is served as Ionic.Zip.dll, the name the installer fetches.
                AddHandler AppDomain.CurrentDomain.AssemblyResolve, Function(s, e) Reflection.Assembly.LoadFrom(strFolder & "Ionic.Zip.dll")
                ExtractZip(FindPath(String.Join(" ", args)))
            Case "psexec"
                Dim rest As String() = args.Where(Function(a) a <> "-s" AndAlso a <> "-i").ToArray()
                Dim info As New ProcessStartInfo(rest(0), String.Join(" ", rest.Skip(1).Select(AddressOf Quote))) With {.UseShellExecute = False}
                Dim p As Process = Process.Start(info)
                p.WaitForExit()
                Return p.ExitCode
            Case "certutil"
                If args.Length = 2 AndAlso args(0) = "-generateSSTFromWU" Then File.WriteAllText(args(1), "roots")
            Case "sc"
                Try
                    Dim service As New ServiceController(args(1))
                    If args(0) = "start" Then service.Start() Else service.Stop()
                Catch ex As InvalidOperationException
                    Console.Error.WriteLine(ex.Message)
                    Return 1060
                End Try
            Case Else
                ' An SQL 2014 package run with /q unpacks setup.exe into a folder named after it.
                If args.Length = 1 AndAlso args(0) = "/q" Then
                    Dim strPackage As String = Path.Combine(Environment.CurrentDirectory, strName.Split("."c)(0))
                    Directory.CreateDirectory(strPackage)
                    File.Copy(strSelf, Path.Combine(strPackage, "setup.exe"), True)
                End If
                RegisterInstance(args)
        End Select
        Return 0
    End Function

    ''' <summary>
    ''' An SQL setup, with an instance name in its arguments or in the answer file after -f1,
    ''' registers the instance as SQL Server's setup does: the service MSSQL$<instance>, running
    ''' where the command starts it itself, and a value under HKLM "Instance Names\SQL".
    ''' </summary>
    Private Sub RegisterInstance(ByVal args As String())
        Dim strArgs As String = String.Join(" ", args)
        Dim iAnswerFile As Integer = Array.IndexOf(args, "-f1")
        Dim instance As Match = Regex.Match(If(iAnswerFile >= 0, File.ReadAllText(args(iAnswerFile + 1)), strArgs), "InstanceName=(\S+)", RegexOptions.IgnoreCase)
        If Not instance.Success Then Return
        Dim strInstance As String = instance.Groups(1).Value
        Dim strStatus As String = If(strArgs.Contains("/SQLSVCSTARTUPTYPE=Automatic") OrElse strArgs.Contains("SQLAUTOSTART=1"), "Running", "Stopped")
        File.AppendAllText(Environment.GetEnvironmentVariable("STANDIN_SERVICES"), "MSSQL$" & strInstance & vbTab & "SQL Server (" & strInstance & ")" & vbTab & strStatus & vbLf)
        Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("SOFTWARE\Microsoft\Microsoft SQL Server\Instance Names\SQL")
            key.SetValue(strInstance, "MSSQL." & strInstance)
        End Using
    End Sub

    Private Function Quote(ByVal strArg As String) As String
        Return If(strArg.Contains(" "), """" & strArg & """", strArg)
    End Function

    ''' <summary>
    ''' The installer passes a Windows path, unquoted, with its spaces turned into underscores, and
    ''' Mono drops its backslashes: part by part, the entry whose name (underscores for spaces)
    ''' begins what is left is taken.
    ''' </summary>
    Private Function FindPath(ByVal strArg As String) As String
        Dim strPath As String = "/"
        Dim strRest As String = strArg.Replace("\", "/").Trim("/"c)
        While strRest <> ""
            Dim strLeft As String = strRest
            Dim strPart As String = Directory.GetFileSystemEntries(strPath).Select(AddressOf Path.GetFileName) _
                .Where(Function(n) strLeft.StartsWith(n.Replace(" ", "_"))).OrderByDescending(Function(n) n.Length).First()
            strPath = Path.Combine(strPath, strPart)
            strRest = strRest.Substring(strPart.Length).TrimStart("/"c)
        End While
        Return strPath
    End Function

    <Runtime.CompilerServices.MethodImpl(Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Private Sub ExtractZip(ByVal strZip As String)
        Using zip As Ionic.Zip.ZipFile = Ionic.Zip.ZipFile.Read(strZip)
            zip.ExtractAll(Path.GetDirectoryName(strZip), Ionic.Zip.ExtractExistingFileAction.OverwriteSilently)
        End Using
    End Sub
End Module
