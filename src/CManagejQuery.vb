Imports LMHypKernelWrp10

''' <summary>
''' Builds the start of a page, up to its body, and its end: for the jQuery Mobile version, and
''' for the desktop version (the WC functions).
''' </summary>
Public Class CManagejQuery
    Protected m_kernel As CLMKernel

    Public Sub New(ByVal kernel As CLMKernel)
        m_kernel = kernel
    End Sub

    Public Function BuildTopHTMLPageString(ByVal page As Object) As String
        Return "<!DOCTYPE html>" & vbCrLf & "<html>" & vbCrLf & "<head>" & vbCrLf & "<meta charset=""utf-8"">" & vbCrLf &
            "<meta name=""viewport"" content=""width=device-width, initial-scale=1"">" & vbCrLf & "</head>" & vbCrLf & "<body>" & vbCrLf
    End Function

    Public Function BuildTopHTMLPageStringWC(ByVal page As Object) As String
        Return "<!DOCTYPE html>" & vbCrLf & "<html>" & vbCrLf & "<head>" & vbCrLf & "<meta charset=""utf-8"">" & vbCrLf & "</head>" & vbCrLf & "<body>" & vbCrLf
    End Function

    Public Function BuildBottomHTMLPageString() As String
        Return "</body>" & vbCrLf & "</html>" & vbCrLf
    End Function

    Public Function BuildBottomHTMLPageStringWC() As String
        Return "</body>" & vbCrLf & "</html>" & vbCrLf
    End Function
End Class
