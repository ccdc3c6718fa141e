<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UCCreatePage
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.RadioStyleV7 = New System.Windows.Forms.RadioButton()
        Me.RadioStyleV6 = New System.Windows.Forms.RadioButton()
        Me.RadioStyleV5 = New System.Windows.Forms.RadioButton()
        Me.RadioStyleVx = New System.Windows.Forms.RadioButton()
        Me.ListViewStyleV7 = New System.Windows.Forms.ListView()
        Me.ListThemes = New System.Windows.Forms.ListBox()
        Me.LabelTitle = New System.Windows.Forms.Label()
        Me.TextTitle = New System.Windows.Forms.TextBox()
        Me.LabelPageName = New System.Windows.Forms.Label()
        Me.TextPageName = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'RadioStyleV7
        '
        Me.RadioStyleV7.Checked = True
        Me.RadioStyleV7.Location = New System.Drawing.Point(12, 8)
        Me.RadioStyleV7.Name = "RadioStyleV7"
        Me.RadioStyleV7.Size = New System.Drawing.Size(60, 24)
        Me.RadioStyleV7.TabIndex = 0
        Me.RadioStyleV7.TabStop = True
        Me.RadioStyleV7.Text = "V7"
        '
        'RadioStyleV6
        '
        Me.RadioStyleV6.Location = New System.Drawing.Point(78, 8)
        Me.RadioStyleV6.Name = "RadioStyleV6"
        Me.RadioStyleV6.Size = New System.Drawing.Size(60, 24)
        Me.RadioStyleV6.TabIndex = 1
        Me.RadioStyleV6.Text = "V6"
        '
        'RadioStyleV5
        '
        Me.RadioStyleV5.Location = New System.Drawing.Point(144, 8)
        Me.RadioStyleV5.Name = "RadioStyleV5"
        Me.RadioStyleV5.Size = New System.Drawing.Size(60, 24)
        Me.RadioStyleV5.TabIndex = 2
        Me.RadioStyleV5.Text = "V5"
        '
        'RadioStyleVx
        '
        Me.RadioStyleVx.Location = New System.Drawing.Point(210, 8)
        Me.RadioStyleVx.Name = "RadioStyleVx"
        Me.RadioStyleVx.Size = New System.Drawing.Size(80, 24)
        Me.RadioStyleVx.TabIndex = 3
        Me.RadioStyleVx.Text = "Other"
        '
        'ListViewStyleV7
        '
        Me.ListViewStyleV7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ListViewStyleV7.HideSelection = False
        Me.ListViewStyleV7.Location = New System.Drawing.Point(12, 38)
        Me.ListViewStyleV7.MultiSelect = False
        Me.ListViewStyleV7.Name = "ListViewStyleV7"
        Me.ListViewStyleV7.Size = New System.Drawing.Size(420, 150)
        Me.ListViewStyleV7.TabIndex = 4
        Me.ListViewStyleV7.View = System.Windows.Forms.View.List
        '
        'ListThemes
        '
        Me.ListThemes.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ListThemes.Location = New System.Drawing.Point(444, 38)
        Me.ListThemes.Name = "ListThemes"
        Me.ListThemes.Size = New System.Drawing.Size(184, 150)
        Me.ListThemes.TabIndex = 5
        '
        'LabelTitle
        '
        Me.LabelTitle.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.LabelTitle.Location = New System.Drawing.Point(12, 200)
        Me.LabelTitle.Name = "LabelTitle"
        Me.LabelTitle.Size = New System.Drawing.Size(100, 20)
        Me.LabelTitle.Text = "Page title:"
        '
        'TextTitle
        '
        Me.TextTitle.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.TextTitle.Location = New System.Drawing.Point(118, 197)
        Me.TextTitle.Name = "TextTitle"
        Me.TextTitle.Size = New System.Drawing.Size(200, 20)
        Me.TextTitle.TabIndex = 6
        '
        'LabelPageName
        '
        Me.LabelPageName.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.LabelPageName.Location = New System.Drawing.Point(330, 200)
        Me.LabelPageName.Name = "LabelPageName"
        Me.LabelPageName.Size = New System.Drawing.Size(100, 20)
        Me.LabelPageName.Text = "Page name:"
        '
        'TextPageName
        '
        Me.TextPageName.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.TextPageName.Location = New System.Drawing.Point(436, 197)
        Me.TextPageName.Name = "TextPageName"
        Me.TextPageName.Size = New System.Drawing.Size(192, 20)
        Me.TextPageName.TabIndex = 7
        Me.TextPageName.Text = "index"
        '
        'UCCreatePage
        '
        Me.Controls.Add(Me.RadioStyleV7)
        Me.Controls.Add(Me.RadioStyleV6)
        Me.Controls.Add(Me.RadioStyleV5)
        Me.Controls.Add(Me.RadioStyleVx)
        Me.Controls.Add(Me.ListViewStyleV7)
        Me.Controls.Add(Me.ListThemes)
        Me.Controls.Add(Me.LabelTitle)
        Me.Controls.Add(Me.TextTitle)
        Me.Controls.Add(Me.LabelPageName)
        Me.Controls.Add(Me.TextPageName)
        Me.Name = "UCCreatePage"
        Me.Size = New System.Drawing.Size(640, 230)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RadioStyleV7 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioStyleV6 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioStyleV5 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioStyleVx As System.Windows.Forms.RadioButton
    Friend WithEvents ListViewStyleV7 As System.Windows.Forms.ListView
    Friend WithEvents ListThemes As System.Windows.Forms.ListBox
    Friend WithEvents LabelTitle As System.Windows.Forms.Label
    Friend WithEvents TextTitle As System.Windows.Forms.TextBox
    Friend WithEvents LabelPageName As System.Windows.Forms.Label
    Friend WithEvents TextPageName As System.Windows.Forms.TextBox
End Class
