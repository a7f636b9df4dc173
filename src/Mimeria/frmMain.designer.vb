<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.Button1 = New System.Windows.Forms.Button
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.lblreg = New System.Windows.Forms.Label
        Me.lv = New System.Windows.Forms.ListView
        Me.colHive = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.colKey = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.colValue = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.lvBrowser = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.lvServices = New System.Windows.Forms.ListView
        Me.ColumnHeader16 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader17 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader18 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.lvServices1 = New System.Windows.Forms.ListView
        Me.ColumnHeader31 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader32 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader33 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.lvBrowser1 = New System.Windows.Forms.ListView
        Me.ColumnHeader46 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader47 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader48 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.lv1 = New System.Windows.Forms.ListView
        Me.ColumnHeader49 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader50 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader51 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.lsHost = New System.Windows.Forms.ListBox
        Me.lsHost1 = New System.Windows.Forms.ListBox
        Me.lsAuto1 = New System.Windows.Forms.ListBox
        Me.lsAuto = New System.Windows.Forms.ListBox
        Me.lsSystem1 = New System.Windows.Forms.ListBox
        Me.lsSystem = New System.Windows.Forms.ListBox
        Me.lsProcesses1 = New System.Windows.Forms.ListBox
        Me.lsProcesses = New System.Windows.Forms.ListBox
        Me.lblServices = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.lsFiles = New System.Windows.Forms.ListBox
        Me.lsFiles1 = New System.Windows.Forms.ListBox
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.mnuPopup = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuSettings = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuLogs = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuStartStop = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ContentsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PurchaseFullVersionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.lstExclude = New System.Windows.Forms.ListBox
        Me.lsChrome1 = New System.Windows.Forms.ListBox
        Me.lsChrome = New System.Windows.Forms.ListBox
        Me.lsFireFox = New System.Windows.Forms.ListBox
        Me.lsFireFox1 = New System.Windows.Forms.ListBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.mnuPopup.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(366, 623)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(98, 25)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        Me.Timer1.Interval = 5000
        '
        'lblreg
        '
        Me.lblreg.AutoSize = True
        Me.lblreg.Location = New System.Drawing.Point(363, 403)
        Me.lblreg.Name = "lblreg"
        Me.lblreg.Size = New System.Drawing.Size(55, 13)
        Me.lblreg.TabIndex = 1
        Me.lblreg.Text = "processes"
        '
        'lv
        '
        Me.lv.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colHive, Me.colKey, Me.colValue})
        Me.lv.Location = New System.Drawing.Point(15, 12)
        Me.lv.Name = "lv"
        Me.lv.Size = New System.Drawing.Size(342, 87)
        Me.lv.TabIndex = 2
        Me.lv.UseCompatibleStateImageBehavior = False
        Me.lv.View = System.Windows.Forms.View.Details
        '
        'colHive
        '
        Me.colHive.Text = "Hive"
        Me.colHive.Width = 97
        '
        'colKey
        '
        Me.colKey.Text = "Key"
        Me.colKey.Width = 100
        '
        'colValue
        '
        Me.colValue.Text = "Value"
        Me.colValue.Width = 173
        '
        'lvBrowser
        '
        Me.lvBrowser.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3})
        Me.lvBrowser.Location = New System.Drawing.Point(15, 105)
        Me.lvBrowser.Name = "lvBrowser"
        Me.lvBrowser.Size = New System.Drawing.Size(342, 84)
        Me.lvBrowser.TabIndex = 3
        Me.lvBrowser.UseCompatibleStateImageBehavior = False
        Me.lvBrowser.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Hive"
        Me.ColumnHeader1.Width = 97
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Key"
        Me.ColumnHeader2.Width = 100
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Value"
        Me.ColumnHeader3.Width = 173
        '
        'lvServices
        '
        Me.lvServices.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader16, Me.ColumnHeader17, Me.ColumnHeader18})
        Me.lvServices.Location = New System.Drawing.Point(15, 502)
        Me.lvServices.Name = "lvServices"
        Me.lvServices.Size = New System.Drawing.Size(342, 56)
        Me.lvServices.TabIndex = 8
        Me.lvServices.UseCompatibleStateImageBehavior = False
        Me.lvServices.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader16
        '
        Me.ColumnHeader16.Text = "Hive"
        Me.ColumnHeader16.Width = 97
        '
        'ColumnHeader17
        '
        Me.ColumnHeader17.Text = "Key"
        Me.ColumnHeader17.Width = 100
        '
        'ColumnHeader18
        '
        Me.ColumnHeader18.Text = "Value"
        Me.ColumnHeader18.Width = 173
        '
        'lvServices1
        '
        Me.lvServices1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader31, Me.ColumnHeader32, Me.ColumnHeader33})
        Me.lvServices1.Location = New System.Drawing.Point(493, 502)
        Me.lvServices1.Name = "lvServices1"
        Me.lvServices1.Size = New System.Drawing.Size(342, 56)
        Me.lvServices1.TabIndex = 17
        Me.lvServices1.UseCompatibleStateImageBehavior = False
        Me.lvServices1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader31
        '
        Me.ColumnHeader31.Text = "Hive"
        Me.ColumnHeader31.Width = 97
        '
        'ColumnHeader32
        '
        Me.ColumnHeader32.Text = "Key"
        Me.ColumnHeader32.Width = 100
        '
        'ColumnHeader33
        '
        Me.ColumnHeader33.Text = "Value"
        Me.ColumnHeader33.Width = 173
        '
        'lvBrowser1
        '
        Me.lvBrowser1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader46, Me.ColumnHeader47, Me.ColumnHeader48})
        Me.lvBrowser1.Location = New System.Drawing.Point(493, 105)
        Me.lvBrowser1.Name = "lvBrowser1"
        Me.lvBrowser1.Size = New System.Drawing.Size(342, 84)
        Me.lvBrowser1.TabIndex = 12
        Me.lvBrowser1.UseCompatibleStateImageBehavior = False
        Me.lvBrowser1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader46
        '
        Me.ColumnHeader46.Text = "Hive"
        Me.ColumnHeader46.Width = 97
        '
        'ColumnHeader47
        '
        Me.ColumnHeader47.Text = "Key"
        Me.ColumnHeader47.Width = 100
        '
        'ColumnHeader48
        '
        Me.ColumnHeader48.Text = "Value"
        Me.ColumnHeader48.Width = 173
        '
        'lv1
        '
        Me.lv1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader49, Me.ColumnHeader50, Me.ColumnHeader51})
        Me.lv1.Location = New System.Drawing.Point(493, 12)
        Me.lv1.Name = "lv1"
        Me.lv1.Size = New System.Drawing.Size(342, 87)
        Me.lv1.TabIndex = 11
        Me.lv1.UseCompatibleStateImageBehavior = False
        Me.lv1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader49
        '
        Me.ColumnHeader49.Text = "Hive"
        Me.ColumnHeader49.Width = 97
        '
        'ColumnHeader50
        '
        Me.ColumnHeader50.Text = "Key"
        Me.ColumnHeader50.Width = 100
        '
        'ColumnHeader51
        '
        Me.ColumnHeader51.Text = "Value"
        Me.ColumnHeader51.Width = 173
        '
        'lsHost
        '
        Me.lsHost.FormattingEnabled = True
        Me.lsHost.Location = New System.Drawing.Point(15, 195)
        Me.lsHost.Name = "lsHost"
        Me.lsHost.Size = New System.Drawing.Size(342, 30)
        Me.lsHost.TabIndex = 20
        '
        'lsHost1
        '
        Me.lsHost1.FormattingEnabled = True
        Me.lsHost1.Location = New System.Drawing.Point(493, 195)
        Me.lsHost1.Name = "lsHost1"
        Me.lsHost1.Size = New System.Drawing.Size(342, 30)
        Me.lsHost1.TabIndex = 21
        '
        'lsAuto1
        '
        Me.lsAuto1.FormattingEnabled = True
        Me.lsAuto1.Location = New System.Drawing.Point(493, 231)
        Me.lsAuto1.Name = "lsAuto1"
        Me.lsAuto1.Size = New System.Drawing.Size(342, 43)
        Me.lsAuto1.TabIndex = 23
        '
        'lsAuto
        '
        Me.lsAuto.FormattingEnabled = True
        Me.lsAuto.Location = New System.Drawing.Point(15, 231)
        Me.lsAuto.Name = "lsAuto"
        Me.lsAuto.Size = New System.Drawing.Size(342, 43)
        Me.lsAuto.TabIndex = 22
        '
        'lsSystem1
        '
        Me.lsSystem1.FormattingEnabled = True
        Me.lsSystem1.Location = New System.Drawing.Point(493, 280)
        Me.lsSystem1.Name = "lsSystem1"
        Me.lsSystem1.Size = New System.Drawing.Size(342, 43)
        Me.lsSystem1.TabIndex = 25
        '
        'lsSystem
        '
        Me.lsSystem.FormattingEnabled = True
        Me.lsSystem.Location = New System.Drawing.Point(15, 280)
        Me.lsSystem.Name = "lsSystem"
        Me.lsSystem.Size = New System.Drawing.Size(342, 43)
        Me.lsSystem.TabIndex = 24
        '
        'lsProcesses1
        '
        Me.lsProcesses1.FormattingEnabled = True
        Me.lsProcesses1.Location = New System.Drawing.Point(493, 404)
        Me.lsProcesses1.Name = "lsProcesses1"
        Me.lsProcesses1.Size = New System.Drawing.Size(342, 82)
        Me.lsProcesses1.Sorted = True
        Me.lsProcesses1.TabIndex = 27
        '
        'lsProcesses
        '
        Me.lsProcesses.FormattingEnabled = True
        Me.lsProcesses.Location = New System.Drawing.Point(15, 404)
        Me.lsProcesses.Name = "lsProcesses"
        Me.lsProcesses.Size = New System.Drawing.Size(342, 82)
        Me.lsProcesses.Sorted = True
        Me.lsProcesses.TabIndex = 26
        '
        'lblServices
        '
        Me.lblServices.AutoSize = True
        Me.lblServices.Location = New System.Drawing.Point(363, 502)
        Me.lblServices.Name = "lblServices"
        Me.lblServices.Size = New System.Drawing.Size(48, 13)
        Me.lblServices.TabIndex = 28
        Me.lblServices.Text = "Services"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(363, 342)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(25, 13)
        Me.Label1.TabIndex = 29
        Me.Label1.Text = "files"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(363, 267)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(49, 13)
        Me.Label2.TabIndex = 30
        Me.Label2.Text = "systemini"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(363, 203)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(51, 13)
        Me.Label3.TabIndex = 31
        Me.Label3.Text = "autoexec"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(363, 141)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(27, 13)
        Me.Label4.TabIndex = 32
        Me.Label4.Text = "host"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(363, 77)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(44, 13)
        Me.Label5.TabIndex = 33
        Me.Label5.Text = "browser"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(363, 12)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(40, 13)
        Me.Label6.TabIndex = 34
        Me.Label6.Text = "registry"
        '
        'lsFiles
        '
        Me.lsFiles.FormattingEnabled = True
        Me.lsFiles.Location = New System.Drawing.Point(15, 329)
        Me.lsFiles.Name = "lsFiles"
        Me.lsFiles.Size = New System.Drawing.Size(342, 69)
        Me.lsFiles.TabIndex = 35
        '
        'lsFiles1
        '
        Me.lsFiles1.FormattingEnabled = True
        Me.lsFiles1.Location = New System.Drawing.Point(493, 329)
        Me.lsFiles1.Name = "lsFiles1"
        Me.lsFiles1.Size = New System.Drawing.Size(342, 69)
        Me.lsFiles1.TabIndex = 36
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.ContextMenuStrip = Me.mnuPopup
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Text = "MimeRia"
        Me.NotifyIcon1.Visible = True
        '
        'mnuPopup
        '
        Me.mnuPopup.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSettings, Me.mnuLogs, Me.mnuStartStop, Me.mnuHelp, Me.ExitToolStripMenuItem})
        Me.mnuPopup.Name = "mnuPopup"
        Me.mnuPopup.Size = New System.Drawing.Size(189, 136)
        '
        'mnuSettings
        '
        Me.mnuSettings.Name = "mnuSettings"
        Me.mnuSettings.Size = New System.Drawing.Size(188, 22)
        Me.mnuSettings.Text = "&MimeRia Settings"
        '
        'mnuLogs
        '
        Me.mnuLogs.Name = "mnuLogs"
        Me.mnuLogs.Size = New System.Drawing.Size(188, 22)
        Me.mnuLogs.Text = "Safe Invader &Logs"
        '
        'mnuStartStop
        '
        Me.mnuStartStop.Name = "mnuStartStop"
        Me.mnuStartStop.Size = New System.Drawing.Size(188, 22)
        Me.mnuStartStop.Text = "S&top MimeRia"
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutToolStripMenuItem, Me.ContentsToolStripMenuItem, Me.PurchaseFullVersionToolStripMenuItem})
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(188, 22)
        Me.mnuHelp.Text = "&Help"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.AboutToolStripMenuItem.Text = "&About"
        '
        'ContentsToolStripMenuItem
        '
        Me.ContentsToolStripMenuItem.Name = "ContentsToolStripMenuItem"
        Me.ContentsToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.ContentsToolStripMenuItem.Text = "&Contents"
        '
        'PurchaseFullVersionToolStripMenuItem
        '
        Me.PurchaseFullVersionToolStripMenuItem.Name = "PurchaseFullVersionToolStripMenuItem"
        Me.PurchaseFullVersionToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.PurchaseFullVersionToolStripMenuItem.Text = "Purchase Full Version"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.ExitToolStripMenuItem.Text = "E&xit"
        '
        'Timer2
        '
        Me.Timer2.Interval = 1500
        '
        'lstExclude
        '
        Me.lstExclude.FormattingEnabled = True
        Me.lstExclude.Location = New System.Drawing.Point(15, 636)
        Me.lstExclude.Name = "lstExclude"
        Me.lstExclude.Size = New System.Drawing.Size(342, 30)
        Me.lstExclude.TabIndex = 37
        '
        'lsChrome1
        '
        Me.lsChrome1.FormattingEnabled = True
        Me.lsChrome1.Location = New System.Drawing.Point(493, 600)
        Me.lsChrome1.Name = "lsChrome1"
        Me.lsChrome1.Size = New System.Drawing.Size(342, 30)
        Me.lsChrome1.TabIndex = 39
        '
        'lsChrome
        '
        Me.lsChrome.FormattingEnabled = True
        Me.lsChrome.Location = New System.Drawing.Point(15, 600)
        Me.lsChrome.Name = "lsChrome"
        Me.lsChrome.Size = New System.Drawing.Size(342, 30)
        Me.lsChrome.TabIndex = 38
        '
        'lsFireFox
        '
        Me.lsFireFox.FormattingEnabled = True
        Me.lsFireFox.Location = New System.Drawing.Point(15, 564)
        Me.lsFireFox.Name = "lsFireFox"
        Me.lsFireFox.Size = New System.Drawing.Size(342, 30)
        Me.lsFireFox.TabIndex = 40
        '
        'lsFireFox1
        '
        Me.lsFireFox1.FormattingEnabled = True
        Me.lsFireFox1.Location = New System.Drawing.Point(493, 564)
        Me.lsFireFox1.Name = "lsFireFox1"
        Me.lsFireFox1.Size = New System.Drawing.Size(342, 30)
        Me.lsFireFox1.TabIndex = 41
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(363, 564)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(38, 13)
        Me.Label7.TabIndex = 42
        Me.Label7.Text = "Firefox"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(363, 600)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(43, 13)
        Me.Label8.TabIndex = 43
        Me.Label8.Text = "Chrome"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(856, 669)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.lsFireFox)
        Me.Controls.Add(Me.lsFireFox1)
        Me.Controls.Add(Me.lsChrome)
        Me.Controls.Add(Me.lsChrome1)
        Me.Controls.Add(Me.lsFiles1)
        Me.Controls.Add(Me.lstExclude)
        Me.Controls.Add(Me.lsFiles)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lsSystem1)
        Me.Controls.Add(Me.lblServices)
        Me.Controls.Add(Me.lsSystem)
        Me.Controls.Add(Me.lsProcesses1)
        Me.Controls.Add(Me.lsProcesses)
        Me.Controls.Add(Me.lsAuto1)
        Me.Controls.Add(Me.lsHost1)
        Me.Controls.Add(Me.lsAuto)
        Me.Controls.Add(Me.lsHost)
        Me.Controls.Add(Me.lvBrowser1)
        Me.Controls.Add(Me.lvServices1)
        Me.Controls.Add(Me.lv1)
        Me.Controls.Add(Me.lvServices)
        Me.Controls.Add(Me.lvBrowser)
        Me.Controls.Add(Me.lv)
        Me.Controls.Add(Me.lblreg)
        Me.Controls.Add(Me.Button1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.Opacity = 0
        Me.ShowInTaskbar = False
        Me.Text = "MimeRia Engine - 15 Day Trial"
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        Me.mnuPopup.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents lblreg As System.Windows.Forms.Label
    Friend WithEvents lv As System.Windows.Forms.ListView
    Friend WithEvents colHive As System.Windows.Forms.ColumnHeader
    Friend WithEvents colKey As System.Windows.Forms.ColumnHeader
    Friend WithEvents colValue As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvBrowser As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvServices As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader16 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader17 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader18 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvServices1 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader31 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader32 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader33 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvBrowser1 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader46 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader47 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader48 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lv1 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader49 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader50 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader51 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lsHost As System.Windows.Forms.ListBox
    Friend WithEvents lsHost1 As System.Windows.Forms.ListBox
    Friend WithEvents lsAuto1 As System.Windows.Forms.ListBox
    Friend WithEvents lsAuto As System.Windows.Forms.ListBox
    Friend WithEvents lsSystem1 As System.Windows.Forms.ListBox
    Friend WithEvents lsSystem As System.Windows.Forms.ListBox
    Friend WithEvents lsProcesses1 As System.Windows.Forms.ListBox
    Friend WithEvents lsProcesses As System.Windows.Forms.ListBox
    Friend WithEvents lblServices As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lsFiles As System.Windows.Forms.ListBox
    Friend WithEvents lsFiles1 As System.Windows.Forms.ListBox
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents mnuPopup As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuSettings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLogs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContentsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuStartStop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents lstExclude As System.Windows.Forms.ListBox
    Friend WithEvents lsChrome1 As System.Windows.Forms.ListBox
    Friend WithEvents lsChrome As System.Windows.Forms.ListBox
    Friend WithEvents lsFireFox As System.Windows.Forms.ListBox
    Friend WithEvents lsFireFox1 As System.Windows.Forms.ListBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents PurchaseFullVersionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
