''' <summary>
''' The version of the running operating system.
''' </summary>
Public Class clsOSVersionInfo
    Public Shared ReadOnly Version As System.Version = Environment.OSVersion.Version
End Class
