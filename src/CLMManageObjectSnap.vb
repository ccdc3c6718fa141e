' Renders an object to a bitmap by writing a standalone HTML page to the scene's temp folder and
' asking the PhantomJS snapshot service to turn it into a PNG. The page combines the header and
' footer from CManagejQuery, a CSS rule that sizes the element, and the CSS and HTML that
' subclasses supply. The snapshot arrives later through SnapshotReady, which loads m_bitmap, may
' adopt its height, and notifies the kernel so that Draw can paint it. Destroy and SnapshotReady
' share one lock, so an object that has been destroyed never loads a snapshot.
' CjQueryDrawParameter holds drawing options with their defaults.
Option Strict Off
Imports LMHypKernelWrp10
Imports LMSnapPhantomJS
Imports System.Web

Public Class CLMManageObjectSnap : Inherits KernelManageObject.CLMManageObject
    Protected m_kernel As CLMKernel
    Protected m_CManagejQuery As CManagejQuery
    ''' <summary>
    ''' Guards Draw and ReGenerate. It is briefly cleared while the kernel is notified, so redraws
    ''' that the notification triggers exit early instead of starting another generation.
    ''' </summary>
    Protected m_doDraw As Boolean = True
    Protected m_bitmap As System.Drawing.Bitmap = Nothing
    Protected m_bitmapThumbnail As System.Drawing.Bitmap = Nothing
    Protected m_draw_htmlfilename As String = ""
    ''' <summary>
    ''' True from the moment a snapshot is requested until SnapshotReady loads it. It is only ever
    ''' set when PhantomJS is in use.
    ''' </summary>
    Protected m_bitmapBeingCreated As Boolean = False
    Private m_canDestroyLock As New Object
    Protected m_isDestroyed As Boolean = False

    Public WithEvents m_LMSnapPhantomJS As LMSnapPhantomJS.LMSnapPhantomJS
    Public ReadOnly Property m_objectwrp As CLMObject
        Get
            Return m_privateobjectwrp
        End Get
    End Property

    Public Overloads Overrides Sub Init(objet As Object)
        m_privateobjectwrp = objet
        m_objectwrp.GetKernel(m_kernel)
        m_CManagejQuery = New CManagejQuery(m_kernel)
        ' The switch defaults to 1. When it is 0, the service stays Nothing, GenerateImage only
        ' writes the HTML, and IsUsingWebBrowser returns True.
        If m_kernel.GetAppSwitch("features", "usephantomjs", 1) >= 1 Then
            m_LMSnapPhantomJS = LMSnapPhantomJS.LMSnapPhantomJS.GetInstance(3)
        End If
    End Sub

    Public Overrides ReadOnly Property ObjectName() As String
        Get
            If Not (m_objectwrp Is Nothing) Then
                Return m_objectwrp.objectname
            End If
            Return ""
        End Get
    End Property


    'relaches memory
    Public Sub ZapBitmap()
        If Not (Me.m_bitmap Is Nothing) Then
            m_bitmap.Dispose()
            m_bitmap = Nothing
        End If
    End Sub

    Public Overrides Sub Destroy()
        ' Destroy takes the same lock as SnapshotReady, so a snapshot arriving during teardown is
        ' either loaded before the bitmap is released or rejected afterwards.
        SyncLock m_canDestroyLock
            MyBase.Destroy()
            m_isDestroyed = True
            m_doDraw = False
            ZapBitmap()
            m_kernel = Nothing
        End SyncLock
    End Sub

    Protected Overridable Sub SnapshotReady(ByVal imgDest As String)
        ' Events for other pages are ignored and the handler stays attached. If
        ' m_draw_htmlfilename is "C:\scn\temp\index_btn1_draw.html", only
        ' "C:\scn\temp\index_btn1_draw.html.png" is accepted.
        If imgDest <> m_draw_htmlfilename & ".png" Then Exit Sub
        ' The handler is detached before the destroyed check, so even a rejected snapshot no
        ' longer reaches this object.
        RemoveHandler m_LMSnapPhantomJS.SnapshotReady, AddressOf SnapshotReady
        SyncLock m_canDestroyLock
            If m_isDestroyed Or Not m_doDraw Then
                Exit Sub
            End If
            ' The picture read from the stream needs it for as long as it lives, so a copy is kept.
            Using ps As IO.Stream = IO.File.OpenRead(m_draw_htmlfilename & ".png"), picture As System.Drawing.Image = System.Drawing.Image.FromStream(ps)
                m_bitmap = New System.Drawing.Bitmap(picture)
                ps.Close()
            End Using
            If AutoHeightCSS() Then
                CalculateSize()
            End If

            m_bitmapBeingCreated = False
            ' Drawing is suppressed during both notifications and then restored to its previous
            ' value.
            Dim oldDoDraw As Boolean = m_doDraw
            m_doDraw = False
            m_kernel.ReflectPropertyChange(ObjectName)
            m_kernel.ReflectSizeChange(ObjectName)
            m_doDraw = oldDoDraw
        End SyncLock
    End Sub

    Protected Overridable Function AutoHeightCSS() As Boolean
        Return False
    End Function

    Protected Overridable Function BuildCSSString(Optional strCSSObj As String = "") As String
        Return ""
    End Function

    Protected Overridable Function BuildHTMLString(Optional rgbString As String = "") As String
        Return ""
    End Function


    Protected Overridable Sub GenerateImage()
        ZapBitmap()
        ' With PhantomJS the page body gets a blank style. Without it, the body gets a
        ' background-image rule.
        Dim rgbString As String = " "
        If Not (m_LMSnapPhantomJS Is Nothing) Then
            m_bitmapBeingCreated = True
        Else
            rgbString = "background: url(""lmbodybg.png"") no-repeat;"
        End If
        Dim strBody As String = ""
        If m_kernel.isjQueryMobileVersion Then
            strBody &= m_CManagejQuery.BuildTopHTMLPageString(Nothing)
        Else
            strBody &= m_CManagejQuery.BuildTopHTMLPageStringWC(Nothing)
        End If

        strBody &= "<style type=""text/css""> " & vbCrLf
        strBody &= "body { background-color: transparent !important; background-image: none !important; }"
        Dim strCSS As String = BuildCSSString()
        strBody &= strCSS & vbCrLf
        ' For object btn1 of size 200x50 this produces "#btn1{width: 200px; height: 50px;}". When
        ' AutoHeightCSS is True the height is left out, so the content decides it.
        strBody &= "#" & ObjectName & "{width: " & m_objectwrp.w.ToString & "px; "
        If Not AutoHeightCSS() Then
            strBody &= "height: " & m_objectwrp.h.ToString & "px;"
        End If
        strBody &= "}" & vbCrLf

        strBody &= "</style>"
        strBody &= BuildHTMLString(rgbString) & vbCrLf

        Dim curDir As String = m_kernel.ScnPath & "temp\"
        Dim cf As String = ""
        m_kernel.GetCurrentHTMLName(cf)
        Dim fic As IO.FileInfo = New IO.FileInfo(cf)
        ' With ScnPath "C:\scn\", current page "index.html" and object btn1, the result is
        ' "C:\scn\temp\index_btn1_draw.html". The snapshot is written next to it with ".png"
        ' appended.
        m_draw_htmlfilename = curDir & IO.Path.GetFileNameWithoutExtension(fic.Name) & "_" & ObjectName & "_draw.html"

        If m_kernel.isjQueryMobileVersion Then
            strBody &= m_CManagejQuery.BuildBottomHTMLPageString()
        Else
            strBody &= m_CManagejQuery.BuildBottomHTMLPageStringWC()
        End If

        IO.File.WriteAllText(m_draw_htmlfilename, strBody)
        ' Backslashes become slashes and the path is URL-encoded, so a space becomes %20 in the
        ' file URL.
        Dim fileUrl As String = "file:///" & HttpUtility.UrlPathEncode(m_draw_htmlfilename.Replace("\", "/"))
        If Not (m_LMSnapPhantomJS Is Nothing) Then
            Dim mh As Integer = m_objectwrp.h
            ' For auto height the viewport height is set to 1 and the flag is passed on, so the
            ' image height follows the content. CalculateSize later adopts that height.
            If AutoHeightCSS() Then
                mh = 1
            End If
            m_LMSnapPhantomJS.TakeSnapshot(fileUrl, m_draw_htmlfilename & ".png", m_objectwrp.w, mh, AutoHeightCSS)
            AddHandler m_LMSnapPhantomJS.SnapshotReady, AddressOf SnapshotReady
        End If
    End Sub

    Public Overrides Sub DrawThumbnail(ByVal graf As System.Drawing.Graphics, ByVal wi As Integer, ByVal hi As Integer)
        If Not (m_bitmap Is Nothing) Then
            Dim wif As Integer, hif As Integer, xif As Integer, yif As Integer
            ' GetBestFitRect fits the object's w by h into the wi by hi area and returns the
            ' offset and size to draw at.
            GetBestFitRect(m_objectwrp.w, m_objectwrp.h, wi, hi, xif, yif, wif, hif)
            graf.DrawImage(m_bitmap, xif, yif, wif, hif)
        ElseIf Not (m_bitmapThumbnail Is Nothing) Then
            graf.DrawImage(m_bitmapThumbnail, 0, 0, wi, hi)
        End If
    End Sub

    Public Overrides Sub Draw(ByVal graf As System.Drawing.Graphics, ByVal xi As Integer, ByVal yi As Integer, ByVal wi As Integer, ByVal hi As Integer)
        If Not m_doDraw Then
            Exit Sub
        End If

        ' A missing bitmap starts a generation and nothing is painted on this call. The image only
        ' appears on a later redraw, after SnapshotReady notifies the kernel.
        If (m_bitmap Is Nothing) Then
            ReGenerate()
        Else
            graf.DrawImage(m_bitmap, xi, yi, wi, hi)
        End If
    End Sub

    Public Overrides Sub ReGenerate()
        If Not m_doDraw Then
            Exit Sub
        End If
        ' Without PhantomJS every call regenerates. With it, a new request is made only when none
        ' is pending.
        If (m_LMSnapPhantomJS Is Nothing) Or Not m_bitmapBeingCreated Then
            GenerateImage()
        End If
    End Sub



    Public Overrides Function IsUsingWebBrowser() As Boolean
        Return (m_LMSnapPhantomJS Is Nothing)
    End Function

    Public Overrides Function GetLinkToWebPage() As String
        ' Returns an empty string until GenerateImage has run at least once.
        Return m_draw_htmlfilename
    End Function

    Private Sub CalculateSize()
        If m_bitmap Is Nothing Then
            Exit Sub
        End If
        ' With an object height of 50 and a snapshot height of 120, h becomes 120. The kernel is
        ' then told about the size change and floating boxes are re-placed, with drawing
        ' suppressed while it does so.
        If m_bitmap.Height = m_objectwrp.h Then
            Exit Sub
        End If

        m_objectwrp.h = m_bitmap.Height
        m_doDraw = False
        m_kernel.ReflectSizeChange(ObjectName)
        m_kernel.PlaceFloatingBoxs()
        m_doDraw = True
    End Sub
End Class

''' <summary>
''' Plain holder of drawing options with defaults. The default shadow colour is grey at alpha 128.
''' </summary>
Public Class CjQueryDrawParameter
    Public m_type As String = ""
    Public m_label As String
    Public m_data_theme As String = "None"
    Public m_data_icon As String = "None"
    Public m_data_iconpos As String = "left"
    Public m_data_mini As Boolean = False
    Public m_data_iconshadow As Boolean = True
    Public m_data_shadow As Boolean = True
    Public m_data_roundedcorners As Boolean = True
    Public m_border_radius As Integer = 12
    Public m_shadow_hozizontal As Integer = 0
    Public m_shadow_vertical As Integer = 2
    Public m_shadow_blur As Integer = 5
    Public m_shadowcolor As System.Drawing.Color = System.Drawing.Color.FromArgb(128, 150, 150, 150)
    Public m_margin_top As Integer
    Public m_margin_bottom As Integer
    Public m_margin_left As Integer
    Public m_margin_right As Integer
    Public m_Icon As System.Drawing.Bitmap
End Class
