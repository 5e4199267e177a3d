Imports System.Reflection

''' <summary>
''' Each test runs in a fresh working folder, as the program does from its own folder, with its
''' own stand-in log. The program's modal message boxes are answered and their texts kept.
''' </summary>
Public Class WorkFolder
    Implements IDisposable

    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "dramevia_" & Guid.NewGuid().ToString("N"))
    Public ReadOnly Messages As New List(Of String)
    ''' <summary>The button that answers the program's message boxes.</summary>
    Public Answer As DialogResult = DialogResult.OK
    Private ReadOnly oldFolder As String = Environment.CurrentDirectory
    Private WithEvents boxTimer As New Timer With {.Interval = 100}

    Public Sub New()
        Directory.CreateDirectory(Folder)
        Environment.CurrentDirectory = Folder
        Environment.SetEnvironmentVariable("STANDIN_LOG", Path.Combine(Folder, "standin.log"))
        boxTimer.Start()
    End Sub

    Public ReadOnly Property Log As String
        Get
            Dim strLog As String = Path.Combine(Folder, "standin.log")
            Return If(File.Exists(strLog), File.ReadAllText(strLog), "")
        End Get
    End Property

    ''' <summary>
    ''' The log once it holds the text, as programs the installer doesn't wait for write it late.
    ''' </summary>
    Public Function LogWith(ByVal strText As String) As String
        For i As Integer = 1 To 100
            If Log.Contains(strText) Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Return Log
    End Function

    Public Shared ReadOnly Property UpdateServerFolder As String = Environment.GetEnvironmentVariable("UPDATE_SERVER_DIR")

    ''' <summary>
    ''' Opens the main window as the start does and lets its Load and Shown run.
    ''' </summary>
    Public Shared Function OpenMain() As frmMain
        Dim frm As New frmMain
        frm.Show()
        Pump()
        Return frm
    End Function

    Public Shared Sub Pump()
        For i As Integer = 1 To 20
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Next
    End Sub

    ''' <summary>
    ''' Message boxes are answered, and the sa password window closed with its own button; its
    ''' password is kept among the messages.
    ''' </summary>
    Private Sub boxTimer_Tick(sender As Object, e As EventArgs) Handles boxTimer.Tick
        For Each box As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
            Messages.Add(CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
            box.DialogResult = Answer
        Next
        For Each frm As frmPassword In Application.OpenForms.OfType(Of frmPassword).Where(Function(f) f.Visible).ToList()
            Messages.Add(frm.txtPassword.Text)
            frm.btnClose.PerformClick()
        Next
    End Sub

    ''' <summary>
    ''' Creates an instance through the main window and returns its name. Mono parses a started
    ''' program's command line like a shell: it can't start one with an odd number of single quotes,
    ''' and drops quotes and backslashes. An install whose generated sa password holds either is
    ''' done again under a new name, so that setup gets the password that the program shows.
    ''' </summary>
    Public Function InstallInstance(ByVal strProduct As String, ByVal version As Func(Of frmMain, RadioButton), ByVal strInstance As String) As String
        For attempt As Integer = 1 To 20
            Dim strName As String = strInstance & attempt
            Messages.Clear()
            Dim frm = OpenMain()
            frm.lstProduct.SelectedItem = strProduct
            version(frm).Checked = True
            frm.cboInstanceName.Text = strName
            Try
                frm.btnInstall.PerformClick()
                Assert.True(frm.IsDisposed)
                If Not Messages.Any(Function(m) m.IndexOfAny({"'"c, "\"c}) >= 0) Then Return strName
            Catch ex As ComponentModel.Win32Exception
                frm.Dispose()
            End Try
        Next
        Throw New InvalidOperationException("No install of " & strInstance & " got its password.")
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        boxTimer.Dispose()
        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
            frm.Dispose()
        Next
        Environment.CurrentDirectory = oldFolder
    End Sub
End Class
