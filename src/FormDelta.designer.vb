Partial Class FormDelta
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents butOK As System.Windows.Forms.Button
    Friend WithEvents radComplete As System.Windows.Forms.RadioButton
    Friend WithEvents radDelta As System.Windows.Forms.RadioButton
    Friend WithEvents radNo As System.Windows.Forms.RadioButton

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormDelta))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.butOK = New System.Windows.Forms.Button()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.radComplete = New System.Windows.Forms.RadioButton()
        Me.radDelta = New System.Windows.Forms.RadioButton()
        Me.radNo = New System.Windows.Forms.RadioButton()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AccessibleDescription = Nothing
        Me.Label1.AccessibleName = Nothing
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Font = Nothing
        Me.Label1.Name = "Label1"
        '
        'butOK
        '
        Me.butOK.AccessibleDescription = Nothing
        Me.butOK.AccessibleName = Nothing
        resources.ApplyResources(Me.butOK, "butOK")
        Me.butOK.BackgroundImage = Nothing
        Me.butOK.Font = Nothing
        Me.butOK.Name = "butOK"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AccessibleDescription = Nothing
        Me.LinkLabel1.AccessibleName = Nothing
        resources.ApplyResources(Me.LinkLabel1, "LinkLabel1")
        Me.LinkLabel1.Font = Nothing
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.TabStop = True
        '
        'radComplete
        '
        Me.radComplete.AccessibleDescription = Nothing
        Me.radComplete.AccessibleName = Nothing
        resources.ApplyResources(Me.radComplete, "radComplete")
        Me.radComplete.BackgroundImage = Nothing
        Me.radComplete.Font = Nothing
        Me.radComplete.Name = "radComplete"
        '
        'radDelta
        '
        Me.radDelta.AccessibleDescription = Nothing
        Me.radDelta.AccessibleName = Nothing
        resources.ApplyResources(Me.radDelta, "radDelta")
        Me.radDelta.BackgroundImage = Nothing
        Me.radDelta.Font = Nothing
        Me.radDelta.Name = "radDelta"
        '
        'radNo
        '
        Me.radNo.AccessibleDescription = Nothing
        Me.radNo.AccessibleName = Nothing
        resources.ApplyResources(Me.radNo, "radNo")
        Me.radNo.BackgroundImage = Nothing
        Me.radNo.Checked = True
        Me.radNo.Font = Nothing
        Me.radNo.Name = "radNo"
        Me.radNo.TabStop = True
        '
        'FormDelta
        '
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.BackgroundImage = Nothing
        Me.ControlBox = False
        Me.Controls.Add(Me.radNo)
        Me.Controls.Add(Me.radDelta)
        Me.Controls.Add(Me.radComplete)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.butOK)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormDelta"
        Me.ShowInTaskbar = False
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
