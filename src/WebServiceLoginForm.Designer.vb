<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WebServiceLoginForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WebServiceLoginForm))
        Me.EmailTextBox = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.PasswordTextBox = New System.Windows.Forms.TextBox()
        Me.feedbackLabel = New System.Windows.Forms.Label()
        Me.LoginButton = New System.Windows.Forms.Button()
        Me.LogoutButton = New System.Windows.Forms.Button()
        Me.buttonForgetPassword = New System.Windows.Forms.Button()
        Me.LinkLabelReset = New System.Windows.Forms.LinkLabel()
        Me.LabelForgot = New System.Windows.Forms.Label()
        Me.ButtonReturn = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'EmailTextBox
        '
        resources.ApplyResources(Me.EmailTextBox, "EmailTextBox")
        Me.EmailTextBox.Name = "EmailTextBox"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'PasswordTextBox
        '
        resources.ApplyResources(Me.PasswordTextBox, "PasswordTextBox")
        Me.PasswordTextBox.Name = "PasswordTextBox"
        '
        'feedbackLabel
        '
        resources.ApplyResources(Me.feedbackLabel, "feedbackLabel")
        Me.feedbackLabel.Name = "feedbackLabel"
        '
        'LoginButton
        '
        resources.ApplyResources(Me.LoginButton, "LoginButton")
        Me.LoginButton.Name = "LoginButton"
        Me.LoginButton.UseVisualStyleBackColor = True
        '
        'LogoutButton
        '
        resources.ApplyResources(Me.LogoutButton, "LogoutButton")
        Me.LogoutButton.Name = "LogoutButton"
        Me.LogoutButton.UseVisualStyleBackColor = True
        '
        'buttonForgetPassword
        '
        resources.ApplyResources(Me.buttonForgetPassword, "buttonForgetPassword")
        Me.buttonForgetPassword.Name = "buttonForgetPassword"
        Me.buttonForgetPassword.UseVisualStyleBackColor = True
        '
        'LinkLabelReset
        '
        resources.ApplyResources(Me.LinkLabelReset, "LinkLabelReset")
        Me.LinkLabelReset.Name = "LinkLabelReset"
        Me.LinkLabelReset.TabStop = True
        '
        'LabelForgot
        '
        resources.ApplyResources(Me.LabelForgot, "LabelForgot")
        Me.LabelForgot.Name = "LabelForgot"
        '
        'ButtonReturn
        '
        resources.ApplyResources(Me.ButtonReturn, "ButtonReturn")
        Me.ButtonReturn.Name = "ButtonReturn"
        Me.ButtonReturn.UseVisualStyleBackColor = True
        '
        'WebServiceLoginForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ButtonReturn)
        Me.Controls.Add(Me.LinkLabelReset)
        Me.Controls.Add(Me.LabelForgot)
        Me.Controls.Add(Me.buttonForgetPassword)
        Me.Controls.Add(Me.LoginButton)
        Me.Controls.Add(Me.feedbackLabel)
        Me.Controls.Add(Me.PasswordTextBox)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.EmailTextBox)
        Me.Controls.Add(Me.LogoutButton)
        Me.Name = "WebServiceLoginForm"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents EmailTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents PasswordTextBox As System.Windows.Forms.TextBox
    Friend WithEvents feedbackLabel As System.Windows.Forms.Label
    Friend WithEvents LoginButton As System.Windows.Forms.Button
    Friend WithEvents LogoutButton As System.Windows.Forms.Button
    Friend WithEvents buttonForgetPassword As System.Windows.Forms.Button
    Friend WithEvents LinkLabelReset As System.Windows.Forms.LinkLabel
    Friend WithEvents LabelForgot As System.Windows.Forms.Label
    Friend WithEvents ButtonReturn As System.Windows.Forms.Button
End Class
