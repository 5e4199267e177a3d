Imports System.Runtime.InteropServices

''' <summary>
''' The version of the running operating system.
''' </summary>
Public Class clsOSVersionInfo
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)>
    Private Structure OSVERSIONINFO
        Public dwOSVersionInfoSize As Integer
        Public dwMajorVersion As Integer
        Public dwMinorVersion As Integer
        Public dwBuildNumber As Integer
        Public dwPlatformId As Integer
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=128)> Public szCSDVersion As String
    End Structure

    Private Declare Unicode Function RtlGetVersion Lib "ntdll" (ByRef lpVersionInformation As OSVERSIONINFO) As Integer

    ''' <summary>
    ''' Windows 8.1 and later tell Environment.OSVersion 6.2 unless a manifest says otherwise, while
    ''' RtlGetVersion gives the real version. Where there is no ntdll, as under Mono on Linux,
    ''' Environment.OSVersion is used.
    ''' </summary>
    Public Shared ReadOnly Version As System.Version = GetVersion()

    Private Shared Function GetVersion() As System.Version
        Dim info As New OSVERSIONINFO With {.dwOSVersionInfoSize = Marshal.SizeOf(GetType(OSVERSIONINFO))}
        Try
            If RtlGetVersion(info) = 0 Then Return New System.Version(info.dwMajorVersion, info.dwMinorVersion, info.dwBuildNumber)
        Catch ex As DllNotFoundException
        Catch ex As EntryPointNotFoundException
        End Try
        Return Environment.OSVersion.Version
    End Function
End Class
