Imports System.IO.Compression
Imports System.Net

''' <summary>
''' Each test gets its own host and its own HTTP listener on a free local port, and the template
''' creator's address setting is pointed at that listener.
''' </summary>
Public Class FormTemplateCreatorTests
    Implements IDisposable

    Private ReadOnly m_host As New TestHost()
    Private ReadOnly m_listener As New HttpListener()
    ''' <summary>
    ''' Set by ServeZipOf before Generate; while it is Nothing Serve answers 404, which gives the
    ''' failed download.
    ''' </summary>
    Private m_zip As Byte()

    ' Serves m_zip (or Not Found without one) at any path of 127.0.0.1:<port>, the template
    ' creator's address here; its page hands Generate an address in its download folder (without
    ' the scheme).
    Private ReadOnly m_address As String = "127.0.0.1:" & WebRequestHelperTests.FreePort()

    Public Sub New()
        ' A shared settings value: each test's constructor overwrites it with its own port.
        LMWebCreatorKernelRes10.My.MySettings.Default("TemplateCreatorURL") = "http://" & m_address & "/"
        m_listener.Prefixes.Add("http://" & m_address & "/")
        m_listener.Start()
        ' One request is awaited at a time, and Serve waits for the next one.
        m_listener.BeginGetContext(AddressOf Serve, Nothing)
    End Sub

    Private Sub Serve(ByVal pending As IAsyncResult)
        Try
            ' Once Dispose closes the listener, EndGetContext throws and the empty Catch ends the
            ' chain of waits.
            Dim context = m_listener.EndGetContext(pending)
            ' Waiting again before answering lets another request be taken while this one is
            ' written.
            m_listener.BeginGetContext(AddressOf Serve, Nothing)
            If m_zip Is Nothing Then
                context.Response.StatusCode = 404
            Else
                context.Response.ContentLength64 = m_zip.Length
                context.Response.OutputStream.Write(m_zip, 0, m_zip.Length)
            End If
            context.Response.Close()
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_listener.Close()
        m_host.Dispose()
    End Sub

    ''' <summary>
    ''' Each entry's text is its own name, e.g. Site.lwc holds "Site.lwc"; the archive is disposed
    ''' before ToArray so that the zip is complete in memory.
    ''' </summary>
    Private Sub ServeZipOf(ByVal ParamArray names As String())
        Using memory As New MemoryStream()
            Using archive As New ZipArchive(memory, ZipArchiveMode.Create)
                For Each name As String In names
                    Using writer As New StreamWriter(archive.CreateEntry(name).Open())
                        writer.Write(name)
                    End Using
                Next
            End Using
            m_zip = memory.ToArray()
        End Using
    End Sub

    ''' <summary>
    ''' The JSON the creator's page would hand over: Download_url has no scheme and lies under
    ''' /upload/download/.
    ''' </summary>
    Private Function Generate(ByVal creator As FormTemplateCreator) As DialogResult
        Return m_host.Run(creator, Sub() creator.Generate("{""Download_url"": """ & m_address & "/upload/download/template.zip""}"))
    End Function

    <Fact>
    Public Sub GenerateUnpacksTheTemplateIntoDest()
        ' The zip holds a project file, so Generate answers OK and unpacks every entry into dest.
        ServeZipOf("Site.lwc", "index.pag")
        Dim creator As New FormTemplateCreator With {.kern = m_host.Kernel, .dest = Path.Combine(m_host.ProjectsFolder, "Project1")}

        Assert.Equal(DialogResult.OK, Generate(creator))
        Assert.Equal("Site.lwc", File.ReadAllText(Path.Combine(creator.dest, "Site.lwc")))
        Assert.True(File.Exists(Path.Combine(creator.dest, "index.pag")))
    End Sub

    <Fact>
    Public Sub GenerateWithoutAProjectInTheTemplateCancelsAndDeletesDest()
        ' Without a project file in the template the creator cancels, shows the reason in Label1
        ' and removes the dest it made.
        ServeZipOf("index.pag")
        Dim creator As New FormTemplateCreator With {.kern = m_host.Kernel, .dest = Path.Combine(m_host.ProjectsFolder, "Project1")}

        Assert.Equal(DialogResult.Cancel, Generate(creator))
        Assert.Equal("The downloaded template holds no project.", creator.Label1.Text)
        Assert.False(Directory.Exists(creator.dest))
    End Sub

    <Fact>
    Public Sub AFailedDownloadShowsItsMessage()
        ' No zip is served, so the download gets 404; the steps wait for a message box, then close
        ' the creator.
        Dim creator As New FormTemplateCreator With {.kern = m_host.Kernel, .dest = Path.Combine(m_host.ProjectsFolder, "Project1")}

        Dim result = m_host.Run(creator,
            Sub() creator.Generate("{""Download_url"": """ & m_address & "/upload/download/template.zip""}"),
            Function() m_host.Messages.Count > 0,
            Sub() creator.Close())

        Assert.Equal(DialogResult.Cancel, result)
        Assert.NotEmpty(m_host.Messages(0))
    End Sub

    <Fact>
    Public Sub GenerateRefusesAnAddressOutsideTheDownloadFolder()
        ServeZipOf("Site.lwc")
        Dim creator As New FormTemplateCreator With {.kern = m_host.Kernel, .dest = Path.Combine(m_host.ProjectsFolder, "Project1")}

        Dim result = m_host.Run(creator, Sub() creator.Generate("{""Download_url"": """ & m_address & "/template.zip""}"))

        Assert.Equal(DialogResult.Cancel, result)
        Assert.Equal("The template creator gave an address outside its download folder: http://" & m_address & "/template.zip", m_host.Messages.Single())
        Assert.False(Directory.Exists(creator.dest))
    End Sub

    <Fact>
    Public Sub ClosingKeepsAFolderThatWasThereBefore()
        ' The folder and a user file exist before the creator opens, so closing it must leave
        ' them.
        Dim creator As New FormTemplateCreator With {.kern = m_host.Kernel, .dest = Path.Combine(m_host.ProjectsFolder, "Project1")}
        Directory.CreateDirectory(creator.dest)
        File.WriteAllText(Path.Combine(creator.dest, "notes.txt"), "mine")

        Assert.Equal(DialogResult.Cancel, m_host.Run(creator, Sub() creator.Close()))
        Assert.True(File.Exists(Path.Combine(creator.dest, "notes.txt")))
    End Sub

    <Fact>
    Public Sub PageLinkAsksForTheDemoWithTheRefusedLicence()
        ' The language fr-FR gives the fr/ part of the link; GetPageLink is not public, so it is
        ' reached through reflection.
        m_host.Kernel.Language = "fr-FR"
        Dim creator As New FormTemplateCreator With {.kern = m_host.Kernel}

        Dim link As String = GetType(FormTemplateCreator).GetMethod("GetPageLink", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(creator, Nothing)

        Assert.Equal(FormTemplateCreator.GetTemplateCreatorURL() & "fr/Template/Edit/1/?demo&vers=7.2.0.8", link)
    End Sub

    <Fact>
    Public Sub NewFeatureButtonOpensTheCreatorOnTheFirstFreeProjectFolder()
        ' Project1 is taken, so the creator opens on Project2; after generation ScnPath is that
        ' folder, with no backslash at its end, and ProjectFileName is the unpacked project file.
        ServeZipOf("Site.lwc")
        Directory.CreateDirectory(Path.Combine(m_host.ProjectsFolder, "Project1"))
        Dim window As New FormDisplayNewFeature(m_host.Kernel)

        Dim result = m_host.Run(window,
            Sub() window.ShowTemplateCreatorButton.PerformClick(),
            Function() TestHost.Top(Of FormTemplateCreator)() IsNot Nothing,
            Sub() TestHost.Top(Of FormTemplateCreator)().Generate("{""Download_url"": """ & m_address & "/upload/download/template.zip""}"))

        Dim folder As String = Path.Combine(m_host.ProjectsFolder & "\", "Project2")
        Assert.Equal(DialogResult.OK, result)
        Assert.Equal(folder, m_host.Kernel.ScnPath)
        Assert.Equal(Path.Combine(folder, "Site.lwc"), window.ProjectFileName)
    End Sub
End Class
