Imports System.IO.Compression
Imports System.Reflection
Imports System.Reflection.Emit

Public Class StartTests

    ''' <summary>
    ''' Starts the program from a copy of its own folder, as Windows does when it is double-clicked.
    ''' </summary>
    Private Shared Function StartProgram(ByVal strFolder As String) As Process
        Dim strBuild As String = Path.GetDirectoryName(GetType(frmMain).Assembly.Location)
        For Each strFile As String In Directory.GetFiles(strBuild).Where(Function(f) Not f.EndsWith(".pdb"))
            File.Copy(strFile, Path.Combine(strFolder, Path.GetFileName(strFile)))
        Next
        Dim info As New ProcessStartInfo("mono", """DRAMEVIA Installer.exe""") With {.WorkingDirectory = strFolder, .UseShellExecute = False}
        Return Process.Start(info)
    End Function

    ''' <summary>
    ''' The id of the first window whose title matches, or "" when none opens within 20 seconds.
    ''' </summary>
    Private Shared Function FindWindow(ByVal strTitle As String) As String
        Dim info As New ProcessStartInfo("timeout", "20 xdotool search --sync --name """ & strTitle & """") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Dim p As Process = Process.Start(info)
        Dim strOut As String = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Return strOut.Trim()
    End Function

    <Fact>
    Public Sub StartOpensMainWindowWithVersionAndStaysOpenWithoutUpdate()
        Using w As New WorkFolder
            Dim p As Process = StartProgram(w.Folder)
            Try
                Dim strVersion As String = GetType(frmMain).Assembly.GetName().Version.ToString()
                Assert.NotEqual("", FindWindow("^DRAMEVIA Installer " & strVersion.Replace(".", "\.") & "$"))
                Threading.Thread.Sleep(2000)
                Assert.False(p.HasExited)
            Finally
                If Not p.HasExited Then p.Kill()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub StartReplacesProgramWithNewerServedBuildAndCloses()
        Dim strZip As String = Path.Combine(WorkFolder.UpdateServerFolder, "LiveUpdate", "DRAMEVIA SQL Installer.zip")
        Using w As New WorkFolder
            Dim strBuild As String = Path.Combine(w.Folder, "build")
            Dim strMarker As String = Path.Combine(w.Folder, "started.txt")
            WriteProgram(strBuild, New Version(99, 0, 0, 0), strMarker)
            ZipFile.CreateFromDirectory(strBuild, strZip)
            Try
                Dim p As Process = StartProgram(w.Folder)
                Assert.True(p.WaitForExit(30000))
            Finally
                File.Delete(strZip)
            End Try
            Assert.True(File.Exists(Path.Combine(w.Folder, "DRAMEVIA Installer.exe.old")))
            Assert.Equal(New Version(99, 0, 0, 0), AssemblyName.GetAssemblyName(Path.Combine(w.Folder, "DRAMEVIA Installer.exe")).Version)
            For i As Integer = 1 To 100
                If File.Exists(strMarker) Then Exit For
                Threading.Thread.Sleep(100)
            Next
            ' The new build was started from the program's own folder, where its DLLs are found.
            Assert.Equal(w.Folder, File.ReadAllText(strMarker).TrimEnd("/"c))
        End Using
    End Sub

    <Fact>
    Public Sub StartKeepsProgramWhenServedBuildIsNotNewer()
        Dim strZip As String = Path.Combine(WorkFolder.UpdateServerFolder, "LiveUpdate", "DRAMEVIA SQL Installer.zip")
        Using w As New WorkFolder
            Dim strBuild As String = Path.Combine(w.Folder, "build")
            WriteProgram(strBuild, GetType(frmMain).Assembly.GetName().Version, Path.Combine(w.Folder, "started.txt"))
            ZipFile.CreateFromDirectory(strBuild, strZip)
            Dim p As Process = StartProgram(w.Folder)
            Try
                Assert.NotEqual("", FindWindow("^DRAMEVIA Installer "))
                Assert.False(p.WaitForExit(3000))
            Finally
                File.Delete(strZip)
                If Not p.HasExited Then p.Kill()
            End Try
            Assert.False(File.Exists(Path.Combine(w.Folder, "DRAMEVIA Installer.exe.old")))
            Assert.False(File.Exists(Path.Combine(w.Folder, "started.txt")))
        End Using
    End Sub

    ''' <summary>
    ''' Writes a "DRAMEVIA Installer.exe" of the given version that only writes its base folder to
    ''' the marker file.
    ''' </summary>
    Private Shared Sub WriteProgram(ByVal strFolder As String, ByVal version As Version, ByVal strMarker As String)
        Directory.CreateDirectory(strFolder)
        Dim name As New AssemblyName("DRAMEVIA Installer") With {.Version = version}
        Dim ab = AppDomain.CurrentDomain.DefineDynamicAssembly(name, AssemblyBuilderAccess.Save, strFolder)
        Dim tb = ab.DefineDynamicModule("DRAMEVIA Installer.exe", "DRAMEVIA Installer.exe").DefineType("Program")
        Dim main = tb.DefineMethod("Main", MethodAttributes.Public Or MethodAttributes.Static, GetType(Void), Type.EmptyTypes)
        Dim il = main.GetILGenerator()
        il.Emit(OpCodes.Ldstr, strMarker)
        il.Emit(OpCodes.Call, GetType(AppDomain).GetProperty("CurrentDomain").GetGetMethod())
        il.Emit(OpCodes.Callvirt, GetType(AppDomain).GetProperty("BaseDirectory").GetGetMethod())
        il.Emit(OpCodes.Call, GetType(File).GetMethod("WriteAllText", {GetType(String), GetType(String)}))
        il.Emit(OpCodes.Ret)
        tb.CreateType()
        ab.SetEntryPoint(main, PEFileKinds.ConsoleApplication)
        ab.Save("DRAMEVIA Installer.exe")
    End Sub
End Class
