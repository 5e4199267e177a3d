Imports System.Net
Imports System.IO
''' <summary>
''' Carries progress counts for bytesDownloaded. A single instance is reused and changed across
''' every event of one download, so handlers always receive the same object.
''' </summary>
Public Class ByteArgs
    Inherits EventArgs
    Private _downloaded As Integer
    Private _total As Integer

    Public Property downloaded() As Integer
        Get
            Return Me._downloaded
        End Get
        Set(ByVal value As Integer)
            Me._downloaded = value
        End Set
    End Property

    Public Property total() As Integer
        Get
            Return Me._total
        End Get
        Set(ByVal value As Integer)
            Me._total = value
        End Set
    End Property
End Class
 
Public Delegate Sub BytesDownloadedEventHandler(ByVal args As ByteArgs)
 
Public Class WebUpdate
    ''' <summary>
    ''' Shared event, so every subscriber hears progress from any download running in the process.
    ''' </summary>
    Public Shared Event bytesDownloaded As BytesDownloadedEventHandler
 
    ''' <summary>
    ''' Fetches URL + "/" + file fully into memory, then writes it to targetFolder\file. Returns
    ''' True when all steps finish, and False if any step throws, with the exception swallowed.
    ''' </summary>
    Public Shared Function downloadFromWeb(ByVal URL As String, ByVal file As String, ByVal targetFolder As String) As Boolean
        Try
            Dim fileData As Byte() = {}
 
            'HERE you do the web request
            Dim request As WebRequest = WebRequest.Create(URL + "/" + file)

            Dim response As WebResponse = request.GetResponse
            Dim dataStream As Stream = response.GetResponseStream()
 
            'time to read the data
            Dim buffer As Byte() = New Byte(1024 - 1) {}
            ' ContentLength is the length the server declares. It is only reported as the total
            ' and does not limit the read loop.
            Dim size As Integer = CInt(response.ContentLength)
 
            Dim args As New ByteArgs
            args.downloaded = 0
            args.total = size
            ' The first event reports 0 of total before any data is read.
            RaiseEvent bytesDownloaded(args)
 
            Dim outputStream As New MemoryStream()
            While (True)
                ' Read can return fewer than 1024 bytes, so only the count actually read is
                ' copied.
                Dim read As Integer = dataStream.Read(buffer, 0, buffer.Length)

                ' Zero means end of stream. The final event sets downloaded equal to total, e.g.
                ' 3000 bytes read with total 3000 reports 3000/3000.
                If read = 0 Then
                    args.downloaded = size
                    args.total = size
                    RaiseEvent bytesDownloaded(args)
                    Exit While
                End If
 
                outputStream.Write(buffer, 0, read)
 
                ' Running sum: chunks of 1024, 1024 and 952 report 1024, 2048 and 3000.
                args.downloaded += read
                args.total = size
                RaiseEvent bytesDownloaded(args)
            End While
 
            fileData = outputStream.ToArray
 
            dataStream.Close()
            outputStream.Close()
 
            'We have done the web request part. Now the part where we save the dowloaded file to disc
            Dim fstr As New FileStream(targetFolder & "\" & file, FileMode.Create)
            fstr.Write(fileData, 0, fileData.Length)
            fstr.Close()
 
            Return True
 
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
