Imports System.Net
Imports System.ServiceProcess

''' <summary>
''' Helpers shared by the forms: the update server's address, message boxes, the service check
''' and downloads.
''' </summary>
Public Module CommonFunction
    Public ReadOnly strUrlUpdate As String = My.Settings.UrlUpdate

    Public Sub ShowExclamation(ByVal strMessage As String)
        MessageBox.Show(strMessage, "DRAMEVIA Installer", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub

    Public Sub ShowInfomation(ByVal strMessage As String)
        MessageBox.Show(strMessage, "DRAMEVIA Installer", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' False for a stopped or missing service, or when the service controller can't be read.
    ''' </summary>
    Public Function CheckServicesStart(ByVal strServicesName As String) As Boolean
        Try
            Return New ServiceController(strServicesName).Status = ServiceControllerStatus.Running
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' An existing file is replaced only when bOverwrite is True.
    ''' </summary>
    Public Sub DownloadFile(ByVal URL As String, ByVal strPath As String, ByVal bOverwrite As Boolean)
        If Not bOverwrite AndAlso IO.File.Exists(strPath) Then Exit Sub
        Try
            Using client As New WebClient()
                client.Proxy = WebRequest.DefaultWebProxy()
                client.Proxy.Credentials = CredentialCache.DefaultNetworkCredentials
                client.DownloadFile(New Uri(URL), strPath)
            End Using
        Catch ex As Exception
            ShowExclamation(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' True when the update server answers a request.
    ''' </summary>
    Public Function CheckInternetConnection() As Boolean
        Try
            Dim request As WebRequest = WebRequest.Create(strUrlUpdate)
            request.Timeout = 10000
            request.GetResponse().Close()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Module
