Imports LMHypKernelWrp10
Public Class FormURL
    ''' <summary>
    ''' Set on every OK attempt, including ones then rejected by the format check.
    ''' </summary>
    Public blnOkPressed As Boolean = false
    Private m_branch As CLMBranch
    Public m_kernel As CLMKernel
    Dim ResMan As New Resources.ResourceManager("LMWebCreatorKernelRes10.strings", Me.GetType.Assembly)

    Public Sub New(ByRef kern as CLMKernel)
        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        m_kernel = kern
        LMInitControls (Me.Controls,m_kernel)

    End Sub

    ''' <summary>
    ''' Must be called before FillControls can run, since m_branch is Nothing until then.
    ''' </summary>
    Public Sub SetBranch(byval newBranch as CLMBranch)
        m_branch = newBranch
        FillControls()
    End Sub

    Private Sub FillControls()

        ' Set link
        If InStr(m_branch.LinkTo, "://", vbTextCompare) <> 0 Then

            txtURL.Text = m_branch.LinkTo
            txtURL.Focus()

        End If

    End Sub

    Private Sub butOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOK.Click
        blnOkPressed = True

        If UCase(Mid(txtURL.Text, 1, 4)) = "WWW." Then
            txtURL.Text = "http://" & txtURL.Text
        End If

        If InStr(txtURL.Text, "://", vbTextCompare) = 0 And txtURL.Text.IndexOf("/") = -1 Then
            MsgBox(ResMan.GetString("RES_URL_BAD_FORMAT"), MsgBoxStyle.Exclamation, ResMan.GetString("RES_ERROR"))
        Else
            DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub butCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCancel.Click
        DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Escape cancels and Enter runs the OK check, whichever control has focus.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.Escape Then
            DialogResult = DialogResult.Cancel
            Return True
        End If

        If keyData = Keys.Enter Then
            butOK_Click(Nothing, Nothing)
            Return True
        End If

        Return MyBase.ProcessDialogKey(keyData)
    End Function
End Class
