''' <summary>
''' The tests drive FormSelectProject3 as a user would, each step run by TestHost.Run inside the
''' modal wizard, then check the dialog result, the message boxes answered and the files written
''' under the host's projects folder. Every test has its own TestHost, so the projects folder starts
''' empty and is deleted afterwards. A step that draws a refusal is followed by a step that retries
''' with new input, since the box is answered before the next step runs. The name, folder and style
''' checks are seen only through these results.
''' </summary>
Public Class FormSelectProject3Tests
    Implements IDisposable

    Private ReadOnly m_host As New TestHost()

    Public Sub Dispose() Implements IDisposable.Dispose
        m_host.Dispose()
    End Sub

    ''' <summary>
    ''' Projects are checked directly under ProjectsFolder, in a folder named after the project.
    ''' </summary>
    Private Function ProjectFolder(ByVal name As String) As String
        Return Path.Combine(m_host.ProjectsFolder, name)
    End Function

    <Fact>
    Public Sub EmptyPageMakesTheProjectFromTheFirstV7Style()
        ' The projects folder is empty, so the default name is Project1.
        Dim wizard As New FormSelectProject3(m_host.Kernel)

        Assert.Equal(DialogResult.OK, m_host.Run(wizard, Sub() TestHost.Press(wizard.panelEmptyPage)))

        Dim folder As String = ProjectFolder("Project1")
        Assert.Equal(m_host.ProjectsFolder & "\Project1\Project1.lwc", wizard.GetProjectFilename())
        ' The project file points GENERAL at index.pag, adds an EXPORTHTML block and names the V7
        ' Plain style with its Blue palette in LIB_FROM; Blue.pal is copied in as palette.pal, and
        ' Green.pal is copied as well.
        Assert.Equal(New String() {"GENERAL {", ".\index.pag", "}", "EXPORTHTML {", "index.html", "}", "LIB_FROM {", "V7 Plain.pro", "V7 Plain", "Blue", "}"},
                     File.ReadAllLines(Path.Combine(folder, "Project1.lwc")))
        Assert.Contains("palette.pal", File.ReadAllText(Path.Combine(folder, "index.pag")))
        Assert.Equal(File.ReadAllText(Path.Combine(folder, "Blue.pal")), File.ReadAllText(Path.Combine(folder, "palette.pal")))
        Assert.True(File.Exists(Path.Combine(folder, "Green.pal")))
        Assert.False(wizard.GetOnlyCopiedProject())
    End Sub

    <Fact>
    Public Sub AStyleWithoutALibraryBlockGetsOneAppended()
        ' A one-palette style whose project file holds only a GENERAL block pointing at start.pag:
        ' the wizard rewrites that entry as index.pag and appends LIB_FROM, with no EXPORTHTML
        ' block.
        Dim style As String = Path.Combine(m_host.Folder, "Library", "V7 Plain")
        Directory.CreateDirectory(style)
        ' Copied from the library the host set up, so this must come before StyleLibrary is
        ' pointed at the new folder.
        File.Copy(Path.Combine(m_host.Kernel.ApplicationData("StyleLibrary"), "V7 Plain", "Blue.pal"), Path.Combine(style, "Blue.pal"))
        File.WriteAllText(Path.Combine(style, "V7 Plain.lwc"), "GENERAL {" & vbCrLf & ".\start.pag" & vbCrLf & "}" & vbCrLf)
        m_host.Kernel.ApplicationData("StyleLibrary") = Path.GetDirectoryName(style)
        Dim wizard As New FormSelectProject3(m_host.Kernel)

        Assert.Equal(DialogResult.OK, m_host.Run(wizard, Sub() TestHost.Press(wizard.panelEmptyPage)))
        Assert.Equal(New String() {"GENERAL {", ".\index.pag", "}", "LIB_FROM {", "V7 Plain.pro", "V7 Plain", "Blue", "}"},
                     File.ReadAllLines(Path.Combine(ProjectFolder("Project1"), "Project1.lwc")))
    End Sub

    <Fact>
    Public Sub TemplateGeneratorTakesTheProjectThatItMade()
        Dim wizard As New FormSelectProject3(m_host.Kernel)

        ' Press the template creator panel, then wait, asking again, until a FormTemplateCreator
        ' is on top, then stand in for its download by writing Made.lwc into its dest and calling
        ' Finish.
        Dim result = m_host.Run(wizard,
            Sub() TestHost.Press(wizard.panelTemplateCreator),
            Function() TestHost.Top(Of FormTemplateCreator)() IsNot Nothing,
            Sub()
                Dim creator = TestHost.Top(Of FormTemplateCreator)()
                Directory.CreateDirectory(creator.dest)
                File.WriteAllText(Path.Combine(creator.dest, "Made.lwc"), "GENERAL {")
                creator.Finish()
            End Sub)

        ' The wizard answers No here, not OK, yet still gives the full path of the project file
        ' the creator made under Project1.
        Assert.Equal(DialogResult.No, result)
        Assert.Equal(Path.GetFullPath(Path.Combine(ProjectFolder("Project1"), "Made.lwc")), wizard.GetProjectFilename())
    End Sub

    <Fact>
    Public Sub LegacyTemplateGoesBackRefusesATakenNameThenMakesTheProjectWithItsImages()
        ' An existing folder called Taken makes that name refused.
        Directory.CreateDirectory(ProjectFolder("Taken"))
        Dim wizard As New FormSelectProject3(m_host.Kernel)
        Dim chooserSize As Size

        ' The legacy page widens the wizard to 90% of the primary screen width (1920 gives 1728)
        ' and Cancel brings back the chooser at its former size; theme 1 with the name Taken is
        ' then refused, and the second step runs only after that box is answered.
        Dim result = m_host.Run(wizard,
            Sub()
                chooserSize = wizard.Size
                TestHost.Press(wizard.panelLegacyTemplate)
                Assert.True(wizard.m_UCCreatePage.Visible)
                Assert.Equal(CInt(Screen.PrimaryScreen.Bounds.Width * 0.9), wizard.Width)
                TestHost.Press(wizard.buttonCancel)
                Assert.False(wizard.m_UCCreatePage.Visible)
                Assert.Equal(chooserSize, wizard.Size)
                TestHost.Press(wizard.panelLegacyTemplate)
                wizard.m_UCCreatePage.ListThemes.SelectedIndex = 1
                wizard.TextProjectName.Text = "Taken"
                TestHost.Press(wizard.buttonNext)
            End Sub,
            Sub()
                wizard.TextProjectName.Text = "Project1"
                TestHost.Press(wizard.buttonNext)
            End Sub)

        Assert.Equal(DialogResult.OK, result)
        Assert.Equal(New String() {"A project of this name already exists in this folder."}, m_host.Messages)
        ' The refused attempt left nothing in Taken; the project made with theme 1 names Green and
        ' gets Images\background.png and a Temp folder.
        Assert.Empty(Directory.GetFileSystemEntries(ProjectFolder("Taken")))
        Dim folder As String = ProjectFolder("Project1")
        Assert.Contains("Green", File.ReadAllLines(Path.Combine(folder, "Project1.lwc")))
        Assert.True(File.Exists(Path.Combine(folder, "Images", "background.png")))
        Assert.True(Directory.Exists(Path.Combine(folder, "Temp")))
    End Sub

    <Fact>
    Public Sub RefusesAFolderInsideAProjectAnExistingFolderAndAnEmptyName()
        Directory.CreateDirectory(ProjectFolder("Site"))
        ' A project file with an upper-case extension still makes Site count as a project folder.
        File.WriteAllText(Path.Combine(ProjectFolder("Site"), "Site.LWC"), "")
        Directory.CreateDirectory(ProjectFolder("Taken"))
        Dim wizard As New FormSelectProject3(m_host.Kernel)

        ' Folder inside a project, then a taken name, then an empty name, then Cancel.
        Dim result = m_host.Run(wizard,
            Sub()
                wizard.TextBoxFolder.Text = ProjectFolder("Site")
                TestHost.Press(wizard.panelEmptyPage)
            End Sub,
            Sub()
                wizard.TextBoxFolder.Text = m_host.ProjectsFolder
                wizard.TextProjectName.Text = "Taken"
                TestHost.Press(wizard.panelEmptyPage)
            End Sub,
            Sub()
                wizard.TextProjectName.Text = ""
                TestHost.Press(wizard.panelEmptyPage)
            End Sub,
            Sub() TestHost.Press(wizard.buttonCancel))

        Assert.Equal(DialogResult.Cancel, result)
        ' The empty name adds no message, so only two boxes were answered, and no new folder was
        ' made beside Site and Taken.
        Assert.Equal(New String() {"This folder is inside a project. Choose a folder that holds no project.",
                                   "A project of this name already exists in this folder."}, m_host.Messages)
        Assert.Equal(New String() {"Site", "Taken"}, Directory.GetDirectories(m_host.ProjectsFolder).Select(Function(d) Path.GetFileName(d)).OrderBy(Function(n) n))
    End Sub

    <Fact>
    Public Sub DefaultNameIsTheFirstFreeAndLeavingANameOfAProjectResetsIt()
        ' The folder project1 holds no project file and differs in case, yet the default still
        ' skips it, as it skips Project2, giving Project3.
        Directory.CreateDirectory(ProjectFolder("project1"))
        Directory.CreateDirectory(ProjectFolder("Project2"))
        File.WriteAllText(Path.Combine(ProjectFolder("Project2"), "Project2.LWC"), "")
        Dim wizard As New FormSelectProject3(m_host.Kernel)
        Assert.Equal("Project3", wizard.TextProjectName.Text)

        m_host.Run(wizard,
            Sub()
                wizard.TextProjectName.Text = "Project2"
                ' Leaving the box with the name of an existing project shows the refusal and puts
                ' the default name back.
                TestHost.Raise(wizard.TextProjectName, "OnLostFocus", EventArgs.Empty)
            End Sub,
            Sub() TestHost.Press(wizard.buttonCancel))

        Assert.Equal(New String() {"A project of this name already exists in this folder."}, m_host.Messages)
        Assert.Equal("Project3", wizard.TextProjectName.Text)
    End Sub
End Class
