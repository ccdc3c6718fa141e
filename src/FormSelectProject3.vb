' Runs a modal dialog that starts a new web project in one of three ways: an empty page using the
' first V7 style, a project built by the template creator dialog, or a project built from a style
' chosen on the embedded page control. The kernel wrapper passed to the constructor supplies and
' stores the projects folder and receives the new project folder as ScnPath. The page control
' supplies the chosen style, theme, page name and palettes. m_selectedOption drives a small state
' machine: the option mouse handlers set it to 0, 1 or 2 and forward to next_MouseDown, which
' either finishes at once or, for 2, opens the page view and moves to 3 until Finish or Back.
' Callers read the outcome through DialogResult (OK for a project copied by FinishClick, No for a
' template project, Cancel when aborted) and GetProjectFilename.
Imports System.IO
Public Class FormSelectProject3

    ''' <summary>
    ''' Wizard state: 0 empty page, 1 template creator, 2 legacy panel chosen, 3 page view shown.
    ''' The hover handlers and next_MouseDown both branch on it.
    ''' </summary>
    Private m_selectedOption As Short
    Private m_ResMan As System.Resources.ResourceManager
    Private ProjectFilename As String
    Private m_kernel As LMHypKernelWrp10.CLMKernel
    Private m_loadingReg As Boolean
    ''' <summary>
    ''' Set by LegacyGeneratorBeginClick and never cleared, so its folder and title setup runs only
    ''' on the first opening of the page view, even after going Back.
    ''' </summary>
    Private m_blnInitDone As Boolean
    ''' <summary>
    ''' Read by callers through GetOnlyCopiedProject; each assignment in this class sets it to
    ''' False.
    ''' </summary>
    Private onlyCopiedProject As Boolean
    ''' <summary>
    ''' Form bounds saved when the page view enlarges the form; the Back button restores them.
    ''' </summary>
    Private oldPosition As Point
    Private oldSize As Size

    ''' <summary>
    ''' Only a panel that is not the selected option gets the hover colour, so the enter and leave
    ''' handlers never overwrite SELECTED_COLOR.
    ''' </summary>
    Private SELECTED_COLOR As Color
    Private UNSELECTED_COLOR As Color
    Private MOUSEHOVER_COLOR As Color

    Public Sub New(ByRef kern As LMHypKernelWrp10.CLMKernel)
        ' This call is required by the designer.
        InitializeComponent()

        m_kernel = kern
        ' All message and button texts below are looked up by key in this resource set from this
        ' assembly.
        m_ResMan = New System.Resources.ResourceManager("LMWebCreatorKernelRes10.strings", Me.GetType.Assembly)
        SELECTED_COLOR = Color.FromArgb(204, 228, 247)
        UNSELECTED_COLOR = Color.White
        MOUSEHOVER_COLOR = Color.FromArgb(229, 241, 251)
        m_UCCreatePage.SetKernel(m_kernel)

        ' As in LegacyGeneratorBeginClick: the stored folder ends with a backslash, and setting the
        ' text fills in the default project name.
        Dim rCurDir As String = ""
        m_kernel.GetOpenFileInitialDirectory("Path_Projects", rCurDir)
        TextBoxFolder.Text = Mid(rCurDir, 1, rCurDir.Length - 1)
    End Sub

    ''' <summary>
    ''' Picks the lowest-numbered name of the form RES_PROJECTSTR plus n, starting at 1, that no
    ''' subfolder of the chosen folder already uses, compared case-insensitively, and writes it into
    ''' TextProjectName. If the folder is missing it is created; if that fails, the ProjectDirectory
    ''' value from the kernel under the user's Documents folder is used instead and also replaces
    ''' the folder text.
    ''' </summary>
    Sub SetDefaultProjectName()
        Dim Retval As String
        Dim dirInf As DirectoryInfo
        Dim subDir() As DirectoryInfo
        Dim index As Integer = 1
        Dim ProjectIndex As Integer
        Dim Projectname As String

        dirInf = New DirectoryInfo(TextBoxFolder.Text)
        If dirInf.Exists = False Then
            Try
                dirInf.Create()
            Catch ex As Exception
                m_kernel.GetApplicationData("ProjectDirectory", Retval)

                Dim dir As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\" & Retval
                If Directory.Exists(dir) = False Then
                    Directory.CreateDirectory(dir)
                End If

                ' Assigning the text raises TextChanged, which runs this method again on the
                ' fallback folder; the outer call then carries on listing the same folder.
                TextBoxFolder.Text = dir
                dirInf = New DirectoryInfo(TextBoxFolder.Text)
            End Try
        End If

        Try
            ' If the listing fails, the message is shown and the project name is left as it was.
            subDir = dirInf.GetDirectories
        Catch ex As Exception
            MsgBox(ex.Message)
            Return
        End Try

