' Stand-in for the Windows programs that DRAMEVIA Installer starts: the SQL Server, SQL Studio
' and .NET setups, PsExec, ExtractFile, certutil, sc, osql, sqlcmd, and the document opener
' (xdg-open). It acts by its own file name, or by STANDIN_NAME where a PATH script starts it.
' Each call is logged as "<name> <arguments>" to STANDIN_LOG (default: /tmp/dramevia-standin.log).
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
            Case Else
                ' An SQL 2014 package run with /q unpacks setup.exe into a folder named after it.
                If args.Length = 1 AndAlso args(0) = "/q" Then
                    Dim strPackage As String = Path.Combine(Environment.CurrentDirectory, strName.Split("."c)(0))
                    Directory.CreateDirectory(strPackage)
                    File.Copy(strSelf, Path.Combine(strPackage, "setup.exe"), True)
                End If
        End Select
        Return 0
    End Function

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
