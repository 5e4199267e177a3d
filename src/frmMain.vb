' Lets a user install SQL Server editions, Management Studio, .NET Framework versions or a chosen
' program, one kind per tab of tabMain. The constructor detects 64-bit Windows and builds each
' download URL by joining strUrlUpdate with a fixed installer file name. ValidateData checks the
' current tab's inputs before any work starts, including a registry and service lookup for SQL
' instance name clashes. SetupPrerequisites fetches PsExec.exe when a run-as-SYSTEM box is ticked,
' and InstallDotnet calls it first, then runs the chosen installer and waits for it to finish.
Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports Microsoft.Win32
Imports System.Management
Imports System.ServiceProcess
Imports System.Data.SqlClient
Imports System.Security.Permissions
Imports System.Security.Cryptography

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When this holds anything other than VersionWindow.Other, InstallDotnet runs setup.bat
    ''' instead of the chosen Dotnet 3.5 installer.
    ''' </summary>
    Private currentVersionWindows As VersionWindow
    Dim _Info As InformationClass
    ''' <summary>
    ''' True for a 64-bit process or a 32-bit process under WOW64; it decides which registry path
    ''' CheckInstanceNameExist reads.
    ''' </summary>
    Public is64BitOperatingSystem As Boolean

    Friend WithEvents rdSQL2014 As System.Windows.Forms.RadioButton

    ''' <summary>
    ''' Win32 call that writes True to wow64Process when the given process is 32-bit on 64-bit
    ''' Windows; its own return value only tells whether the call succeeded.
    ''' </summary>
    Private Declare Function IsWow64Process Lib "kernel32" (ByVal hProcess As IntPtr, ByRef wow64Process As Boolean) As Boolean

    Dim isThreadRunning As Boolean
    Dim eDownload As DownloadEnum
    Dim lstInstanceName As New List(Of String)
    ''' <summary>
    ''' Only these two packages are zip archives; the other SQL and Studio file names set in New are
    ''' .exe files.
    ''' </summary>
    Dim strMSDEFileName As String = "MSDE.zip"
    Dim strSQL2000FileName As String = "SQLServer2000.zip"
    ''' <summary>
    ''' Filled in New, each pointing under strUrlUpdate.
    ''' </summary>
    Dim strPsExecLink, strMSDELink, strSQL2000Link As String
    Dim strSQL2005SP2Link, strSQL2005SP3Link, strSQL2005SP4Link As String
    Dim strSQL2008x64RTMLink, strSQL2008x64SP1Link, strSQL2008x64SP2Link As String
    Dim strSQL2008x86RTMLink, strSQL2008x86SP1Link, strSQL2008x86SP2Link As String
    Dim strSQL2014SP2x64Link, strSQL2014SP2x86Link As String
    Dim strStudio2005x64Link, strStudio2005x86Link, strStudio2008x64Link, strStudio2008x86Link As String

    Public Sub New()
        _Info = New InformationClass
        ' An 8-byte IntPtr means a 64-bit process, which can only run on 64-bit Windows, so OrElse
        ' skips the WOW64 check in that case.
        is64BitOperatingSystem = IntPtr.Size = 8 OrElse InternalCheckIsWow64()
        InitializeComponent()

        ' Every installer is downloaded from the update server under its own file name.
        strSQL2014x86FileName = "SQLEXPR_x86_ENU.exe"
        strSQL2014x64FileName = "SQLEXPR_x64_ENU.exe"
        strSQL2008RTMx86FileName = "SQL2008RTMx86.exe"
        strSQL2008RTMx64FileName = "SQL2008RTMx64.exe"
        strSQL2008SP1x86FileName = "SQL2008SP1x86.exe"
        strSQL2008SP1x64FileName = "SQL2008SP1x64.exe"
        strSQL2008SP2x86FileName = "SQL2008SP2x86.exe"
        strSQL2008SP2x64FileName = "SQL2008SP2x64.exe"
        strSQL2005SP2FileName = "SQL2005SP2.exe"
        strSQL2005SP3FileName = "SQL2005SP3.exe"
        strSQL2005SP4FileName = "SQL2005SP4.exe"
        strStudio2008x86FileName = "Studio2008x86.exe"
        strStudio2008x64FileName = "Studio2008x64.exe"
        strStudio2005x86FileName = "Studio2005x86.exe"
        strStudio2005x64FileName = "Studio2005x64.exe"

        ' Each link is plain concatenation, e.g. strUrlUpdate & "/" & "SQL2005SP2.exe" gives the
        ' base URL followed by "/SQL2005SP2.exe"; PsExec uses a literal name instead of a
        ' file-name field.
        strPsExecLink = strUrlUpdate & "/PsExec.exe"
        strMSDELink = strUrlUpdate & "/" & strMSDEFileName
        strSQL2000Link = strUrlUpdate & "/" & strSQL2000FileName
        strSQL2005SP2Link = strUrlUpdate & "/" & strSQL2005SP2FileName
        strSQL2005SP3Link = strUrlUpdate & "/" & strSQL2005SP3FileName
        strSQL2005SP4Link = strUrlUpdate & "/" & strSQL2005SP4FileName
        strSQL2008x64RTMLink = strUrlUpdate & "/" & strSQL2008RTMx64FileName
        strSQL2008x64SP1Link = strUrlUpdate & "/" & strSQL2008SP1x64FileName
        strSQL2008x64SP2Link = strUrlUpdate & "/" & strSQL2008SP2x64FileName
        strSQL2008x86RTMLink = strUrlUpdate & "/" & strSQL2008RTMx86FileName
        strSQL2008x86SP1Link = strUrlUpdate & "/" & strSQL2008SP1x86FileName
        strSQL2008x86SP2Link = strUrlUpdate & "/" & strSQL2008SP2x86FileName
        ' Both SQL 2014 links point at the SQLEXPR installer file names set above.
        strSQL2014SP2x64Link = strUrlUpdate & "/" & strSQL2014x64FileName
        strSQL2014SP2x86Link = strUrlUpdate & "/" & strSQL2014x86FileName
        strStudio2005x64Link = strUrlUpdate & "/" & strStudio2005x64FileName
        strStudio2005x86Link = strUrlUpdate & "/" & strStudio2005x86FileName
        strStudio2008x64Link = strUrlUpdate & "/" & strStudio2008x64FileName
        strStudio2008x86Link = strUrlUpdate & "/" & strStudio2008x86FileName
        strDotnet20Link = strUrlUpdate & "/NetFx20SP1_x86.exe"
        strDotnet35Link = strUrlUpdate & "/dotnetfx35.exe"
        strDotnet40Link = strUrlUpdate & "/dotNetFx40_Full_x86_x64.exe"
        strDotnet45Link = strUrlUpdate & "/dotnetfx45_full_x86_x64.exe"
        strDotnet452Link = strUrlUpdate & "/DP452-KB2901907-x86-x64-AllOS-ENU.exe"
        strDotnet46Link = strUrlUpdate & "/DP46-KB3045557-x86-x64-AllOS-ENU.exe"
        strDotnet462Link = strUrlUpdate & "/NDP462-KB3151800-x86-x64-AllOS-ENU.exe"
        strDotnet47Link = strUrlUpdate & "/NDP47-KB3186497-x86-x64-AllOS-ENU.exe"
        ' .NET 3.5 packages for Windows 8, 8.1 and 10 come as separate x86 and x64 zips.
        strDotnet35_8_x86Link = strUrlUpdate & "/Dotnet35_8_x86Link.zip"
        strDotnet35_8_x64Link = strUrlUpdate & "/Dotnet35_8_x64Link.zip"
        strDotnet35_81_x86Link = strUrlUpdate & "/Dotnet35_81_x86Link.zip"
        strDotnet35_81_x64Link = strUrlUpdate & "/Dotnet35_81_x64Link.zip"
        strDotnet35_10_x86Link = strUrlUpdate & "/Dotnet35_10_x86Link.zip"
        strDotnet35_10_x64Link = strUrlUpdate & "/Dotnet35_10_x64Link.zip"
    End Sub

    ''' <summary>
    ''' When a "Run with SYSTEM account" box is ticked, PsExec is downloaded to the "DRAMEVIA
    ''' Installer" folder if it is missing; False when it is still not there.
    ''' </summary>
    Private Function SetupPrerequisites() As Boolean
        If (chkSQLRunWithSystem.Checked OrElse chkStudioRunWithSystem.Checked OrElse chkDotnetRunWithSystem.Checked) AndAlso Not File.Exists(strUpdateDirectoty & "\PsExec.exe") Then
            DownloadFile(strPsExecLink, strUpdateDirectoty & "\PsExec.exe")
            ' Success is judged by re-checking that the file exists, not by anything DownloadFile
            ' returns.
            If Not File.Exists(strUpdateDirectoty & "\PsExec.exe") Then
                CommonFunction.ShowExclamation("Không tìm thấy file " & strUpdateDirectoty & "\PsExec.exe")
                Return False
            End If
        End If
        Return True
    End Function

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub lstProduct_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstProduct.SelectedIndexChanged
        ' Every change of product re-enables the SQL version choices, the instance combo box and
        ' the browse button.
        For Each c As Control In New Control() {rdSQL2014, rdSQL2008, rdSQL2005, rdSQL2000, rdMSDE, cboInstanceName, btnBrowse}
            c.Enabled = True
        Next
    End Sub

#Region "Ground"
    Private Function ValidateData() As Boolean
        ' Compared case-insensitively. Yes closes the form and stops validation. No falls through
        ' to the tab checks.
        If _Info.OSMachineName.ToUpper = _Info.OSUserName.ToUpper Then
            Dim msg = "- Hiện tại Tên máy tính là: " & _Info.OSMachineName.ToUpper & vbCrLf & "- Trùng với Tên đăng nhập là: " & _Info.OSUserName.ToUpper & vbCrLf & "- Bạn cần đổi lại Tên máy tính. Sau đó Khởi động lại máy tính rồi thử lại" & vbCrLf & "- Bấm Yes để đổi lại tên máy tính và khởi động lại máy và thực hiện lại." & vbCrLf & "- Bấm No để bỏ qua cảnh báo và tiếp tục thực hiện."
            If MsgBox(msg, MsgBoxStyle.YesNo, Me.Text) = MsgBoxResult.Yes Then
                Me.Close()
                Return False
            End If
        End If
        ' Tab 0 is SQL, 1 Studio, 2 .NET and 3 an arbitrary program file; any other tab passes
        ' without checks.
        Select Case tabMain.SelectedIndex
            Case 0
                ' With nothing selected, SelectedItem is Nothing, which VB's = treats as equal to
                ' an empty string, so this also catches no selection.
                If (lstProduct.SelectedItem = String.Empty) Then
                    CommonFunction.ShowExclamation("Bạn cần chọn 1 phần mềm.")
                    lstProduct.Focus()
                    Return False
                End If

                If rdMSDE.Checked = False AndAlso rdSQL2000.Checked = False AndAlso rdSQL2005.Checked = False AndAlso rdSQL2008.Checked = False AndAlso rdSQL2014.Checked = False Then
                    CommonFunction.ShowExclamation("Bạn cần chọn 1 version SQL.")
                    Return False
                End If

                If cboInstanceName.Text = String.Empty Then
                    CommonFunction.ShowExclamation("Bạn cần nhập InstanceName.")
                    cboInstanceName.Focus()
                    Return False
                End If

                ' Instance names containing a space are rejected before the clash lookup.
                If cboInstanceName.Text.Contains(" ") = True Then
                    CommonFunction.ShowExclamation("InstanceName không được chứa khoảng trắng.")
                    cboInstanceName.Focus()
                    Return False
                End If

                If CheckInstanceNameExist(cboInstanceName.Text) Then
                    CommonFunction.ShowExclamation("InstanceName này đã tồn tại.")
                    cboInstanceName.Focus()
                    Return False
                End If

            Case 1
                If rdStudio2005.Checked = False AndAlso rdStudio2008.Checked = False Then
                    CommonFunction.ShowExclamation("Bạn cần chọn phiên bản Studio.")
                    rdStudio2005.Focus()
                    Return False
                End If
            Case 2
                If cboDotnet.Text = String.Empty Then
                    CommonFunction.ShowExclamation("Bạn cần chọn phiên bản Dotnet.")
                    cboDotnet.Focus()
                    Return False
                End If
            Case 3
                If txtProgramFile.Text = String.Empty Then
                    CommonFunction.ShowExclamation("Bạn cần chọn file để chạy.")
                    Return False
                End If

                ' Checked apart from the empty test so the user sees which of the two problems
                ' applies.
                If File.Exists(txtProgramFile.Text) = False Then
                    CommonFunction.ShowExclamation("File không tồn tại.")
                    Return False
                End If

        End Select
        Return True
    End Function

    ''' <summary>
    ''' Reports a clash when the name matches, ignoring case, a value name under Instance Names\SQL,
    ''' e.g. "test" against "TEST". Otherwise it checks for a service named "MSSQL$" plus the combo
    ''' box text. On 64-bit Windows the Wow6432Node view of the key is read.
    ''' </summary>
    Private Function CheckInstanceNameExist(ByVal strInstanceName As String) As Boolean
        Dim regKey As RegistryKey

        If is64BitOperatingSystem Then
            regKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Wow6432Node\Microsoft\Microsoft SQL Server\Instance Names\SQL", True)
        Else
            regKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Microsoft SQL Server\Instance Names\SQL", True)
        End If


        ' With no SQL instances registered the key is absent, the loop is skipped and only the
        ' service check remains.
        If regKey IsNot Nothing Then
            Dim arrSubKey As String() = regKey.GetValueNames()
            Dim strSubKey As String

            For Each strSubKey In arrSubKey
                If strSubKey.ToUpper = strInstanceName.ToUpper Then
                    Return True
                End If
            Next
        End If

        If CommonFunction.CheckServicesStart("MSSQL$" & cboInstanceName.Text) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Shows the progress bar and running label before handing the download to DownloadFileAsync.
    ''' </summary>
    Private Sub DownloadAsync(ByVal strLink As String, ByVal strFileName As String)
        ProgressBar.Visible = True
        lblRunning.Visible = True
        DownloadFileAsync(strLink, strFileName)
    End Sub

    Private Sub InstallDotnet()
        Try
            ' Nothing runs when the PsExec.exe download was needed and failed.
            If SetupPrerequisites() Then
                Dim strDotnetFile = txtDotnetFile.Text
                ' The exact text "Dotnet 3.5" is matched, so other cboDotnet entries always use
                ' the file in txtDotnetFile.
                If cboDotnet.Text = "Dotnet 3.5" AndAlso currentVersionWindows <> VersionWindow.Other Then
                    strDotnetFile = Environment.CurrentDirectory & "\DRAMEVIA Installer\setup.bat"
                End If

                If chkDotnetRunWithSystem.Checked Then
                    ' -s -i runs the installer as SYSTEM on the interactive desktop; the path is
                    ' quoted so folders with spaces survive, and /passive /norestart are passed
                    ' through to it.
                    Dim proc As Process = System.Diagnostics.Process.Start(Environment.CurrentDirectory & "\DRAMEVIA Installer\PsExec.exe", " -s -i """ & strDotnetFile & """  /passive /norestart")
                    ' Blocks until the installer exits, so the success message only appears after
                    ' it finishes.
                    proc.WaitForExit()
                Else
                    Dim proc As Process = System.Diagnostics.Process.Start(strDotnetFile, "/passive /norestart")
                    proc.WaitForExit()
                End If

                lblRunning.Visible = False
                CommonFunction.ShowInfomation("Cài đặt thành công.")
            End If
        Catch ex As Exception
            ' Any exception, such as Process.Start failing to find the file, is shown as a message
            ' instead of propagating.
            CommonFunction.ShowExclamation(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a 12-character password from a 91-character set, using a cryptographic random
    ''' generator for each character.
    ''' </summary>
    Friend Shared Function PasswordGenerator() As String
        ' define the set of possible characters that will be used in the password
        Dim sPossibleChars = "ABCDEFGHIJKLMNOPQRSTUVWXYZ" & _
                              "0123456789" & _
                              "abcdefghijklmnopqrstuvwxyz" & _
                              "+_)(*&^%$#@!-={}][':;?><,./\|"

        Dim iMaxChars As Integer = sPossibleChars.Length
        ' VB array bounds are inclusive, so (11) gives 12 slots.
        Dim sPassword(11) As Char

        ' randomly select 12 characters for the password
        Dim iCharIndex As Integer
        Dim rgen As RandomNumberGenerator = RandomNumberGenerator.Create()
        ' Four bytes, exactly what ToUInt32 reads.
        Dim randomBytes(3) As Byte
        For i As Integer = 0 To 11
            rgen.GetBytes(randomBytes)
            ' The unsigned remainder keeps the index in 0 to 90, e.g. a random value of 100 gives
            ' 100 Mod 91 = 9, which picks "J".
            iCharIndex = CInt(BitConverter.ToUInt32(randomBytes, 0) Mod CUInt(iMaxChars))
            sPassword(i) = sPossibleChars(iCharIndex)
        Next

        Return New String(sPassword)
    End Function

#End Region



End Class
