' Asks whether to produce a complete output, a delta output or neither, and reports the choice
' through DialogResult as OK, Yes or No respectively. The caller's ComDelta supplies the delta
' output folder, and the delta option is disabled when that folder does not exist. Enter and
' Escape both confirm the current radio selection.
Imports System.Windows.Forms
Imports System.Threading
Imports System.Globalization
Imports System.Resources
Imports Microsoft.Win32

Public Class FormDelta
    Inherits System.Windows.Forms.Form


    Private m_delta As ComDelta
    Private m_kernel As LMHypKernelWrp10.CLMKernel
    Public lang As String
    Public slang As String
    Dim ResMan As ResourceManager = New System.Resources.ResourceManager("LMWebCreatorKernelRes10.strings", Me.GetType.Assembly)

    Public Sub New(ByVal lang As String, ByRef delta As ComDelta, ByRef kern As LMHypKernelWrp10.CLMKernel)
        MyBase.New()
        Me.m_delta = delta
        ' The culture is set on the current thread before InitializeComponent so that localized
        ' designer resources and later ResMan lookups use the requested language; CultureInfo
        ' throws for an unrecognized name.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(lang)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(lang)
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        m_kernel = kern
        LMInitControls(Me.Controls, m_kernel)

    End Sub

    Private Sub butOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butOK.Click
        ' When none of the three options is checked, this handler leaves DialogResult unchanged.
        If radComplete.Checked Then
            Me.DialogResult = DialogResult.OK
        ElseIf radDelta.Checked Then
            Me.DialogResult = DialogResult.Yes
        ElseIf radNo.Checked Then
            Me.DialogResult = DialogResult.No
        End If
    End Sub

    Private Sub FormDelta_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        e.Graphics.DrawIcon(System.Drawing.SystemIcons.Question, 12, 12)
    End Sub

    Private Sub FormDelta_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim DeltaPath As String
        m_delta.GetDeltaOutputPath(DeltaPath)
        If System.IO.Directory.Exists(DeltaPath) = False Then
            radDelta.Enabled = False
        End If
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' Get URL from .resx

        Dim strURL As String = ResMan.GetString("RES_HOSTING_URL")
        ' Launch URL
        Process.Start(strURL)
    End Sub

    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.Escape Then
            ' Escape goes to the same handler as Enter, so it commits the selected option instead
            ' of closing with Cancel.
            butOK_Click(Nothing, Nothing)
            Return True
        ElseIf keyData = Keys.Enter Then
            butOK_Click(Nothing, Nothing)
            Return True
        End If
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    Private Sub radNo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radNo.CheckedChanged

    End Sub
End Class
