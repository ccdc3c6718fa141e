Imports System.Collections.Specialized
Imports System.Net


''' <summary>
''' Helpers that fetch or post to a URL and return the response body as text.
''' </summary>
Public Module WebRequestHelper
	
	
	''' <summary>
	''' Any failure, whether network or HTTP error status, returns an empty string, so callers
	''' cannot tell a failed request from an empty body.
	''' </summary>
	Public Function GetRequest(ByVal url As String) As String
		Dim strContents As String = ""
		Try
			'Create a request to the given Url
			Dim request As System.Net.WebRequest = System.Net.WebRequest.Create(url)

			'Get the credentials of the current user specified in the Windows security
			'For this to work it must have permission to access that Url
			request.Credentials = System.Net.CredentialCache.DefaultCredentials

			Using response As System.Net.WebResponse = request.GetResponse()
				Dim responseStream As System.IO.Stream = response.GetResponseStream()

				'The reader will take care of encoding issues
				Using streamReader As New System.IO.StreamReader(responseStream)
					strContents = streamReader.ReadToEnd()
				End Using
			End Using
		Catch e As Exception
			strContents = ""
		End Try

		Return strContents
	End Function
	
	''' <summary>
	''' Nothing is caught here, so network and HTTP errors reach the caller. The reply is always
	''' decoded as UTF-8.
	''' </summary>
	Public Function PostRequest(ByVal url As String, ByVal parameters As Dictionary(Of String, Object)) As String
		Dim result As String = ""
		Dim params As New NameValueCollection()

		For Each item As KeyValuePair(Of String, Object) In parameters
			Dim valueString As String = Nothing
			If item.Value IsNot Nothing Then
				valueString = item.Value.ToString()
			End If
			params.Add(item.Key, valueString)
		Next

		Using wbClient As New System.Net.WebClient()
			Dim response As Byte() = wbClient.UploadValues(url, "POST", params)
			result = System.Text.Encoding.UTF8.GetString(response)
		End Using
		Return result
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
