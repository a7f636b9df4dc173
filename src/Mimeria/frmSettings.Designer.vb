<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettings
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSettings))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.chksilent = New System.Windows.Forms.CheckBox
        Me.chkwarnings = New System.Windows.Forms.CheckBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.chkservices = New System.Windows.Forms.CheckBox
        Me.chksystem = New System.Windows.Forms.CheckBox
        Me.chkhost = New System.Windows.Forms.CheckBox
        Me.chkbrowser = New System.Windows.Forms.CheckBox
        Me.chkstartup = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.chklogs = New System.Windows.Forms.CheckBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.chksilent)
        Me.GroupBox1.Controls.Add(Me.chkwarnings)
        Me.GroupBox1.Location = New System.Drawing.Point(13, 214)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(354, 62)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Alerts"
        '
        'chksilent
        '
        Me.chksilent.AutoSize = True
        Me.chksilent.Location = New System.Drawing.Point(7, 39)
        Me.chksilent.Name = "chksilent"
        Me.chksilent.Size = New System.Drawing.Size(280, 17)
        Me.chksilent.TabIndex = 7
        Me.chksilent.Text = "Use silent mode to block everything without a warning"
        Me.chksilent.UseVisualStyleBackColor = True
        '
        'chkwarnings
        '
        Me.chkwarnings.AutoSize = True
        Me.chkwarnings.Checked = True
        Me.chkwarnings.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkwarnings.Location = New System.Drawing.Point(7, 19)
        Me.chkwarnings.Name = "chkwarnings"
        Me.chkwarnings.Size = New System.Drawing.Size(299, 17)
        Me.chkwarnings.TabIndex = 6
        Me.chkwarnings.Text = "Display Warning every time MimeRia stops an attack"
        Me.chkwarnings.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.chkservices)
        Me.GroupBox2.Controls.Add(Me.chksystem)
        Me.GroupBox2.Controls.Add(Me.chkhost)
        Me.GroupBox2.Controls.Add(Me.chkbrowser)
        Me.GroupBox2.Controls.Add(Me.chkstartup)
        Me.GroupBox2.Location = New System.Drawing.Point(13, 67)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(354, 141)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Actions"
        '
        'chkservices
        '
        Me.chkservices.AutoSize = True
        Me.chkservices.Checked = True
        Me.chkservices.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkservices.Location = New System.Drawing.Point(7, 112)
        Me.chkservices.Name = "chkservices"
        Me.chkservices.Size = New System.Drawing.Size(321, 17)
        Me.chkservices.TabIndex = 5
        Me.chkservices.Text = "Monitor Services (All existing system services will be monitored)"
        Me.chkservices.UseVisualStyleBackColor = True
        '
        'chksystem
        '
        Me.chksystem.AutoSize = True
        Me.chksystem.Checked = True
        Me.chksystem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chksystem.Location = New System.Drawing.Point(7, 89)
        Me.chksystem.Name = "chksystem"
        Me.chksystem.Size = New System.Drawing.Size(313, 17)
        Me.chksystem.TabIndex = 3
        Me.chksystem.Text = "Monitor System Files (protects key system files from hijacking)"
        Me.chksystem.UseVisualStyleBackColor = True
        '
        'chkhost
        '
        Me.chkhost.AutoSize = True
        Me.chkhost.Checked = True
        Me.chkhost.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkhost.Location = New System.Drawing.Point(7, 66)
        Me.chkhost.Name = "chkhost"
        Me.chkhost.Size = New System.Drawing.Size(160, 17)
        Me.chkhost.TabIndex = 2
        Me.chkhost.Text = "Prevent HOST File Changes"
        Me.chkhost.UseVisualStyleBackColor = True
        '
        'chkbrowser
        '
        Me.chkbrowser.AutoSize = True
        Me.chkbrowser.Checked = True
        Me.chkbrowser.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkbrowser.Location = New System.Drawing.Point(7, 43)
        Me.chkbrowser.Name = "chkbrowser"
        Me.chkbrowser.Size = New System.Drawing.Size(341, 17)
        Me.chkbrowser.TabIndex = 1
        Me.chkbrowser.Text = "Monitor Web Browser Changes (Internet Explorer, FireFox, Chrome)"
        Me.chkbrowser.UseVisualStyleBackColor = True
        '
        'chkstartup
        '
        Me.chkstartup.AutoSize = True
        Me.chkstartup.Checked = True
        Me.chkstartup.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkstartup.Location = New System.Drawing.Point(7, 20)
        Me.chkstartup.Name = "chkstartup"
        Me.chkstartup.Size = New System.Drawing.Size(301, 17)
        Me.chkstartup.TabIndex = 0
        Me.chkstartup.Text = "Monitor Startup Locations (prevent auto loading of viruses)"
        Me.chkstartup.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label1.Location = New System.Drawing.Point(14, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(353, 51)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "The following settings can be changed to alter the way MimeRia operates. WA" & _
            "RNING: the default settings have been established for the best protection for yo" & _
            "ur computer."
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(133, 344)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(114, 33)
        Me.Button2.TabIndex = 4
        Me.Button2.Text = "Set Defaults"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(253, 344)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(114, 33)
        Me.Button3.TabIndex = 5
        Me.Button3.Text = "Close"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.chklogs)
        Me.GroupBox3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBox3.Location = New System.Drawing.Point(13, 282)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(354, 51)
        Me.GroupBox3.TabIndex = 6
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Log File Settings"
        '
        'chklogs
        '
        Me.chklogs.AutoSize = True
        Me.chklogs.Checked = True
        Me.chklogs.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chklogs.Location = New System.Drawing.Point(7, 19)
        Me.chklogs.Name = "chklogs"
        Me.chklogs.Size = New System.Drawing.Size(259, 17)
        Me.chklogs.TabIndex = 8
        Me.chklogs.Text = "Write all suspicious attempts to an external log file"
        Me.chklogs.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(14, 344)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(114, 33)
        Me.Button1.TabIndex = 7
        Me.Button1.Text = "Save Settings"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'frmSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(378, 388)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmSettings"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Safe Invader Settings"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents chksystem As System.Windows.Forms.CheckBox
    Friend WithEvents chkhost As System.Windows.Forms.CheckBox
    Friend WithEvents chkbrowser As System.Windows.Forms.CheckBox
    Friend WithEvents chkstartup As System.Windows.Forms.CheckBox
    Friend WithEvents chkservices As System.Windows.Forms.CheckBox
    Friend WithEvents chksilent As System.Windows.Forms.CheckBox
    Friend WithEvents chkwarnings As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents chklogs As System.Windows.Forms.CheckBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
End Class
