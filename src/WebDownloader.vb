Imports System.ComponentModel
Imports System.Net
Imports System.Threading

''' <summary>
''' Downloads a template in the background to the temporary file that FormTemplateCreator.Extract
''' unpacks into the destination.
''' </summary>
Public Class WebDownloader

    ''' <summary>
    ''' Progress and completion go to the two WebClient handlers; then onDone runs on the caller's
    ''' thread. A failed download shows its message instead, and onDone does not run.
    ''' </summary>
    Public Sub DownloadAndExtractAsync(ByVal url As String, ByVal dest As String, ByVal onDone As Action, ByVal onProgress As DownloadProgressChangedEventHandler, ByVal onCompleted As AsyncCompletedEventHandler)
        Dim context As SynchronizationContext = SynchronizationContext.Current
        Dim client As New WebClient()
        AddHandler client.DownloadProgressChanged, onProgress
        AddHandler client.DownloadFileCompleted, onCompleted
        AddHandler client.DownloadFileCompleted,
            Sub(sender As Object, e As AsyncCompletedEventArgs)
                client.Dispose()
                Dim finish As SendOrPostCallback =
                    Sub(state As Object)
                        If e.Error Is Nothing Then
                            onDone()
                        Else
                            MsgBox(e.Error.Message)
                        End If
                    End Sub
                If context Is Nothing Then
                    finish(Nothing)
                Else
                    context.Post(finish, Nothing)
                End If
            End Sub
        client.DownloadFileAsync(New Uri(url), System.IO.Path.GetTempPath() + "\tmpdownload.zip")
    End Sub
End Class
