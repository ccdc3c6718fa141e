<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormTemplateCreator
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormTemplateCreator))
        Me.TCBrowser = New System.Windows.Forms.WebBrowser()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.progressPanel = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.progressPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'TCBrowser
        '
        resources.ApplyResources(Me.TCBrowser, "TCBrowser")
        Me.TCBrowser.Name = "TCBrowser"
        Me.TCBrowser.Url = New System.Uri("", System.UriKind.Relative)
        '
        'ProgressBar1
        '
        resources.ApplyResources(Me.ProgressBar1, "ProgressBar1")
        Me.ProgressBar1.Name = "ProgressBar1"
        '
        'progressPanel
        '
        resources.ApplyResources(Me.progressPanel, "progressPanel")
        Me.progressPanel.BackColor = System.Drawing.SystemColors.Control
        Me.progressPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.progressPanel.Controls.Add(Me.Label1)
        Me.progressPanel.Controls.Add(Me.ProgressBar1)
        Me.progressPanel.Name = "progressPanel"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Name = "Label1"
        '
        'FormTemplateCreator
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.progressPanel)
        Me.Controls.Add(Me.TCBrowser)
        Me.Name = "FormTemplateCreator"
        Me.progressPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TCBrowser As System.Windows.Forms.WebBrowser
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents progressPanel As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
