<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfigurationManager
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
        Me.gbAlgoOrderName = New System.Windows.Forms.GroupBox()
        Me.cmbMode = New System.Windows.Forms.ComboBox()
        Me.lblMode = New System.Windows.Forms.Label()
        Me.txtShortName = New System.Windows.Forms.TextBox()
        Me.txtLongName = New System.Windows.Forms.TextBox()
        Me.lblShortName = New System.Windows.Forms.Label()
        Me.lblLongName = New System.Windows.Forms.Label()
        Me.gbBalloonTip = New System.Windows.Forms.GroupBox()
        Me.cmbBalloonTipLevel = New System.Windows.Forms.ComboBox()
        Me.lblBalloonTipLevel = New System.Windows.Forms.Label()
        Me.gbLogger = New System.Windows.Forms.GroupBox()
        Me.lblKB = New System.Windows.Forms.Label()
        Me.nudLogFilesCount = New System.Windows.Forms.NumericUpDown()
        Me.nudLogFileSize = New System.Windows.Forms.NumericUpDown()
        Me.lblLogFilesMaxCount = New System.Windows.Forms.Label()
        Me.lblLogFileMaxSize = New System.Windows.Forms.Label()
        Me.cmbLogLevel = New System.Windows.Forms.ComboBox()
        Me.lblLogLevel = New System.Windows.Forms.Label()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.lblNote = New System.Windows.Forms.Label()
        Me.gbAlgoOrderName.SuspendLayout()
        Me.gbBalloonTip.SuspendLayout()
        Me.gbLogger.SuspendLayout()
        CType(Me.nudLogFilesCount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudLogFileSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbAlgoOrderName
        '
        Me.gbAlgoOrderName.Controls.Add(Me.cmbMode)
        Me.gbAlgoOrderName.Controls.Add(Me.lblMode)
        Me.gbAlgoOrderName.Controls.Add(Me.txtShortName)
        Me.gbAlgoOrderName.Controls.Add(Me.txtLongName)
        Me.gbAlgoOrderName.Controls.Add(Me.lblShortName)
        Me.gbAlgoOrderName.Controls.Add(Me.lblLongName)
        Me.gbAlgoOrderName.Location = New System.Drawing.Point(5, 3)
        Me.gbAlgoOrderName.Name = "gbAlgoOrderName"
        Me.gbAlgoOrderName.Size = New System.Drawing.Size(380, 78)
        Me.gbAlgoOrderName.TabIndex = 0
        Me.gbAlgoOrderName.TabStop = False
        Me.gbAlgoOrderName.Text = "Algorithmic Order Settings"
        '
        'cmbMode
        '
        Me.cmbMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMode.FormattingEnabled = True
        Me.cmbMode.Location = New System.Drawing.Point(221, 50)
        Me.cmbMode.Name = "cmbMode"
        Me.cmbMode.Size = New System.Drawing.Size(151, 21)
        Me.cmbMode.TabIndex = 7
        Me.cmbMode.Visible = False
        '
        'lblMode
        '
        Me.lblMode.AutoSize = True
        Me.lblMode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblMode.Location = New System.Drawing.Point(173, 53)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(46, 13)
        Me.lblMode.TabIndex = 6
        Me.lblMode.Text = "Mode :"
        Me.lblMode.Visible = False
        '
        'txtShortName
        '
        Me.txtShortName.Location = New System.Drawing.Point(88, 50)
        Me.txtShortName.MaxLength = 4
        Me.txtShortName.Name = "txtShortName"
        Me.txtShortName.Size = New System.Drawing.Size(75, 20)
        Me.txtShortName.TabIndex = 3
        '
        'txtLongName
        '
        Me.txtLongName.Location = New System.Drawing.Point(88, 24)
        Me.txtLongName.Name = "txtLongName"
        Me.txtLongName.Size = New System.Drawing.Size(284, 20)
        Me.txtLongName.TabIndex = 2
        '
        'lblShortName
        '
        Me.lblShortName.AutoSize = True
        Me.lblShortName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblShortName.Location = New System.Drawing.Point(7, 53)
        Me.lblShortName.Name = "lblShortName"
        Me.lblShortName.Size = New System.Drawing.Size(81, 13)
        Me.lblShortName.TabIndex = 1
        Me.lblShortName.Text = "Short Name :"
        '
        'lblLongName
        '
        Me.lblLongName.AutoSize = True
        Me.lblLongName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblLongName.Location = New System.Drawing.Point(9, 27)
        Me.lblLongName.Name = "lblLongName"
        Me.lblLongName.Size = New System.Drawing.Size(79, 13)
        Me.lblLongName.TabIndex = 0
        Me.lblLongName.Text = "Long Name :"
        '
        'gbBalloonTip
        '
        Me.gbBalloonTip.Controls.Add(Me.cmbBalloonTipLevel)
        Me.gbBalloonTip.Controls.Add(Me.lblBalloonTipLevel)
        Me.gbBalloonTip.Location = New System.Drawing.Point(5, 87)
        Me.gbBalloonTip.Name = "gbBalloonTip"
        Me.gbBalloonTip.Size = New System.Drawing.Size(380, 48)
        Me.gbBalloonTip.TabIndex = 1
        Me.gbBalloonTip.TabStop = False
        Me.gbBalloonTip.Text = "Balloon Tip Settings"
        '
        'cmbBalloonTipLevel
        '
        Me.cmbBalloonTipLevel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBalloonTipLevel.FormattingEnabled = True
        Me.cmbBalloonTipLevel.Location = New System.Drawing.Point(123, 22)
        Me.cmbBalloonTipLevel.Name = "cmbBalloonTipLevel"
        Me.cmbBalloonTipLevel.Size = New System.Drawing.Size(121, 21)
        Me.cmbBalloonTipLevel.TabIndex = 3
        '
        'lblBalloonTipLevel
        '
        Me.lblBalloonTipLevel.AutoSize = True
        Me.lblBalloonTipLevel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblBalloonTipLevel.Location = New System.Drawing.Point(7, 25)
        Me.lblBalloonTipLevel.Name = "lblBalloonTipLevel"
        Me.lblBalloonTipLevel.Size = New System.Drawing.Size(114, 13)
        Me.lblBalloonTipLevel.TabIndex = 2
        Me.lblBalloonTipLevel.Text = "Balloon Tip Level :"
        '
        'gbLogger
        '
        Me.gbLogger.Controls.Add(Me.lblKB)
        Me.gbLogger.Controls.Add(Me.nudLogFilesCount)
        Me.gbLogger.Controls.Add(Me.nudLogFileSize)
        Me.gbLogger.Controls.Add(Me.lblLogFilesMaxCount)
        Me.gbLogger.Controls.Add(Me.lblLogFileMaxSize)
        Me.gbLogger.Controls.Add(Me.cmbLogLevel)
        Me.gbLogger.Controls.Add(Me.lblLogLevel)
        Me.gbLogger.Location = New System.Drawing.Point(5, 141)
        Me.gbLogger.Name = "gbLogger"
        Me.gbLogger.Size = New System.Drawing.Size(380, 99)
        Me.gbLogger.TabIndex = 2
        Me.gbLogger.TabStop = False
        Me.gbLogger.Text = "Logger Settings"
        '
        'lblKB
        '
        Me.lblKB.AutoSize = True
        Me.lblKB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblKB.Location = New System.Drawing.Point(235, 47)
        Me.lblKB.Name = "lblKB"
        Me.lblKB.Size = New System.Drawing.Size(21, 13)
        Me.lblKB.TabIndex = 10
        Me.lblKB.Text = "KB"
        '
        'nudLogFilesCount
        '
        Me.nudLogFilesCount.Location = New System.Drawing.Point(138, 71)
        Me.nudLogFilesCount.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudLogFilesCount.Name = "nudLogFilesCount"
        Me.nudLogFilesCount.Size = New System.Drawing.Size(93, 20)
        Me.nudLogFilesCount.TabIndex = 9
        Me.nudLogFilesCount.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'nudLogFileSize
        '
        Me.nudLogFileSize.Location = New System.Drawing.Point(138, 45)
        Me.nudLogFileSize.Maximum = New Decimal(New Integer() {32768, 0, 0, 0})
        Me.nudLogFileSize.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudLogFileSize.Name = "nudLogFileSize"
        Me.nudLogFileSize.Size = New System.Drawing.Size(93, 20)
        Me.nudLogFileSize.TabIndex = 8
        Me.nudLogFileSize.Value = New Decimal(New Integer() {512, 0, 0, 0})
        '
        'lblLogFilesMaxCount
        '
        Me.lblLogFilesMaxCount.AutoSize = True
        Me.lblLogFilesMaxCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblLogFilesMaxCount.Location = New System.Drawing.Point(7, 73)
        Me.lblLogFilesMaxCount.Name = "lblLogFilesMaxCount"
        Me.lblLogFilesMaxCount.Size = New System.Drawing.Size(130, 13)
        Me.lblLogFilesMaxCount.TabIndex = 7
        Me.lblLogFilesMaxCount.Text = "Log Files Max Count :"
        '
        'lblLogFileMaxSize
        '
        Me.lblLogFileMaxSize.AutoSize = True
        Me.lblLogFileMaxSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblLogFileMaxSize.Location = New System.Drawing.Point(21, 47)
        Me.lblLogFileMaxSize.Name = "lblLogFileMaxSize"
        Me.lblLogFileMaxSize.Size = New System.Drawing.Size(115, 13)
        Me.lblLogFileMaxSize.TabIndex = 6
        Me.lblLogFileMaxSize.Text = "Log File Max Size :"
        '
        'cmbLogLevel
        '
        Me.cmbLogLevel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLogLevel.FormattingEnabled = True
        Me.cmbLogLevel.Location = New System.Drawing.Point(137, 18)
        Me.cmbLogLevel.Name = "cmbLogLevel"
        Me.cmbLogLevel.Size = New System.Drawing.Size(121, 21)
        Me.cmbLogLevel.TabIndex = 5
        '
        'lblLogLevel
        '
        Me.lblLogLevel.AutoSize = True
        Me.lblLogLevel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblLogLevel.Location = New System.Drawing.Point(64, 21)
        Me.lblLogLevel.Name = "lblLogLevel"
        Me.lblLogLevel.Size = New System.Drawing.Size(71, 13)
        Me.lblLogLevel.TabIndex = 4
        Me.lblLogLevel.Text = "Log Level :"
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(233, 269)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(73, 23)
        Me.btnSave.TabIndex = 4
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(312, 269)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(73, 23)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lblNote
        '
        Me.lblNote.AutoSize = True
        Me.lblNote.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblNote.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNote.Location = New System.Drawing.Point(2, 248)
        Me.lblNote.Name = "lblNote"
        Me.lblNote.Size = New System.Drawing.Size(362, 13)
        Me.lblNote.TabIndex = 5
        Me.lblNote.Text = "The new configuration will take effect after application restart."
        '
        'frmConfigurationManager
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(389, 296)
        Me.Controls.Add(Me.lblNote)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.gbLogger)
        Me.Controls.Add(Me.gbBalloonTip)
        Me.Controls.Add(Me.gbAlgoOrderName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = My.Resources.Resources.Algo_Order_Icon
        Me.MaximizeBox = False
        Me.Name = "frmConfigurationManager"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " Configuration Manager"
        Me.TopMost = True
        Me.gbAlgoOrderName.ResumeLayout(False)
        Me.gbAlgoOrderName.PerformLayout()
        Me.gbBalloonTip.ResumeLayout(False)
        Me.gbBalloonTip.PerformLayout()
        Me.gbLogger.ResumeLayout(False)
        Me.gbLogger.PerformLayout()
        CType(Me.nudLogFilesCount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudLogFileSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents gbAlgoOrderName As System.Windows.Forms.GroupBox
    Friend WithEvents gbBalloonTip As System.Windows.Forms.GroupBox
    Friend WithEvents gbLogger As System.Windows.Forms.GroupBox
    Friend WithEvents txtShortName As System.Windows.Forms.TextBox
    Friend WithEvents txtLongName As System.Windows.Forms.TextBox
    Friend WithEvents lblShortName As System.Windows.Forms.Label
    Friend WithEvents lblLongName As System.Windows.Forms.Label
    Friend WithEvents cmbBalloonTipLevel As System.Windows.Forms.ComboBox
    Friend WithEvents lblBalloonTipLevel As System.Windows.Forms.Label
    Friend WithEvents nudLogFileSize As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblLogFilesMaxCount As System.Windows.Forms.Label
    Friend WithEvents lblLogFileMaxSize As System.Windows.Forms.Label
    Friend WithEvents cmbLogLevel As System.Windows.Forms.ComboBox
    Friend WithEvents lblLogLevel As System.Windows.Forms.Label
    Friend WithEvents nudLogFilesCount As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblKB As System.Windows.Forms.Label
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblNote As System.Windows.Forms.Label
    Friend WithEvents cmbMode As System.Windows.Forms.ComboBox
    Friend WithEvents lblMode As System.Windows.Forms.Label
End Class
