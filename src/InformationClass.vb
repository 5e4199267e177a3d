''' <summary>
''' Facts about the running machine and its user.
''' </summary>
Public Class InformationClass
    Public ReadOnly Property OSMachineName As String = Environment.MachineName
    Public ReadOnly Property OSUserName As String = Environment.UserName
    Public ReadOnly Property OSIs64Bit As Boolean = Environment.Is64BitOperatingSystem
    Public ReadOnly Property OSFullName As String = My.Computer.Info.OSFullName
    Public ReadOnly Property OSServicePack As String = Environment.OSVersion.ServicePack
End Class
