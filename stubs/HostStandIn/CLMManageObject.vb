' Plain stand-in for the host program's base class of object managers, and for its snapshot
' renderer. The host and its renderer are not rebuilt.
Namespace KernelManageObject
    Public Class CLMManageObject
        Protected m_privateobjectwrp As Object

        Public Overridable Sub Init(ByVal objet As Object)
            m_privateobjectwrp = objet
        End Sub

        Public Overridable ReadOnly Property ObjectName() As String
            Get
                Return ""
            End Get
        End Property

        Public Overridable Sub Destroy()
            m_privateobjectwrp = Nothing
        End Sub

        Public Overridable Sub Draw(ByVal graf As Graphics, ByVal xi As Integer, ByVal yi As Integer, ByVal wi As Integer, ByVal hi As Integer)
        End Sub

        Public Overridable Sub DrawThumbnail(ByVal graf As Graphics, ByVal wi As Integer, ByVal hi As Integer)
        End Sub

        Public Overridable Sub ReGenerate()
        End Sub

        Public Overridable Function IsUsingWebBrowser() As Boolean
            Return False
        End Function

        Public Overridable Function GetLinkToWebPage() As String
            Return ""
        End Function
    End Class
End Namespace

Namespace LMSnapPhantomJS
    ' Plain stand-in for the host's snapshot renderer: it renders nothing, and gives a blank
    ' picture of the asked size.
    Public Class LMSnapPhantomJS
        Private Shared m_instance As LMSnapPhantomJS

        Public Event SnapshotReady(ByVal png As String)

        Public Shared Function GetInstance(ByVal threads As Integer) As LMSnapPhantomJS
            If m_instance Is Nothing Then m_instance = New LMSnapPhantomJS()
            Return m_instance
        End Function

        ' Writes a blank (white) w x h PNG, and raises SnapshotReady from another thread a little
        ' after this call has returned.
        Public Sub TakeSnapshot(ByVal url As String, ByVal png As String, ByVal w As Integer, ByVal h As Integer, ByVal autoHeight As Boolean)
            Using bmp As New Bitmap(Math.Max(w, 1), Math.Max(h, 1)), file As IO.Stream = IO.File.Create(png)
                Graphics.FromImage(bmp).Clear(Color.White)
                bmp.Save(file, Imaging.ImageFormat.Png)
            End Using
            ' Like the renderer's own thread, once it has rendered.
            Threading.Tasks.Task.Delay(200).ContinueWith(Sub(t) RaiseEvent SnapshotReady(png))
        End Sub
    End Class
End Namespace
