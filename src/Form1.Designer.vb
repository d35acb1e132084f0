<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.startBtn = New System.Windows.Forms.Button
        Me.logbox = New System.Windows.Forms.RichTextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.searchsubchkbox = New System.Windows.Forms.CheckBox
        Me.editbrowsebtn = New System.Windows.Forms.Button
        Me.editbox = New System.Windows.Forms.TextBox
        Me.EditRadio = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.RemoveRadio = New System.Windows.Forms.RadioButton
        Me.browsebtn = New System.Windows.Forms.Button
        Me.folderbox = New System.Windows.Forms.TextBox
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.CopyLogBtn = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'startBtn
        '
        Me.startBtn.Location = New System.Drawing.Point(384, 473)
        Me.startBtn.Name = "startBtn"
        Me.startBtn.Size = New System.Drawing.Size(97, 23)
        Me.startBtn.TabIndex = 0
        Me.startBtn.Text = "Start"
        Me.startBtn.UseVisualStyleBackColor = True
        '
        'logbox
        '
        Me.logbox.DetectUrls = False
        Me.logbox.Location = New System.Drawing.Point(15, 298)
        Me.logbox.Name = "logbox"
        Me.logbox.ReadOnly = True
        Me.logbox.Size = New System.Drawing.Size(470, 162)
        Me.logbox.TabIndex = 5
        Me.logbox.Text = ""
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 281)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Log Details:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.searchsubchkbox)
        Me.GroupBox1.Controls.Add(Me.editbrowsebtn)
        Me.GroupBox1.Controls.Add(Me.editbox)
        Me.GroupBox1.Controls.Add(Me.EditRadio)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.RemoveRadio)
        Me.GroupBox1.Controls.Add(Me.browsebtn)
        Me.GroupBox1.Controls.Add(Me.folderbox)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(473, 215)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Settings"
        '
        'searchsubchkbox
        '
        Me.searchsubchkbox.AutoSize = True
        Me.searchsubchkbox.Location = New System.Drawing.Point(13, 83)
        Me.searchsubchkbox.Name = "searchsubchkbox"
        Me.searchsubchkbox.Size = New System.Drawing.Size(132, 17)
        Me.searchsubchkbox.TabIndex = 11
        Me.searchsubchkbox.Text = "Include sub-directories"
        Me.searchsubchkbox.UseVisualStyleBackColor = True
        '
        'editbrowsebtn
        '
        Me.editbrowsebtn.Enabled = False
        Me.editbrowsebtn.Location = New System.Drawing.Point(392, 174)
        Me.editbrowsebtn.Name = "editbrowsebtn"
        Me.editbrowsebtn.Size = New System.Drawing.Size(75, 20)
        Me.editbrowsebtn.TabIndex = 10
        Me.editbrowsebtn.Text = "Browse..."
        Me.editbrowsebtn.UseVisualStyleBackColor = True
        '
        'editbox
        '
        Me.editbox.Enabled = False
        Me.editbox.Location = New System.Drawing.Point(9, 175)
        Me.editbox.Name = "editbox"
        Me.editbox.Size = New System.Drawing.Size(377, 20)
        Me.editbox.TabIndex = 9
        '
        'EditRadio
        '
        Me.EditRadio.AutoSize = True
        Me.EditRadio.Location = New System.Drawing.Point(12, 149)
        Me.EditRadio.Name = "EditRadio"
        Me.EditRadio.Size = New System.Drawing.Size(220, 17)
        Me.EditRadio.TabIndex = 8
        Me.EditRadio.Text = "Set template to the following template file:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.EditRadio.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 13)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Directory Path:"
        '
        'RemoveRadio
        '
        Me.RemoveRadio.AutoSize = True
        Me.RemoveRadio.Checked = True
        Me.RemoveRadio.Location = New System.Drawing.Point(12, 123)
        Me.RemoveRadio.Name = "RemoveRadio"
        Me.RemoveRadio.Size = New System.Drawing.Size(197, 17)
        Me.RemoveRadio.TabIndex = 7
        Me.RemoveRadio.TabStop = True
        Me.RemoveRadio.Text = "Remove template (set to Normal.dot)"
        Me.RemoveRadio.UseVisualStyleBackColor = True
        '
        'browsebtn
        '
        Me.browsebtn.Location = New System.Drawing.Point(392, 47)
        Me.browsebtn.Name = "browsebtn"
        Me.browsebtn.Size = New System.Drawing.Size(75, 20)
        Me.browsebtn.TabIndex = 6
        Me.browsebtn.Text = "Browse..."
        Me.browsebtn.UseVisualStyleBackColor = True
        '
        'folderbox
        '
        Me.folderbox.Location = New System.Drawing.Point(9, 47)
        Me.folderbox.Name = "folderbox"
        Me.folderbox.Size = New System.Drawing.Size(377, 20)
        Me.folderbox.TabIndex = 5
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(16, 242)
        Me.ProgressBar1.MarqueeAnimationSpeed = 50
        Me.ProgressBar1.Maximum = 1
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(464, 20)
        Me.ProgressBar1.TabIndex = 7
        '
        'CopyLogBtn
        '
        Me.CopyLogBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CopyLogBtn.Location = New System.Drawing.Point(12, 472)
        Me.CopyLogBtn.Name = "CopyLogBtn"
        Me.CopyLogBtn.Size = New System.Drawing.Size(107, 23)
        Me.CopyLogBtn.TabIndex = 8
        Me.CopyLogBtn.Text = "Copy Log To File"
        Me.CopyLogBtn.UseVisualStyleBackColor = True
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(499, 508)
        Me.Controls.Add(Me.CopyLogBtn)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.logbox)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.startBtn)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Edit Attached Word Templates  -  Sam Taylor"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents startBtn As System.Windows.Forms.Button
    Friend WithEvents logbox As System.Windows.Forms.RichTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents browsebtn As System.Windows.Forms.Button
    Friend WithEvents folderbox As System.Windows.Forms.TextBox
    Friend WithEvents EditRadio As System.Windows.Forms.RadioButton
    Friend WithEvents RemoveRadio As System.Windows.Forms.RadioButton
    Friend WithEvents editbrowsebtn As System.Windows.Forms.Button
    Friend WithEvents editbox As System.Windows.Forms.TextBox
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents searchsubchkbox As System.Windows.Forms.CheckBox
    Friend WithEvents CopyLogBtn As System.Windows.Forms.Button

End Class