' Each pass scans all subfolders for one candidate. A match bumps index, and Exit For leaves
' ProjectIndex at the match, so the check below restarts the scan; only a pass with no match ends
' with ProjectIndex = Length + 1. Example with prefix P and subfolders p1, x, p3: pass 1 matches
' p1 (index 2), pass 2 finds no p2 and ends, giving P2. With no subfolders the body never runs,
' ProjectIndex stays 1 and P1 is used.
sameproj:
        For ProjectIndex = 1 To subDir.Length
            Projectname = m_ResMan.GetString("RES_PROJECTSTR") + index.ToString
            Projectname = Projectname.ToLower

            If subDir(ProjectIndex - 1).Name.ToLower = Projectname Then
                index += 1
                Exit For
            End If
        Next

        If ProjectIndex - 1 <> subDir.Length Then
            GoTo sameproj
        End If

        ' Clear followed by AppendText replaces the whole text and leaves the caret at its end.
        TextProjectName.Clear()
        TextProjectName.AppendText(m_ResMan.GetString("RES_PROJECTSTR") + index.ToString)

    End Sub

    Public Function GetOnlyCopiedProject() As Boolean
        Return onlyCopiedProject
    End Function


    ''' <summary>
    ''' Every change of the folder text regenerates the default name, including the assignments in
    ''' the constructor, SetDefaultProjectName, LegacyGeneratorBeginClick and the browse button. An
    ''' emptied box is left alone.
    ''' </summary>
    Private Sub TextBoxFolder_TextChanged() Handles TextBoxFolder.TextChanged
        If TextBoxFolder.Text <> "" Then
            SetDefaultProjectName()
        End If
    End Sub

    Public Function GetProjectFilename() As String
        Return ProjectFilename
    End Function

    ''' <summary>
    ''' Creates the project for the current style. It checks the location, creates folder\name\, and
    ''' has the page control create the page and palettes there. It then writes a project file named
    ''' after the new folder by copying the style's project file with the page, export and library
    ''' entries replaced. On success it sets DialogResult OK and closes; otherwise it returns with
    ''' the dialog still open, with a message in every case except an empty name.
    ''' </summary>
    Private Sub FinishClick()
        '-- Check if a project file is up on the path

        Dim dirInf As DirectoryInfo
        Dim fInf() As FileInfo
        Dim fInfLMC() As FileInfo

        Dim srcPath As String
        Dim newProject As String
        Dim libFilename As String
        Dim PageName As Object
        Dim destPath As String

        Dim srcDir As DirectoryInfo
        Dim destDir As DirectoryInfo

        Dim fHTML As FileInfo
        Dim fPRO As FileInfo

        dirInf = New DirectoryInfo(TextBoxFolder.Text)
        ' Walks from the chosen folder up through each parent to the root; a .LWC or .LMC file in
        ' any of them refuses the new project. Parent returns Nothing at the root, which ends the
        ' loop.
        While Not dirInf Is Nothing
            fInf = dirInf.GetFiles("*.LWC")
            If fInf Is Nothing Then Return
            fInfLMC = dirInf.GetFiles("*.LMC")
            If fInfLMC Is Nothing Then Return

            If fInf.Length > 0 Or fInfLMC.Length > 0 Then
                MsgBox(m_ResMan.GetString("RES_LWC_INPATH"), _
                        MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, _
                        m_ResMan.GetString("RES_ERROR"))
                Return
            End If

            dirInf = dirInf.Parent
        End While

        If TextProjectName.Text = "" Then
            Exit Sub
        End If

        Dim ui As UCCreatePage.LibStyle
        Dim ut As UCCreatePage.LibTheme

        ui = m_UCCreatePage.GetCurrentStyle
        ut = m_UCCreatePage.GetCurrentTheme

        ' The style's file is both the template copied into the new project file and the anchor
        ' for srcPath, whose folder is checked below for a single project file.
        fHTML = New FileInfo(ui.Filename)
        srcPath = fHTML.DirectoryName + "\"

        destPath = TextBoxFolder.Text + "\" + TextProjectName.Text + "\"
        If Directory.Exists(TextBoxFolder.Text + "\" + TextProjectName.Text) Then
            MsgBox(m_ResMan.GetString("RES_PROJECT_ALREADY_EXIST"), _
                        MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, _
                        m_ResMan.GetString("RES_ERROR"))
            Return
        End If

        If Not File.Exists(ui.Filename) Then
            MsgBox(m_ResMan.GetString("RES_PROJECT_SRC_NOTFOUND"), _
                        MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, _
                        m_ResMan.GetString("RES_ERROR"))
            Return
        End If

        Directory.CreateDirectory(destPath)
        If Not Directory.Exists(destPath) Then
            MsgBox(m_ResMan.GetString("RES_ERROR_CREATE_FOLDER"), _
                                   MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, _
                                   m_ResMan.GetString("RES_ERROR"))
            Return
        End If

        ' The destination folder already exists at this point, so the check below removes it
        ' again before returning.
        srcDir = New DirectoryInfo(srcPath)
        fInf = srcDir.GetFiles("*.lwc")
        fInfLMC = srcDir.GetFiles("*.lmc")

        ' More than one .lwc, or more than one .lmc, beside the style file is refused. Nothing has
        ' been written into the new folder yet, so the non-recursive Delete can remove it.
        If fInf.Length > 1 Or fInfLMC.Length > 1 Then
            MsgBox(m_ResMan.GetString("RES_TO_MUCH_PROJECT"), _
                                   MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, _
                                   m_ResMan.GetString("RES_ERROR"))
            Directory.Delete(destPath)
            Return
        End If


        ' ScnPath points at the new folder before the page control runs its steps in this order:
        ' create the page, save the palette, copy palettes, store the palette in the page.
        m_kernel.ScnPath = destPath
        PageName = m_UCCreatePage.CreatePage
        m_UCCreatePage.SavePalette()
        m_UCCreatePage.CopyPalettes()
        m_UCCreatePage.SavePaletteToPage(PageName)
        libFilename = ui.Filename

        destDir = New DirectoryInfo(destPath)
        ' destDir.Name is the last folder segment despite the trailing backslash, so project P1 in
        ' Sites gives Sites\P1\P1.lwc, or P1.lmc when the kernel reports the jQuery Mobile
        ' version.
        newProject = destPath + destDir.Name
        If m_kernel.isjQueryMobileVersion Then
            newProject += ".lmc"
        Else
            newProject += ".lwc"
        End If

        ProjectFilename = newProject

        Dim prjReader As StreamReader
        Dim prjWriter As StreamWriter

        Dim line As String
        Dim libFromFound As Boolean

        ' Both streams use UTF-8, and the writer replaces any existing file of that name because
        ' append is False.
        prjReader = New StreamReader(libFilename, System.Text.Encoding.UTF8)
        prjWriter = New StreamWriter(newProject, False, System.Text.Encoding.UTF8)

        libFromFound = False
        ' Copies the template line by line with three rewrites. The line after GENERAL { becomes
        ' .\ plus the page name, the line after EXPORTHTML { becomes index.html, and a LIB_FROM
        ' block gets the style's library file name, description and theme, with its original body
        ' skipped up to the first line that is exactly }.
        While Not prjReader.EndOfStream
            line = prjReader.ReadLine
            If line.StartsWith("GENERAL {") Then
                prjWriter.Write(line + vbNewLine)
                line = prjReader.ReadLine

                ' PageName now holds the trimmed page name box text plus .pag, replacing the value
                ' CreatePage returned; for example "home " is written as .\home.pag.
                PageName = m_UCCreatePage.TextPageName.Text.Trim + ".pag"
                prjWriter.Write(".\" + PageName + vbNewLine)

            ElseIf line.StartsWith("EXPORTHTML {") Then
                prjWriter.Write(line + vbNewLine)
                line = prjReader.ReadLine

                prjWriter.Write("index.html" + vbNewLine)

            Else
                prjWriter.Write(line + vbNewLine)
                If line.StartsWith("LIB_FROM") Then
                    libFromFound = True
                    ' Only the library's file name is written, without its folder.
                    fPRO = New FileInfo(ui.LibFilename)
                    prjWriter.Write(fPRO.Name + vbNewLine)
                    prjWriter.Write(ui.Description + vbNewLine)
                    prjWriter.Write(ut.Theme + vbNewLine)
                    prjWriter.Write("}" + vbNewLine)

                    While Not prjReader.EndOfStream
                        line = prjReader.ReadLine
                        If line = "}" Then
                            Exit While
                        End If
                    End While
                End If
            End If
        End While

        ' With no LIB_FROM block in the source, one is appended, written as the loop above writes it.
        If libFromFound = False Then
            fPRO = New FileInfo(ui.LibFilename)
            prjWriter.Write("LIB_FROM {" + vbNewLine)
            prjWriter.Write(fPRO.Name + vbNewLine)
            prjWriter.Write(ui.Description + vbNewLine)
            prjWriter.Write(ut.Theme + vbNewLine)
            prjWriter.Write("}" + vbNewLine)
        End If
        prjReader.Close()
        prjWriter.Close()

        onlyCopiedProject = False
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Hands project creation to FormTemplateCreator, passing folder\name as destination along with
    ''' the kernel. After a run that was not cancelled, the first .lwc file in that folder becomes
    ''' the project and DialogResult is No, so callers can tell it from FinishClick's OK. A missing
    ''' folder or no .lwc file throws inside the Try, shows the message and ends as Cancel.
    ''' </summary>
    Private Sub TemplateGeneratorClick()
        If Directory.Exists(TextBoxFolder.Text + "\" + TextProjectName.Text) Then
            MsgBox(m_ResMan.GetString("RES_PROJECT_ALREADY_EXIST"), _
                        MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, _
                        m_ResMan.GetString("RES_ERROR"))
            Return
        End If
        Dim form As New FormTemplateCreator
        form.dest = TextBoxFolder.Text + "\" + TextProjectName.Text
        form.kern = m_kernel
        form.ShowDialog()

        If form.DialogResult = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        Dim destPath As String
        Dim destDir As DirectoryInfo

        destPath = TextBoxFolder.Text + "\" + TextProjectName.Text + "\"
        ' ScnPath is set before the lookup, so the kernel points at the new folder even when the
        ' lookup then fails.
        m_kernel.ScnPath = destPath

        destDir = New DirectoryInfo(destPath)
        Try
            Dim fInf() As FileInfo = destDir.GetFiles("*.lwc")
            ProjectFilename = fInf.First.FullName
            onlyCopiedProject = False
            DialogResult = Windows.Forms.DialogResult.No
        Catch ex As Exception
            MsgBox(ex.Message)
            DialogResult = Windows.Forms.DialogResult.Cancel
        End Try
        Me.Close()
        Return
    End Sub

    ''' <summary>
    ''' Prepares the page view on first use. It reloads the stored projects folder, which resets the
    ''' default name through TextChanged, and copies this form's title label into the page control's
    ''' title box. The loop forces 101 repaints before next_MouseDown hides the option panels.
    ''' </summary>
    Private Sub LegacyGeneratorBeginClick()
        If m_blnInitDone Then Return

        Dim rCurDir As String
        Dim i As Integer

        m_kernel.GetOpenFileInitialDirectory("Path_Projects", rCurDir)
        TextBoxFolder.Text = Mid(rCurDir, 1, rCurDir.Length - 1)
        m_UCCreatePage.TextTitle.Text = LabelTitle.Text
        m_blnInitDone = True
        For i = 0 To 100
            Me.Update()
        Next
    End Sub

    Private Sub LegacyGeneratorFinishClick()
        ' FinishClick sets OK only once it has made the project; otherwise no images are copied.
        ' A missing Images folder throws here and is not caught.
        FinishClick()
        If DialogResult <> Windows.Forms.DialogResult.OK Then Return

        ' Images are copied only for styles whose description starts with V7. Every file in the
        ' Images folder beside the style file goes to the project's Images folder, created first,
        ' and an empty Temp folder is added. CopyTo with overwrite False throws if a file of that
        ' name already exists there.
        If m_UCCreatePage.GetCurrentStyle.Description.StartsWith("V7") Then
            Dim fHTML As FileInfo
            Dim imageFiles() As FileInfo
            Dim ui As UCCreatePage.LibStyle = m_UCCreatePage.GetCurrentStyle
            fHTML = New FileInfo(ui.Filename)
            Dim srcPath As String = fHTML.DirectoryName + "\Images"
            Dim srcDir As New DirectoryInfo(srcPath)
            If Not srcDir.Exists Then
                Throw New DirectoryNotFoundException("Source directory does not exist or could not be found: " + srcPath)
            End If
            imageFiles = srcDir.GetFiles()
            Dim destPath As String
            destPath = Directory.CreateDirectory(TextBoxFolder.Text + "\" + TextProjectName.Text + "\Images").FullName
            For Each imageFile As FileInfo In imageFiles
                imageFile.CopyTo(destPath + "\" + imageFile.Name, False)
            Next
            Directory.CreateDirectory(TextBoxFolder.Text + "\" + TextProjectName.Text + "\Temp")
        End If
    End Sub

    Private Sub BrowseButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buttonBrowse.Click
        Dim actpath As String
        Dim pos As Integer

        FolderBrowserDialog1.SelectedPath = TextBoxFolder.Text
        FolderBrowserDialog1.ShowDialog(Me)
        If FolderBrowserDialog1.SelectedPath = "" Then Exit Sub

        ' Setting the folder raises TextChanged, so TextProjectName already holds the new default
        ' name when actpath is built below.
        TextBoxFolder.Text = FolderBrowserDialog1.SelectedPath

        ' actpath reduces to the chosen folder with one trailing backslash, the form the
        ' constructor expects since it strips one last character. Sites plus P1 gives Sites\P1\,
        ' then Sites\P1, and the cut after the last backslash leaves Sites\.
        actpath = TextBoxFolder.Text + "\" + TextProjectName.Text + "\"
        actpath = Mid(actpath, 1, actpath.Length - 1)
        pos = InStrRev(actpath, "\")
        actpath = Mid(actpath, 1, pos)
        m_kernel.SetOpenFileInitialDirectory("Path_Projects", actpath)
    End Sub

#Region "MOUSEEVENTS"
    ''' <summary>
    ''' Choosing the empty page selects the first item of the V7 style list, which must hold at
    ''' least one item. It then calls next_MouseDown, so a single press already runs FinishClick
    ''' with that style.
    ''' </summary>
    Private Sub empty_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles panelEmptyPage.MouseDown, IconEmpty.MouseDown, LabelEmptyText.MouseDown
        panelEmptyPage.BorderStyle = BorderStyle.Fixed3D
        panelEmptyPage.BackColor = SELECTED_COLOR

        panelTemplateCreator.BorderStyle = BorderStyle.FixedSingle
        panelTemplateCreator.BackColor = UNSELECTED_COLOR

        panelLegacyTemplate.BorderStyle = BorderStyle.FixedSingle
        panelLegacyTemplate.BackColor = UNSELECTED_COLOR


        buttonNext.Enabled = True
        buttonNext.Text = m_ResMan.GetString("RES_BUTTON_FINISH")


        m_UCCreatePage.RadioStyleV7.Checked = True
        m_UCCreatePage.RadioStyleV6.Checked = False
        m_UCCreatePage.RadioStyleV5.Checked = False
        m_UCCreatePage.RadioStyleVx.Checked = False
        m_UCCreatePage.ListViewStyleV7.Items(0).Selected = True


        m_selectedOption = 0

        next_MouseDown(sender, e)
    End Sub

    Private Sub empty_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles panelEmptyPage.MouseEnter, LabelEmptyText.MouseEnter, IconEmpty.MouseEnter
        If m_selectedOption <> 0 Then
            panelEmptyPage.BackColor = MOUSEHOVER_COLOR
        End If
    End Sub

    Private Sub empty_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles panelEmptyPage.MouseLeave, LabelEmptyText.MouseLeave, IconEmpty.MouseLeave
        If m_selectedOption <> 0 Then
            panelEmptyPage.BackColor = UNSELECTED_COLOR
        End If
    End Sub

    ''' <summary>
    ''' Same pattern with option 1: the press goes straight on to TemplateGeneratorClick.
    ''' </summary>
    Private Sub template_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles panelTemplateCreator.MouseDown, LabelTemplateText.MouseDown, LabelTemplateNEW.MouseDown, IconTemplate.MouseDown
        panelTemplateCreator.BorderStyle = BorderStyle.Fixed3D
        panelTemplateCreator.BackColor = SELECTED_COLOR

        panelEmptyPage.BorderStyle = BorderStyle.FixedSingle
        panelEmptyPage.BackColor = UNSELECTED_COLOR

        panelLegacyTemplate.BorderStyle = BorderStyle.FixedSingle
        panelLegacyTemplate.BackColor = UNSELECTED_COLOR

        buttonNext.Enabled = True
        buttonNext.Text = m_ResMan.GetString("RES_BUTTON_NEXT")

        m_selectedOption = 1

        next_MouseDown(sender, e)
    End Sub

    Private Sub template_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles panelTemplateCreator.MouseEnter, LabelTemplateText.MouseEnter, LabelTemplateNEW.MouseEnter, IconTemplate.MouseEnter
        If m_selectedOption <> 1 Then
            panelTemplateCreator.BackColor = MOUSEHOVER_COLOR
        End If
    End Sub

    Private Sub template_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles panelTemplateCreator.MouseLeave, LabelTemplateText.MouseLeave, LabelTemplateNEW.MouseLeave, IconTemplate.MouseLeave
        If m_selectedOption <> 1 Then
            panelTemplateCreator.BackColor = UNSELECTED_COLOR
        End If
    End Sub

    ''' <summary>
    ''' Pressing the legacy panel or any of its labels, icons and sub-panels selects option 2, and
    ''' next_MouseDown then opens the page view at once.
    ''' </summary>
    Private Sub legacy_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles panelLegacyTemplate.MouseDown, labelWC7Text.MouseDown, LabelWC6Text.MouseDown, LabelWC5Text.MouseDown, LabelWC4Text.MouseDown, labelLegacyText.MouseDown, PanelWC7.MouseDown, IconWC7.MouseDown, PanelWC6.MouseDown, IconWC6.MouseDown, PanelWC5.MouseDown, IconWC5.MouseDown, PanelWC4.MouseDown, IconWC4.MouseDown

        panelLegacyTemplate.BorderStyle = BorderStyle.Fixed3D
        panelLegacyTemplate.BackColor = SELECTED_COLOR

        panelEmptyPage.BorderStyle = BorderStyle.FixedSingle
        panelEmptyPage.BackColor = UNSELECTED_COLOR

        panelTemplateCreator.BorderStyle = BorderStyle.FixedSingle
        panelTemplateCreator.BackColor = UNSELECTED_COLOR

        buttonNext.Enabled = True
        buttonNext.Text = m_ResMan.GetString("RES_BUTTON_NEXT")

        m_selectedOption = 2

        next_MouseDown(sender, e)
    End Sub

    Private Sub legacy_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles panelLegacyTemplate.MouseEnter, labelWC7Text.MouseEnter, LabelWC6Text.MouseEnter, LabelWC5Text.MouseEnter, LabelWC4Text.MouseEnter, labelLegacyText.MouseEnter, PanelWC7.MouseEnter, IconWC7.MouseEnter, PanelWC6.MouseEnter, IconWC6.MouseEnter, PanelWC5.MouseEnter, IconWC5.MouseEnter, PanelWC4.MouseEnter, IconWC4.MouseEnter
        If m_selectedOption <> 2 Then
            panelLegacyTemplate.BackColor = MOUSEHOVER_COLOR
        End If
    End Sub

    Private Sub legacy_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles panelLegacyTemplate.MouseLeave, labelWC7Text.MouseLeave, LabelWC6Text.MouseLeave, LabelWC5Text.MouseLeave, LabelWC4Text.MouseLeave, labelLegacyText.MouseLeave, PanelWC7.MouseLeave, IconWC7.MouseLeave, PanelWC6.MouseLeave, IconWC6.MouseLeave, PanelWC5.MouseLeave, IconWC5.MouseLeave, PanelWC4.MouseLeave, IconWC4.MouseLeave
        If m_selectedOption <> 2 Then
            panelLegacyTemplate.BackColor = UNSELECTED_COLOR
        End If
    End Sub

    ''' <summary>
    ''' Dispatcher for the Next/Finish button, every option double-click and the option presses
    ''' above, branching on m_selectedOption. Option 2 is the one step that does not finish: it
    ''' shows the page control, relabels the buttons Finish and Back and advances to 3, so the next
    ''' button press runs LegacyGeneratorFinishClick.
    ''' </summary>
    Private Sub next_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles panelEmptyPage.MouseDoubleClick, panelTemplateCreator.MouseDoubleClick, panelLegacyTemplate.MouseDoubleClick, LabelEmptyText.MouseDoubleClick, LabelTemplateText.MouseDoubleClick, labelLegacyText.MouseDoubleClick, labelWC7Text.MouseDoubleClick, LabelTemplateNEW.MouseDoubleClick, LabelWC6Text.MouseDoubleClick, LabelWC5Text.MouseDoubleClick, LabelWC4Text.MouseDoubleClick, IconEmpty.MouseDoubleClick, IconTemplate.MouseDoubleClick, IconWC7.MouseDoubleClick, IconWC6.MouseDoubleClick, IconWC5.MouseDoubleClick, IconWC4.MouseDoubleClick, PanelWC4.MouseDoubleClick, PanelWC5.MouseDoubleClick, PanelWC6.MouseDoubleClick, PanelWC7.MouseDoubleClick, buttonNext.MouseDown
        If m_selectedOption = 0 Then
            FinishClick()

        ElseIf m_selectedOption = 1 Then
            TemplateGeneratorClick()

        ElseIf m_selectedOption = 2 Then
            LegacyGeneratorBeginClick()
            buttonNext.Text = m_ResMan.GetString("RES_BUTTON_FINISH")
            buttonCancel.Text = m_ResMan.GetString("RES_BUTTON_BACK")
            panelEmptyPage.Visible = False
            panelTemplateCreator.Visible = False
            panelLegacyTemplate.Visible = False
            m_UCCreatePage.Visible = True

            m_selectedOption = 3
            ' save old state which is restored when going back
            oldSize = Me.Size
            oldPosition = Me.Location
            ' The page view takes 90 percent of the primary screen at its top-left corner, for
            ' example 1728 x 972 on a 1920 x 1080 screen; Back restores the bounds saved just
            ' above.
            Me.Width = CInt(Windows.Forms.Screen.PrimaryScreen.Bounds.Width * 0.9)
            Me.Height = CInt(Windows.Forms.Screen.PrimaryScreen.Bounds.Height * 0.9)
            Me.Location = New System.Drawing.Point(0, 0)
        ElseIf m_selectedOption = 3 Then
            LegacyGeneratorFinishClick()
        End If
    End Sub

    ''' <summary>
    ''' In the page view this acts as Back: it restores the option panels, button texts and saved
    ''' bounds, and returns to state 2, leaving the legacy panel coloured as selected. In any other
    ''' state it cancels the dialog.
    ''' </summary>
    Private Sub cancelbutton_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles buttonCancel.MouseDown
        If m_selectedOption = 3 Then
            panelEmptyPage.Visible = True
            panelTemplateCreator.Visible = True
            panelLegacyTemplate.Visible = True
            m_UCCreatePage.Visible = False
            m_selectedOption = 2
            buttonNext.Text = m_ResMan.GetString("RES_BUTTON_NEXT")
            buttonCancel.Text = m_ResMan.GetString("RES_BUTTON_CANCEL")
            Me.Location = oldPosition
            Me.Size = oldSize
        Else 'Cancel
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' The page control's cleanup runs whenever the form closes, whatever DialogResult it ended
    ''' with.
    ''' </summary>
    Private Sub FormSelectProject3_Closed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Closed
        m_UCCreatePage.UCDispose()
    End Sub

    ''' <summary>
    ''' Checks folder\name when the name box loses focus. If that folder already holds a .LWC or
    ''' .LMC file, the user is warned and the name is reset to the next free default. An existing
    ''' folder without project files passes here; FinishClick and TemplateGeneratorClick refuse any
    ''' existing folder.
    ''' </summary>
    Private Sub TextProjectName_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextProjectName.LostFocus
        Dim di As DirectoryInfo
        Dim fi() As FileInfo
        Dim fInfLMC() As FileInfo

        di = New DirectoryInfo(TextBoxFolder.Text + "\" + TextProjectName.Text)
        If di.Exists Then
            fi = di.GetFiles("*.LWC")
            fInfLMC = di.GetFiles("*.LMC")

            If fi.Length > 0 Or fInfLMC.Length > 0 Then
                MsgBox(m_ResMan.GetString("RES_PROJECT_ALREADY_EXIST"), _
                       MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, _
                       m_ResMan.GetString("RES_ERROR"))
                SetDefaultProjectName()
            ElseIf fi Is Nothing Then
                Return
            End If
        End If
    End Sub

    Private Sub Label7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label7.Click

    End Sub
End Class
