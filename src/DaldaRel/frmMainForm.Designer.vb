<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMainForm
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
        Me.components = New System.ComponentModel.Container()
        Me.niTrayIcon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.cmsTrayIcon = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiTitle = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiShowLogs = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiConfigurationManager = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiProfileManager = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiMonitor = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiRestart = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsTrayIcon.SuspendLayout()
        Me.SuspendLayout()
        '
        'niTrayIcon
        '
        Me.niTrayIcon.ContextMenuStrip = Me.cmsTrayIcon
        Me.niTrayIcon.Icon = My.Resources.Resources.Algo_Order_Icon
        Me.niTrayIcon.Visible = True
        '
        'cmsTrayIcon
        '
        Me.cmsTrayIcon.AccessibleDescription = ""
        Me.cmsTrayIcon.AccessibleName = ""
        Me.cmsTrayIcon.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiTitle, Me.ToolStripSeparator1, Me.tsmiAbout, Me.tsmiHelp, Me.ToolStripSeparator2, Me.tsmiShowLogs, Me.tsmiConfigurationManager, Me.tsmiProfileManager, Me.tsmiMonitor, Me.ToolStripSeparator3, Me.tsmiRestart, Me.tsmiClose})
        Me.cmsTrayIcon.Name = "cmsTrayIcon"
        Me.cmsTrayIcon.Size = New System.Drawing.Size(224, 220)
        '
        'tsmiTitle
        '
        Me.tsmiTitle.Enabled = False
        Me.tsmiTitle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.tsmiTitle.Name = "tsmiTitle"
        Me.tsmiTitle.Size = New System.Drawing.Size(223, 22)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(220, 6)
        '
        'tsmiAbout
        '
        Me.tsmiAbout.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsmiAbout.Name = "tsmiAbout"
        Me.tsmiAbout.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.tsmiAbout.Size = New System.Drawing.Size(223, 22)
        Me.tsmiAbout.Text = "&About"
        Me.tsmiAbout.ToolTipText = "About product."
        '
        'tsmiHelp
        '
        Me.tsmiHelp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsmiHelp.Name = "tsmiHelp"
        Me.tsmiHelp.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.H), System.Windows.Forms.Keys)
        Me.tsmiHelp.Size = New System.Drawing.Size(223, 22)
        Me.tsmiHelp.Text = "&Help"
        Me.tsmiHelp.ToolTipText = "Opens algorithmic orders help."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(220, 6)
        '
        'tsmiShowLogs
        '
        Me.tsmiShowLogs.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsmiShowLogs.Name = "tsmiShowLogs"
        Me.tsmiShowLogs.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.tsmiShowLogs.Size = New System.Drawing.Size(223, 22)
        Me.tsmiShowLogs.Text = "Show &Logs"
        Me.tsmiShowLogs.ToolTipText = "Opens the folder which contains log files."
        '
        'tsmiConfigurationManager
        '
        Me.tsmiConfigurationManager.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsmiConfigurationManager.Name = "tsmiConfigurationManager"
        Me.tsmiConfigurationManager.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.G), System.Windows.Forms.Keys)
        Me.tsmiConfigurationManager.Size = New System.Drawing.Size(223, 22)
        Me.tsmiConfigurationManager.Text = "Confi&guration Manager"
        Me.tsmiConfigurationManager.ToolTipText = "Opens configuration manager window."
        '
        'tsmiProfileManager
        '
        Me.tsmiProfileManager.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsmiProfileManager.Name = "tsmiProfileManager"
        Me.tsmiProfileManager.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.tsmiProfileManager.Size = New System.Drawing.Size(223, 22)
        Me.tsmiProfileManager.Text = "Pro&file Manager"
        Me.tsmiProfileManager.ToolTipText = "Opens profile manager window."
        '
        'tsmiMonitor
        '
        Me.tsmiMonitor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsmiMonitor.Name = "tsmiMonitor"
        Me.tsmiMonitor.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.M), System.Windows.Forms.Keys)
        Me.tsmiMonitor.Size = New System.Drawing.Size(223, 22)
        Me.tsmiMonitor.Text = "&Monitor"
        Me.tsmiMonitor.ToolTipText = "Shows algorithmic orders monitor window."
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(220, 6)
        '
        'tsmiRestart
        '
        Me.tsmiRestart.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsmiRestart.Name = "tsmiRestart"
        Me.tsmiRestart.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys)
        Me.tsmiRestart.Size = New System.Drawing.Size(223, 22)
        Me.tsmiRestart.Text = "&Restart"
        Me.tsmiRestart.ToolTipText = "Restarts the application."
        '
        'tsmiClose
        '
        Me.tsmiClose.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsmiClose.Name = "tsmiClose"
        Me.tsmiClose.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsmiClose.Size = New System.Drawing.Size(223, 22)
        Me.tsmiClose.Text = "Close"
        Me.tsmiClose.ToolTipText = "Closes the application."
        '
        'frmMainForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(0, 0)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMainForm"
        Me.Opacity = 0R
        Me.ShowInTaskbar = False
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        Me.cmsTrayIcon.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents niTrayIcon As System.Windows.Forms.NotifyIcon
    Friend WithEvents cmsTrayIcon As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiTitle As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiShowLogs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiProfileManager As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiConfigurationManager As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiMonitor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiRestart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiClose As System.Windows.Forms.ToolStripMenuItem

End Class
