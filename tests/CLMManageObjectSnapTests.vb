Imports LMHypKernelWrp10

''' <summary>
''' Tests of CLMManageObjectSnap through SnapObject; the fields below are built anew for each test,
''' so every test starts with an empty change list, a new kernel and a new folder, which Dispose
''' removes.
''' </summary>
Public Class CLMManageObjectSnapTests
    Implements IDisposable

    ' An object manager of the host's kind: it puts the background in its HTML, may size its
    ' height from its content, and shows its picture to the tests.
    Private Class SnapObject
        Inherits CLMManageObjectSnap
        ''' <summary>
        ''' Returned by AutoHeightCSS each time it is called, so a test sets it before Init and
        ''' ReGenerate; with it True the page's rule for the object carries only the width.
        ''' </summary>
        Public AutoHeight As Boolean

        Protected Overrides Function AutoHeightCSS() As Boolean
            Return AutoHeight
        End Function

        ''' <summary>
        ''' The style attribute holds rgbString exactly as the base class passes it: the drawn page
        ''' shows style=' ', and without the renderer it holds the background image.
        ''' </summary>
        Protected Overrides Function BuildHTMLString(Optional rgbString As String = "") As String
            Return "<div id=""" & ObjectName & """ style='" & rgbString & "'></div>"
        End Function

        ''' <summary>
        ''' Nothing until a snapshot has arrived, and it stays Nothing for an object destroyed
        ''' before then; the tests poll it through Pump.
        ''' </summary>
        Public ReadOnly Property Picture As Bitmap
            Get
                Return m_bitmap
            End Get
        End Property
    End Class

    Private ReadOnly m_host As New TestHost()
    Private ReadOnly m_changes As New List(Of String)
    Private ReadOnly m_manager As New SnapObject()

    Public Sub New()
        ' The page files go to a temp folder under this path, as the expected link Folder &
        ' "\temp\index_btn1_draw.html" shows, so temp must exist before anything is drawn.
        m_host.Kernel.ScnPath = m_host.Folder & "\"
        Directory.CreateDirectory(Path.Combine(m_host.Folder, "temp"))
        ' Each Changed event is kept as "what name", e.g. "property btn1"; Snapshots reads the
        ' list under the same lock while a snapshot may still be arriving.
        AddHandler m_host.Kernel.Changed,
            Sub(what, name)
                SyncLock m_changes
                    m_changes.Add(what & " " & name)
                End SyncLock
            End Sub
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_host.Dispose()
    End Sub

    ''' <summary>
    ''' One "property btn1" entry is raised for each snapshot taken of btn1.
    ''' </summary>
    Private Function Snapshots() As Integer
        SyncLock m_changes
            Return m_changes.Where(Function(c) c = "property btn1").Count()
        End SyncLock
    End Function

    ' Lets the snapshot arrive, for at most the given time or until the condition holds.
    Private Sub Pump(ByVal milliseconds As Integer, Optional ByVal condition As Func(Of Boolean) = Nothing)
        ' TickCount counts milliseconds: Pump(5000, cond) pumps messages every 10 ms and returns
        ' as soon as cond holds, while Pump(500) always waits the full time; a timeout does not
        ' fail here, only the assert after it.
        Dim deadline As Integer = Environment.TickCount + milliseconds
        While Environment.TickCount < deadline AndAlso (condition Is Nothing OrElse Not condition())
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    <Fact>
    Public Sub DrawWritesThePageThenDrawsItsSnapshot()
        ' Until the snapshot arrives, Draw writes the page but paints nothing, so the red fill is
        ' still there.
        m_manager.Init(New CLMObject(m_host.Kernel, "btn1", 200, 100))
        Using target As New Bitmap(200, 100), graf As Graphics = Graphics.FromImage(target)
            graf.Clear(Color.Red)
            m_manager.Draw(graf, 0, 0, 200, 100)

            Dim page As String = File.ReadAllText(Path.Combine(m_host.Folder, "temp", "index_btn1_draw.html"))
            Assert.StartsWith(New CManagejQuery(m_host.Kernel).BuildTopHTMLPageStringWC(Nothing), page)
            Assert.Contains("#btn1{width: 200px; height: 100px;}", page)
            Assert.Contains("<div id=""btn1"" style=' '></div>", page)
            Assert.EndsWith("</html>" & vbCrLf, page)
            Assert.Equal(Color.Red.ToArgb(), target.GetPixel(100, 50).ToArgb())

            ' Once the picture is in, exactly one property change and then one size change were
            ' raised, and the next Draw paints the white snapshot over the red.
            Pump(5000, Function() m_manager.Picture IsNot Nothing)
            Assert.Equal(New Size(200, 100), m_manager.Picture.Size)
            Assert.Equal({"property btn1", "size btn1"}, m_changes)
            m_manager.Draw(graf, 0, 0, 200, 100)
            Assert.Equal(Color.White.ToArgb(), target.GetPixel(100, 50).ToArgb())

            graf.Clear(Color.Red)
            ' The 200×100 picture does not fill the 100×100 box: its middle turns white while row
            ' 10 stays red.
            m_manager.DrawThumbnail(graf, 100, 100)
            Assert.Equal(Color.White.ToArgb(), target.GetPixel(50, 50).ToArgb())
            Assert.Equal(Color.Red.ToArgb(), target.GetPixel(50, 10).ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub AutoHeightTakesThePictureHeightInTheMobileVersion()
        ' In the mobile version the page uses BuildTopHTMLPageString rather than the WC form, and
        ' once the picture arrives obj.h takes its height and a "boxes " change with an empty name
        ' is raised.
        m_host.Kernel.MobileVersion = True
        m_manager.AutoHeight = True
        Dim obj As New CLMObject(m_host.Kernel, "btn1", 200, 100)
        m_manager.Init(obj)
        m_manager.ReGenerate()

        Dim page As String = File.ReadAllText(m_manager.GetLinkToWebPage())
        Assert.StartsWith(New CManagejQuery(m_host.Kernel).BuildTopHTMLPageString(Nothing), page)
        Assert.Contains("#btn1{width: 200px; }", page)
        Pump(5000, Function() m_manager.Picture IsNot Nothing)
        Assert.Equal(m_manager.Picture.Height, obj.h)
        Assert.Contains("boxes ", m_changes)
    End Sub

    <Fact>
    Public Sub RepeatedDrawsAskForOneSnapshot()
        ' Three draws before any snapshot exists; the extra 500 ms after the picture arrives would
        ' catch a late second snapshot.
        m_manager.Init(New CLMObject(m_host.Kernel, "btn1", 200, 100))
        Using target As New Bitmap(10, 10), graf As Graphics = Graphics.FromImage(target)
            For i As Integer = 1 To 3
                m_manager.Draw(graf, 0, 0, 10, 10)
            Next
        End Using
        Pump(5000, Function() m_manager.Picture IsNot Nothing)
        Pump(500)
        Assert.Equal(1, Snapshots())
    End Sub

    <Fact>
    Public Sub ADestroyedObjectTakesNoPicture()
        m_manager.Init(New CLMObject(m_host.Kernel, "btn1", 200, 100))
        m_manager.ReGenerate()
        ' Destroy comes right after ReGenerate: a second of pumping brings neither a picture nor
        ' any Changed event.
        m_manager.Destroy()
        Pump(1000)
        Assert.Null(m_manager.Picture)
        Assert.Empty(m_changes)
    End Sub

    <Fact>
    Public Sub WithoutTheRendererThePageIsShownInTheWebBrowser()
        ' With the switch at 0 the link is the draw page itself, and its div carries the
        ' background image style.
        m_host.Kernel.Switches("features/usephantomjs") = 0
        m_manager.Init(New CLMObject(m_host.Kernel, "btn1", 200, 100))
        m_manager.ReGenerate()

        Assert.True(m_manager.IsUsingWebBrowser())
        Assert.Equal(m_host.Folder & "\temp\index_btn1_draw.html", m_manager.GetLinkToWebPage())
        Assert.Contains("style='background: url(""lmbodybg.png"") no-repeat;'", File.ReadAllText(m_manager.GetLinkToWebPage()))
    End Sub
End Class
