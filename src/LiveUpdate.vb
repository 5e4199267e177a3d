Imports System.IO
Imports System.IO.Compression
Imports System.Net
Imports System.Reflection

''' <summary>
''' Looks for a newer build of the program on the update server and, where there is one, puts
''' it in place of the running one and starts it.
''' </summary>
Public Class LiveUpdate
    Public Property ZipFileName As String
    Public Property ExeFileName As String
    Public Property URL As String

    ''' <summary>
    ''' True when a newer build was put in place and started, so the caller should close.
    ''' </summary>
    Public Function deployupdate() As Boolean
        Dim strUpdateFolder As String = Path.Combine(Environment.CurrentDirectory, "Update" & DateAndTime.Now.ToString("yyyyMMdd"))
        Dim strZipFile As String = Path.Combine(strUpdateFolder, ZipFileName)
        Directory.CreateDirectory(strUpdateFolder)
        Try
            Using client As New WebClient()
                client.DownloadFile(URL & "/LiveUpdate/" & ZipFileName, strZipFile)
            End Using
        Catch ex As WebException
            Return False
        End Try
        ZipFile.ExtractToDirectory(strZipFile, strUpdateFolder)

        Dim strNewExe As String = Path.Combine(strUpdateFolder, ExeFileName)
        If Not File.Exists(strNewExe) OrElse AssemblyName.GetAssemblyName(strNewExe).Version <= Assembly.GetExecutingAssembly().GetName().Version Then
            Return False
        End If

        ' Windows keeps the running program's file in use, so it is moved aside, not overwritten.
        ' Paths are joined with Path.Combine: Mono takes a started program's base folder from
        ' its path up to the last "/".
        Dim strExe As String = Path.Combine(Environment.CurrentDirectory, ExeFileName)
        If File.Exists(strExe) Then
            If File.Exists(strExe & ".old") Then File.Delete(strExe & ".old")
            File.Move(strExe, strExe & ".old")
        End If
        For Each strFile As String In Directory.GetFiles(strUpdateFolder)
            If Path.GetFileName(strFile) <> ZipFileName Then File.Copy(strFile, Path.Combine(Environment.CurrentDirectory, Path.GetFileName(strFile)), True)
        Next
        Process.Start(strExe)
        Return True
    End Function
End Class
