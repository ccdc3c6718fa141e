Imports System.IO
Imports LMHypKernelWrp10

''' <summary>
''' The style page of the new-project dialog. The styles are the sub-folders of the kernel's style
''' library. A folder's name is the style's description, and its start gives the family: V7, V6,
''' V5, any other is Vx. A style folder holds its project file (.lwc, or .lmc for the mobile
''' version), its library file (.pro), one palette file (.pal) for each theme and, for V7 styles,
''' an Images folder.
''' </summary>
Public Class UCCreatePage

    Public Class LibStyle
        Public Filename As String
        Public LibFilename As String
        Public Description As String
        Public Folder As String
    End Class

    Public Class LibTheme
        Public Theme As String
        Public Filename As String

        Public Overrides Function ToString() As String
            Return Theme
        End Function
    End Class

    ' The name that the chosen theme's palette takes in the new project.
    Public Const PALETTE_FILENAME As String = "palette.pal"

    Private m_kernel As CLMKernel
    Private m_styles As New List(Of LibStyle)

    ''' <summary>
    ''' Keeps the kernel and loads the styles of its library (application data "StyleLibrary").
    ''' </summary>
    Public Sub SetKernel(ByVal kernel As CLMKernel)
        m_kernel = kernel
        Dim library As String = ""
        m_kernel.GetApplicationData("StyleLibrary", library)
        Dim projectExtension As String = If(m_kernel.isjQueryMobileVersion, ".lmc", ".lwc")
        m_styles.Clear()
        If library <> "" AndAlso Directory.Exists(library) Then
            For Each folder As DirectoryInfo In New DirectoryInfo(library).GetDirectories().OrderBy(Function(d) d.Name)
                Dim style As New LibStyle
                style.Folder = folder.FullName
                style.Description = folder.Name
                style.Filename = FirstFile(folder, "*" & projectExtension, folder.Name & projectExtension)
                style.LibFilename = FirstFile(folder, "*.pro", folder.Name & ".pro")
                m_styles.Add(style)
            Next
        End If
        FillStyles()
    End Sub

    Private Function FirstFile(ByVal folder As DirectoryInfo, ByVal pattern As String, ByVal defaultName As String) As String
        Dim found As FileInfo = folder.GetFiles(pattern).FirstOrDefault()
        If found Is Nothing Then Return Path.Combine(folder.FullName, defaultName)
        Return found.FullName
    End Function

    Private Function GetFamily(ByVal description As String) As String
        For Each family As String In New String() {"V7", "V6", "V5"}
            If description.StartsWith(family) Then Return family
        Next
        Return "Vx"
    End Function

    Private Function GetCheckedFamily() As String
        If RadioStyleV6.Checked Then Return "V6"
        If RadioStyleV5.Checked Then Return "V5"
        If RadioStyleVx.Checked Then Return "Vx"
        Return "V7"
    End Function

    ' Lists the styles of the checked family, the first one chosen.
    Private Sub FillStyles()
        ListViewStyleV7.Items.Clear()
        For Each style As LibStyle In m_styles
            If GetFamily(style.Description) = GetCheckedFamily() Then
                ListViewStyleV7.Items.Add(New ListViewItem(style.Description) With {.Tag = style})
            End If
        Next
        If ListViewStyleV7.Items.Count > 0 Then ListViewStyleV7.Items(0).Selected = True
        FillThemes()
    End Sub

    ' Lists the chosen style's themes, the first one chosen.
    Private Sub FillThemes()
        ListThemes.Items.Clear()
        Dim style As LibStyle = GetCurrentStyle()
        If style Is Nothing Then Return
        For Each palette As FileInfo In New DirectoryInfo(style.Folder).GetFiles("*.pal").OrderBy(Function(f) f.Name)
            ListThemes.Items.Add(New LibTheme With {.Theme = Path.GetFileNameWithoutExtension(palette.Name), .Filename = palette.FullName})
        Next
        If ListThemes.Items.Count > 0 Then ListThemes.SelectedIndex = 0
    End Sub

    Private Sub RadioStyle_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadioStyleV7.CheckedChanged, RadioStyleV6.CheckedChanged, RadioStyleV5.CheckedChanged, RadioStyleVx.CheckedChanged
        If CType(sender, RadioButton).Checked Then FillStyles()
    End Sub

    Private Sub ListViewStyleV7_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ListViewStyleV7.SelectedIndexChanged
        If Not (GetCurrentStyle() Is Nothing) Then FillThemes()
    End Sub

    Public Function GetCurrentStyle() As LibStyle
        For Each item As ListViewItem In ListViewStyleV7.Items
            If item.Selected Then Return item.Tag
        Next
        Return Nothing
    End Function

    Public Function GetCurrentTheme() As LibTheme
        Return ListThemes.SelectedItem
    End Function

    ''' <summary>
    ''' Has the kernel make the project's first page, TextPageName.pag in its ScnPath, titled
    ''' TextTitle.
    ''' </summary>
    Public Function CreatePage() As LMHypPageWRP10.CLMPage
        Dim page As LMHypPageWRP10.CLMPage = Nothing
        m_kernel.CreatePage(TextPageName.Text.Trim, TextTitle.Text, page)
        Return page
    End Function

    ''' <summary>
    ''' Writes the chosen theme's palette into the new project, as PALETTE_FILENAME.
    ''' </summary>
    Public Sub SavePalette()
        File.Copy(GetCurrentTheme.Filename, m_kernel.ScnPath & PALETTE_FILENAME, True)
    End Sub

    ''' <summary>
    ''' Copies all the palettes of the chosen style into the new project.
    ''' </summary>
    Public Sub CopyPalettes()
        For Each palette As FileInfo In New DirectoryInfo(GetCurrentStyle.Folder).GetFiles("*.pal")
            palette.CopyTo(m_kernel.ScnPath & palette.Name, True)
        Next
    End Sub

    Public Sub SavePaletteToPage(ByVal page As LMHypPageWRP10.CLMPage)
        m_kernel.SetPagePalette(page, PALETTE_FILENAME)
    End Sub

    ''' <summary>
    ''' Releases the loaded styles.
    ''' </summary>
    Public Sub UCDispose()
        m_styles.Clear()
    End Sub
End Class
