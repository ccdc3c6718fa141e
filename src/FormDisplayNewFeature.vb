' Offers a button that opens the template creator on a newly named project folder. When that
' dialog is not cancelled, the button's handler points the kernel at the folder, exposes the first
' matching project file through ProjectFileName and sets DialogResult to OK. GetNewProjectPath
' chooses the folder name under the kernel's projects directory.
Imports System.IO
Imports System.Windows.Forms
Imports LMHypKernelWrp10
Imports System.Resources

Public Class FormDisplayNewFeature
    Private m_kernel As CLMKernel = Nothing
    Private m_ResMan As New ResourceManager("LMWebCreatorKernelRes10.strings", Me.GetType().Assembly)

    Public ProjectFileName As String

    Public Sub New(ByVal kernel As CLMKernel)

        ' Cet appel est requis par le concepteur.
        InitializeComponent()


        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        m_kernel = kernel

    End Sub

    Protected Function GetNewProjectPath() As String
        Dim sScnPath As String
        m_kernel.GetOpenFileInitialDirectory("Path_Projects", sScnPath)
        Dim scnDirInfo As New DirectoryInfo(sScnPath)
        Dim aProjectsDirInfo() As DirectoryInfo = Nothing
        Try
            aProjectsDirInfo = scnDirInfo.GetDirectories
        Catch ex As Exception
            ' If listing fails, the message is shown and the directory is treated as having no
            ' subfolders.
            MsgBox(ex.Message)
        End Try
        If aProjectsDirInfo Is Nothing Then
            aProjectsDirInfo = New DirectoryInfo() {}
        End If

        ' Tries the resource prefix followed by 1, 2, 3 and so on, compared in lower case,
        ' rescanning every folder after each hit. When the For loop ends without Exit For, i is
        ' Length + 1, which ends the search. Example: with a prefix of Proj and folders proj1 and
        ' PROJ2, 1 and 2 match, 3 does not, and Proj3 is returned.
        Dim iProjectNumber As Integer = 1
        Do
            Dim sProjectName As String = (m_ResMan.GetString("RES_PROJECTSTR") + iProjectNumber.ToString()).ToLower()
            Dim i As Integer
            For i = 1 To aProjectsDirInfo.Length
                If (aProjectsDirInfo(i - 1).Name.ToLower() = sProjectName) Then
                    iProjectNumber += 1
                    Exit For
                End If
            Next i

            If (i - 1) = aProjectsDirInfo.Length Then
                Exit Do
            End If
        Loop
        Dim oProjectPath = m_ResMan.GetString("RES_PROJECTSTR") + iProjectNumber.ToString()
        Return Path.Combine(sScnPath, oProjectPath)

    End Function

    Private Sub ShowTemplateCreatorButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowTemplateCreatorButton.Click
        Me.Close()

        Dim oTemplateCreatorPath = GetNewProjectPath()

        Dim ftc = New FormTemplateCreator()
        ftc.dest = oTemplateCreatorPath
        ftc.kern = m_kernel

        ftc.ShowDialog()

        If (ftc.DialogResult = DialogResult.Cancel) Then
            Return
        End If

        m_kernel.ScnPath = oTemplateCreatorPath
        ' FirstOrDefault yields Nothing when no file matches the *.l*c pattern.
        ProjectFileName = Directory.GetFiles(oTemplateCreatorPath, "*.l*c").FirstOrDefault()
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
