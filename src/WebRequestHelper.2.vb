Imports System.Net
Imports System.IO

Public Module WebRequestHelper
    Public Function GetRequest(url As String) As String
        Dim httpWebResponse As HttpWebResponse
        Dim str As String = ""
        Try
            Dim httpWebRequest As HttpWebRequest = CType(WebRequest.Create(url), HttpWebRequest)
            httpWebRequest.Method = "GET"
            httpWebResponse = CType(httpWebRequest.GetResponse, HttpWebResponse)
            Dim streamReader As StreamReader = New StreamReader(httpWebResponse.GetResponseStream())
            str = streamReader.ReadToEnd().Trim
        Catch exception As Exception
            str = ""
        End Try
        Return str
    End Function

    Public Async Function GetRequestAsync(url As String) As Task(Of String)
        Try
            Dim client = New WebClient()
            Dim result = Await client.DownloadStringTaskAsync(url)
            Return result
        Catch ex As Exception
            Return ""
        End Try
    End Function

End Module
