''' <summary>
''' An entry of the web-services list that WebServicesManager fetches.
''' </summary>
Public Class ServiceJson
    Public Property name As String
End Class
