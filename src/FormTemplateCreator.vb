Imports System.ComponentModel
Imports System.Net
Imports LitJson
Imports LMHypKernelWrp10
Imports LMHypAppWRP10


''' <summary>
''' Hosts a web browser on the template creator page. Because the form is the browser's
''' ObjectForScripting, page script can call its public methods (WebPageLoading, WebPageLoaded,
''' Generate, Cancel, Finish). Generate downloads a template and extracts it into dest.
''' </summary>
Public Class FormTemplateCreator
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lets updateProgressBar be marshalled through Invoke when download progress arrives off the
    ''' UI thread.
    ''' </summary>
    Private Delegate Sub updateProgressBarDelegate(ByVal progress As Integer)

    ''' <summary>
    ''' Target folder for the extracted template. Load records whether it already exists, so it must
    ''' hold its final value before the form is shown.
    ''' </summary>
    Public dest As String = "CHANGEME"

    Public model As String = ""
    ''' <summary>
    ''' Read in GetPageLink for the application language and licence, so it must be set before Load.
    ''' </summary>
    Public kern as CLMKernel
    ' A folder that was there when the form opened is not deleted when it closes.
    Private m_destExisted As Boolean

    ''' <summary>
    ''' Localized status and error strings used throughout the form.
    ''' </summary>
    Dim m_ResMan As New Resources.ResourceManager("LMWebCreatorKernelRes10.strings", Me.GetType.Assembly)

    ''' <summary>
    ''' The base address comes from the TemplateCreatorURL setting. With GetDownloadPath,
    ''' "upload/download/" is appended, and Generate uses that longer prefix to accept or refuse
    ''' download links.
    ''' </summary>
    Public Shared Function GetTemplateCreatorURL(Optional GetDownloadPath as Boolean = False) as String
        Dim url as String = My.Settings.TemplateCreatorURL
        if(GetDownloadPath) then
            url &= "upload/download/"
        End if
        Return url
    End Function

    ''' <summary>
    ''' Builds base URL, language and "/Template/Edit/1/", then adds the licence serial when the
    ''' licence is valid, or a demo flag otherwise, plus a version parameter. With language "fr-FR"
    ''' and no valid licence, the result is base + "fr/Template/Edit/1/?demo&amp;vers=…".
    ''' </summary>
    private function GetPageLink()
        dim language as String = ""
        kern.GetAppliactionLanguage(language)
        dim licence as CLMLicence = LMWebCreatorKernelRes10.GetLicence(kern)
        Dim url = GetTemplateCreatorURL
        ' Only the text before the first dash is kept, so "fr-FR" becomes "fr".
        if(language.Contains("-")) Then
            language = language.Split("-")(0)
        End If
        url += language
        url += "/Template/Edit/1/"
        If(licence.isValid)
            url += "?serial=" + licence.GetSerialNumber
        Else
            url += "?demo"
        End If

        url += "&vers=7.2.0.8"
        Return url

    End function

    ''' <summary>
    ''' Records whether dest exists before a download can create it, which decides the cleanup on
    ''' close. It then exposes the form to page script and starts navigation with the progress panel
    ''' showing.
    ''' </summary>
    Private Sub FormTemplateCreator_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        m_destExisted = System.IO.Directory.Exists(dest)
        TCBrowser.ObjectForScripting = Me
        TCBrowser.ScriptErrorsSuppressed = true
        TCBrowser.Navigate(GetPageLink())
        WebPageLoading
    End Sub
    
    ''' <summary>
    ''' Maximizes the form, shows a marquee bar with the "reaching" message and centres the panel
    ''' within the form's current size.
    ''' </summary>
    Public Sub WebPageLoading()

        Me.WindowState = FormWindowState.Maximized
        ProgressBar1.Style = ProgressBarStyle.Marquee
        Label1.Text = m_ResMan.GetString("RES_REACHING_TEMPLATECREATOR")
        ProgressBar1.Minimum = 0
        ProgressBar1.Value = 0
        ProgressBar1.Maximum = 100

        progressPanel.Visible = True
        Label1.Visible = True

        ' Centring example: a form 800 wide with a panel 200 wide gives Left = 400 - 100 = 300.
        progressPanel.Left = Me.Size.Width / 2 - progressPanel.Size.Width / 2
        progressPanel.Top = Me.Size.Height / 2 - progressPanel.Size.Height / 2

    End Sub

    ''' <summary>
    ''' Hides the progress panel; no code in this form calls it, so it is left to page script.
    ''' </summary>
    Public Sub WebPageLoaded
        progressPanel.Visible = False
        Label1.Visible = False
    End Sub

    Public Sub Generate(Byval json as String)
        try
            Dim wd As WebDownloader = New WebDownloader()

            ' This local model hides the public string field of the same name.
            Dim model As JsonData = JsonMapper.ToObject( json )

            Dim url As String = "http://" + model("Download_url").ToString()
            ' Only a template from the template creator's own download folder is fetched.
            If Not url.StartsWith(GetTemplateCreatorURL(True)) Then
                Throw New Exception(m_ResMan.GetString("RES_DOWNLOAD_NOT_ALLOWED") & url)
            End If

            Me.ProgressBar1.Minimum = 0
            Me.ProgressBar1.Value = 0
            Me.ProgressBar1.Maximum = 100
            ' Continuous style so the percentages reported by downloadUpdatedCallback are visible.
            Me.ProgressBar1.Style = ProgressBarStyle.Continuous
            Me.Label1.Visible = True
            Me.Label1.Text = m_ResMan.GetString("RES_DOWNLOAD_IN_PROGRESS")

            Me.progressPanel.Visible = True
            Me.progressPanel.Left = Me.Size.Width / 2 - Me.progressPanel.Size.Width / 2
            Me.progressPanel.Top = Me.Size.Height / 2 - Me.progressPanel.Size.Height / 2

            ' Returns without waiting; all further UI changes happen in the callbacks.
            wd.DownloadAndExtractAsync(url, dest, AddressOf Extract, AddressOf downloadUpdatedCallback, AddressOf downloadFinishedCallBack)

        Catch ex As Exception
            MsgBox(ex.Message)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Fills the bar once the download completes; an error here is shown and the form is closed.
    ''' </summary>
    Private Sub downloadFinishedCallBack(ByVal sender As System.Object, ByVal e As AsyncCompletedEventArgs)
        Try
            Me.ProgressBar1.Value = 100
        Catch ex As Exception
            MsgBox(ex.Message)
            Me.Close()
        End Try
    End Sub
    ''' <summary>
    ''' If raising the bar to the reported percentage throws, the bar is set to 100 instead, using
    ''' the same thread check.
    ''' </summary>
    Private Sub downloadUpdatedCallback(ByVal sender As System.Object, ByVal e As DownloadProgressChangedEventArgs)
        'if invoke is required, then pass it delegate function
        Try
            If Me.InvokeRequired Then
                Dim d As New updateProgressBarDelegate(AddressOf Me.updateProgressBar)
                Me.Invoke(d, New Object() {e.ProgressPercentage})
            Else
                Me.updateProgressBar(e.ProgressPercentage)
            End If
        Catch ex As Exception
            If Me.InvokeRequired Then
                Dim d As New updateProgressBarDelegate(AddressOf Me.updateProgressBar)
                Me.Invoke(d, New Object() {100})
            Else
                Me.updateProgressBar(100)
            End If
        End Try
    End Sub

    Private Sub updateProgressBar(ByVal progress As Integer)
        Me.ProgressBar1.Value = progress
    End Sub

    ''' <summary>
    ''' Extracts the temp zip into dest, then looks for .lwc files in the top level of dest. If any
    ''' exist, the zip is deleted and Finish closes with OK; if none exist, the result is Cancel. An
    ''' extraction error stays on the label for five seconds, blocking the calling thread, and
    ''' Finish is still called.
    ''' </summary>
    Private Sub Extract()
        Me.ProgressBar1.Style = ProgressBarStyle.Marquee
        Me.Label1.Text = m_ResMan.GetString("RES_EXTRACT_IN_PROGRESS") & "(" & Me.dest & ")"

        Try
            ' ExtractToDirectory throws if a file it would write already exists in dest.
            System.IO.Compression.ZipFile.ExtractToDirectory(System.IO.Path.GetTempPath() + "\tmpdownload.zip", dest)
        Catch ex As Exception
            Me.Label1.Text = ex.Message
            System.Threading.Thread.Sleep(5000)
            Call Finish
            Exit Sub
        End Try

        Dim dirInfo As New System.IO.DirectoryInfo(Me.dest)
        Dim files() As System.IO.FileInfo

        files = dirInfo.GetFiles("*.lwc")

        If files.Count = 0 Then
            Me.Label1.Text = m_ResMan.GetString("RES_DOWNLOAD_ERROR")
            System.Threading.Thread.Sleep(1000)
            ' On a form shown with ShowDialog, setting DialogResult closes it.
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Exit Sub
        Else
            ' The zip is removed only on this branch; the other two paths leave it in the temp
            ' folder.
            System.IO.File.Delete(System.IO.Path.GetTempPath() + "\tmpdownload.zip")
            Call Finish
        End If

    End Sub

    Public Sub Cancel()
        Me.Close()
    End Sub

    Public Sub Finish()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Sets the page's "page" variable to null through eval and navigates away. Then, unless the
    ''' result is OK, it forces Cancel and deletes dest recursively, but only if dest did not exist
    ''' when the form loaded.
    ''' </summary>
    Private Sub FormTemplateCreator_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If Not TCBrowser Is Nothing AndAlso Not TCBrowser.Document Is Nothing AndAlso Not TCBrowser.Document.Body Is Nothing Then
            'Kill scripts
            Dim e2 As HtmlElement = TCBrowser.Document.CreateElement("script")
            TCBrowser.Document.Body.AppendChild(e2)
            TCBrowser.Document.InvokeScript("eval", New Object() {"(function() { page=null; })()"})
            TCBrowser.Navigate("Google.com")
        End If
        If (Me.DialogResult <> Windows.Forms.DialogResult.OK) Then
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            If (Not m_destExisted AndAlso System.IO.Directory.Exists(Me.dest)) Then
                MsgBox(Me.DialogResult)
                System.IO.Directory.Delete(Me.dest, True)
            End If
        End If
    End Sub
End Class
