<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgProfileManager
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgProfileManager))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.nudInstance = New System.Windows.Forms.NumericUpDown()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cbPercent_MinSize = New System.Windows.Forms.CheckBox()
        Me.nudIcebergMinSize = New System.Windows.Forms.NumericUpDown()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cbUseFixedPrice = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbIcebergMode = New System.Windows.Forms.ComboBox()
        Me.pnlSmartRandomIceberg = New System.Windows.Forms.Panel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.nudPercentage = New System.Windows.Forms.NumericUpDown()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.nudPayupDistance = New System.Windows.Forms.NumericUpDown()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.nudPayupTime = New System.Windows.Forms.NumericUpDown()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.nudReleaseTime = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.nudDistanceFromMarket = New System.Windows.Forms.NumericUpDown()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.pnlRandomIceberg = New System.Windows.Forms.Panel()
        Me.cbPercent_MaxSize = New System.Windows.Forms.CheckBox()
        Me.nudIcebergMaxSize = New System.Windows.Forms.NumericUpDown()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cbRespectPriceChanges = New System.Windows.Forms.CheckBox()
        Me.nudIcebergMaxQuantity = New System.Windows.Forms.NumericUpDown()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lblIcebergSize = New System.Windows.Forms.Label()
        Me.nudIcebergSize = New System.Windows.Forms.NumericUpDown()
        Me.cbPercent_Size = New System.Windows.Forms.CheckBox()
        Me.pnlSmartIceberg = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.nudInstance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudIcebergMinSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSmartRandomIceberg.SuspendLayout()
        CType(Me.nudPercentage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudPayupDistance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudPayupTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudReleaseTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudDistanceFromMarket, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlRandomIceberg.SuspendLayout()
        CType(Me.nudIcebergMaxSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudIcebergMaxQuantity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudIcebergSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSmartIceberg.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.btnCancel, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnOK, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(169, 362)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(164, 29)
        Me.TableLayoutPanel1.TabIndex = 8
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.No
        Me.btnCancel.Location = New System.Drawing.Point(86, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(4, 3)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'nudInstance
        '
        Me.nudInstance.Location = New System.Drawing.Point(218, 7)
        Me.nudInstance.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.nudInstance.Name = "nudInstance"
        Me.nudInstance.Size = New System.Drawing.Size(77, 20)
        Me.nudInstance.TabIndex = 0
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label13.Location = New System.Drawing.Point(25, 9)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(191, 13)
        Me.Label13.TabIndex = 5
        Me.Label13.Text = "Algo order application instance :"
        '
        'cbPercent_MinSize
        '
        Me.cbPercent_MinSize.AutoSize = True
        Me.cbPercent_MinSize.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbPercent_MinSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cbPercent_MinSize.Location = New System.Drawing.Point(231, 7)
        Me.cbPercent_MinSize.Name = "cbPercent_MinSize"
        Me.cbPercent_MinSize.Size = New System.Drawing.Size(49, 17)
        Me.cbPercent_MinSize.TabIndex = 1
        Me.cbPercent_MinSize.Text = "in %"
        Me.cbPercent_MinSize.UseVisualStyleBackColor = True
        '
        'nudIcebergMinSize
        '
        Me.nudIcebergMinSize.Location = New System.Drawing.Point(148, 6)
        Me.nudIcebergMinSize.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.nudIcebergMinSize.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudIcebergMinSize.Name = "nudIcebergMinSize"
        Me.nudIcebergMinSize.Size = New System.Drawing.Size(77, 20)
        Me.nudIcebergMinSize.TabIndex = 0
        Me.nudIcebergMinSize.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label6.Location = New System.Drawing.Point(32, 7)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(110, 13)
        Me.Label6.TabIndex = 23
        Me.Label6.Text = "Iceberg Min Size :"
        '
        'cbUseFixedPrice
        '
        Me.cbUseFixedPrice.AutoSize = True
        Me.cbUseFixedPrice.CheckAlign = System.Drawing.ContentAlignment.BottomRight
        Me.cbUseFixedPrice.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cbUseFixedPrice.Location = New System.Drawing.Point(57, 310)
        Me.cbUseFixedPrice.Name = "cbUseFixedPrice"
        Me.cbUseFixedPrice.Size = New System.Drawing.Size(119, 17)
        Me.cbUseFixedPrice.TabIndex = 6
        Me.cbUseFixedPrice.Text = "Use fixed price :"
        Me.cbUseFixedPrice.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label4.Location = New System.Drawing.Point(65, 37)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(93, 13)
        Me.Label4.TabIndex = 29
        Me.Label4.Text = "Iceberg Mode :"
        '
        'cmbIcebergMode
        '
        Me.cmbIcebergMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbIcebergMode.FormattingEnabled = True
        Me.cmbIcebergMode.Location = New System.Drawing.Point(164, 34)
        Me.cmbIcebergMode.Name = "cmbIcebergMode"
        Me.cmbIcebergMode.Size = New System.Drawing.Size(149, 21)
        Me.cmbIcebergMode.TabIndex = 1
        '
        'pnlSmartRandomIceberg
        '
        Me.pnlSmartRandomIceberg.Controls.Add(Me.Label11)
        Me.pnlSmartRandomIceberg.Controls.Add(Me.nudPercentage)
        Me.pnlSmartRandomIceberg.Controls.Add(Me.Label12)
        Me.pnlSmartRandomIceberg.Controls.Add(Me.Label9)
        Me.pnlSmartRandomIceberg.Controls.Add(Me.nudPayupDistance)
        Me.pnlSmartRandomIceberg.Controls.Add(Me.Label10)
        Me.pnlSmartRandomIceberg.Controls.Add(Me.Label7)
        Me.pnlSmartRandomIceberg.Controls.Add(Me.nudPayupTime)
        Me.pnlSmartRandomIceberg.Controls.Add(Me.Label8)
        Me.pnlSmartRandomIceberg.Controls.Add(Me.Label3)
        Me.pnlSmartRandomIceberg.Controls.Add(Me.Label2)
        Me.pnlSmartRandomIceberg.Controls.Add(Me.nudReleaseTime)
        Me.pnlSmartRandomIceberg.Controls.Add(Me.Label1)
        Me.pnlSmartRandomIceberg.Controls.Add(Me.nudDistanceFromMarket)
        Me.pnlSmartRandomIceberg.Controls.Add(Me.Label5)
        Me.pnlSmartRandomIceberg.Location = New System.Drawing.Point(16, 171)
        Me.pnlSmartRandomIceberg.Name = "pnlSmartRandomIceberg"
        Me.pnlSmartRandomIceberg.Size = New System.Drawing.Size(314, 131)
        Me.pnlSmartRandomIceberg.TabIndex = 5
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label11.Location = New System.Drawing.Point(230, 109)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(16, 13)
        Me.Label11.TabIndex = 58
        Me.Label11.Text = "%"
        '
        'nudPercentage
        '
        Me.nudPercentage.Location = New System.Drawing.Point(148, 107)
        Me.nudPercentage.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudPercentage.Name = "nudPercentage"
        Me.nudPercentage.Size = New System.Drawing.Size(77, 20)
        Me.nudPercentage.TabIndex = 4
        Me.nudPercentage.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label12.Location = New System.Drawing.Point(62, 109)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(80, 13)
        Me.Label12.TabIndex = 57
        Me.Label12.Text = "Percentage :"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label9.Location = New System.Drawing.Point(231, 83)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(42, 13)
        Me.Label9.TabIndex = 55
        Me.Label9.Text = "tick(s)"
        '
        'nudPayupDistance
        '
        Me.nudPayupDistance.Location = New System.Drawing.Point(148, 81)
        Me.nudPayupDistance.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.nudPayupDistance.Name = "nudPayupDistance"
        Me.nudPayupDistance.Size = New System.Drawing.Size(77, 20)
        Me.nudPayupDistance.TabIndex = 3
        Me.nudPayupDistance.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label10.Location = New System.Drawing.Point(38, 83)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(104, 13)
        Me.Label10.TabIndex = 54
        Me.Label10.Text = "Payup Distance :"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label7.Location = New System.Drawing.Point(231, 57)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(62, 13)
        Me.Label7.TabIndex = 52
        Me.Label7.Text = "second(s)"
        '
        'nudPayupTime
        '
        Me.nudPayupTime.Location = New System.Drawing.Point(148, 55)
        Me.nudPayupTime.Maximum = New Decimal(New Integer() {3600, 0, 0, 0})
        Me.nudPayupTime.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudPayupTime.Name = "nudPayupTime"
        Me.nudPayupTime.Size = New System.Drawing.Size(77, 20)
        Me.nudPayupTime.TabIndex = 2
        Me.nudPayupTime.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label8.Location = New System.Drawing.Point(61, 57)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(81, 13)
        Me.Label8.TabIndex = 51
        Me.Label8.Text = "Payup Time :"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label3.Location = New System.Drawing.Point(231, 5)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(42, 13)
        Me.Label3.TabIndex = 49
        Me.Label3.Text = "tick(s)"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label2.Location = New System.Drawing.Point(231, 31)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(62, 13)
        Me.Label2.TabIndex = 48
        Me.Label2.Text = "second(s)"
        '
        'nudReleaseTime
        '
        Me.nudReleaseTime.Location = New System.Drawing.Point(148, 29)
        Me.nudReleaseTime.Maximum = New Decimal(New Integer() {3600, 0, 0, 0})
        Me.nudReleaseTime.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudReleaseTime.Name = "nudReleaseTime"
        Me.nudReleaseTime.Size = New System.Drawing.Size(77, 20)
        Me.nudReleaseTime.TabIndex = 1
        Me.nudReleaseTime.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label1.Location = New System.Drawing.Point(50, 31)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(92, 13)
        Me.Label1.TabIndex = 47
        Me.Label1.Text = "Release Time :"
        '
        'nudDistanceFromMarket
        '
        Me.nudDistanceFromMarket.Location = New System.Drawing.Point(148, 3)
        Me.nudDistanceFromMarket.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.nudDistanceFromMarket.Name = "nudDistanceFromMarket"
        Me.nudDistanceFromMarket.Size = New System.Drawing.Size(77, 20)
        Me.nudDistanceFromMarket.TabIndex = 0
        Me.nudDistanceFromMarket.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label5.Location = New System.Drawing.Point(7, 5)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(136, 13)
        Me.Label5.TabIndex = 45
        Me.Label5.Text = "Distance from Market :"
        '
        'pnlRandomIceberg
        '
        Me.pnlRandomIceberg.Controls.Add(Me.cbPercent_MaxSize)
        Me.pnlRandomIceberg.Controls.Add(Me.nudIcebergMaxSize)
        Me.pnlRandomIceberg.Controls.Add(Me.Label14)
        Me.pnlRandomIceberg.Controls.Add(Me.cbPercent_MinSize)
        Me.pnlRandomIceberg.Controls.Add(Me.nudIcebergMinSize)
        Me.pnlRandomIceberg.Controls.Add(Me.Label6)
        Me.pnlRandomIceberg.Location = New System.Drawing.Point(16, 111)
        Me.pnlRandomIceberg.Name = "pnlRandomIceberg"
        Me.pnlRandomIceberg.Size = New System.Drawing.Size(314, 55)
        Me.pnlRandomIceberg.TabIndex = 4
        '
        'cbPercent_MaxSize
        '
        Me.cbPercent_MaxSize.AutoSize = True
        Me.cbPercent_MaxSize.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbPercent_MaxSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cbPercent_MaxSize.Location = New System.Drawing.Point(231, 32)
        Me.cbPercent_MaxSize.Name = "cbPercent_MaxSize"
        Me.cbPercent_MaxSize.Size = New System.Drawing.Size(49, 17)
        Me.cbPercent_MaxSize.TabIndex = 3
        Me.cbPercent_MaxSize.Text = "in %"
        Me.cbPercent_MaxSize.UseVisualStyleBackColor = True
        '
        'nudIcebergMaxSize
        '
        Me.nudIcebergMaxSize.Location = New System.Drawing.Point(148, 31)
        Me.nudIcebergMaxSize.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.nudIcebergMaxSize.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudIcebergMaxSize.Name = "nudIcebergMaxSize"
        Me.nudIcebergMaxSize.Size = New System.Drawing.Size(77, 20)
        Me.nudIcebergMaxSize.TabIndex = 2
        Me.nudIcebergMaxSize.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label14.Location = New System.Drawing.Point(29, 32)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(113, 13)
        Me.Label14.TabIndex = 12
        Me.Label14.Text = "Iceberg Max Size :"
        '
        'cbRespectPriceChanges
        '
        Me.cbRespectPriceChanges.AutoSize = True
        Me.cbRespectPriceChanges.CheckAlign = System.Drawing.ContentAlignment.BottomRight
        Me.cbRespectPriceChanges.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cbRespectPriceChanges.Location = New System.Drawing.Point(11, 333)
        Me.cbRespectPriceChanges.Name = "cbRespectPriceChanges"
        Me.cbRespectPriceChanges.Size = New System.Drawing.Size(165, 17)
        Me.cbRespectPriceChanges.TabIndex = 7
        Me.cbRespectPriceChanges.Text = "Respect price changes :"
        Me.cbRespectPriceChanges.UseVisualStyleBackColor = True
        '
        'nudIcebergMaxQuantity
        '
        Me.nudIcebergMaxQuantity.Location = New System.Drawing.Point(164, 61)
        Me.nudIcebergMaxQuantity.Maximum = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.nudIcebergMaxQuantity.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudIcebergMaxQuantity.Name = "nudIcebergMaxQuantity"
        Me.nudIcebergMaxQuantity.Size = New System.Drawing.Size(77, 20)
        Me.nudIcebergMaxQuantity.TabIndex = 2
        Me.nudIcebergMaxQuantity.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label16.Location = New System.Drawing.Point(32, 63)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(126, 13)
        Me.Label16.TabIndex = 62
        Me.Label16.Text = "Quantity Max Count :"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label15.Location = New System.Drawing.Point(246, 63)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(60, 13)
        Me.Label15.TabIndex = 8
        Me.Label15.Text = "contracts"
        '
        'lblIcebergSize
        '
        Me.lblIcebergSize.AutoSize = True
        Me.lblIcebergSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblIcebergSize.Location = New System.Drawing.Point(56, 7)
        Me.lblIcebergSize.Name = "lblIcebergSize"
        Me.lblIcebergSize.Size = New System.Drawing.Size(86, 13)
        Me.lblIcebergSize.TabIndex = 23
        Me.lblIcebergSize.Text = "Iceberg Size :"
        '
        'nudIcebergSize
        '
        Me.nudIcebergSize.Location = New System.Drawing.Point(148, 5)
        Me.nudIcebergSize.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.nudIcebergSize.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudIcebergSize.Name = "nudIcebergSize"
        Me.nudIcebergSize.Size = New System.Drawing.Size(77, 20)
        Me.nudIcebergSize.TabIndex = 2
        Me.nudIcebergSize.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'cbPercent_Size
        '
        Me.cbPercent_Size.AutoSize = True
        Me.cbPercent_Size.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbPercent_Size.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cbPercent_Size.Location = New System.Drawing.Point(231, 6)
        Me.cbPercent_Size.Name = "cbPercent_Size"
        Me.cbPercent_Size.Size = New System.Drawing.Size(49, 17)
        Me.cbPercent_Size.TabIndex = 3
        Me.cbPercent_Size.Text = "in %"
        Me.cbPercent_Size.UseVisualStyleBackColor = True
        '
        'pnlSmartIceberg
        '
        Me.pnlSmartIceberg.Controls.Add(Me.nudIcebergSize)
        Me.pnlSmartIceberg.Controls.Add(Me.lblIcebergSize)
        Me.pnlSmartIceberg.Controls.Add(Me.cbPercent_Size)
        Me.pnlSmartIceberg.Location = New System.Drawing.Point(16, 85)
        Me.pnlSmartIceberg.Name = "pnlSmartIceberg"
        Me.pnlSmartIceberg.Size = New System.Drawing.Size(314, 26)
        Me.pnlSmartIceberg.TabIndex = 3
        '
        'dlgProfileManager
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(347, 399)
        Me.Controls.Add(Me.pnlSmartIceberg)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.nudIcebergMaxQuantity)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.cbRespectPriceChanges)
        Me.Controls.Add(Me.pnlSmartRandomIceberg)
        Me.Controls.Add(Me.cmbIcebergMode)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cbUseFixedPrice)
        Me.Controls.Add(Me.nudInstance)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.pnlRandomIceberg)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgProfileManager"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " ICBG Profile Manager"
        Me.TopMost = True
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.nudInstance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudIcebergMinSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSmartRandomIceberg.ResumeLayout(False)
        Me.pnlSmartRandomIceberg.PerformLayout()
        CType(Me.nudPercentage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudPayupDistance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudPayupTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudReleaseTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudDistanceFromMarket, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlRandomIceberg.ResumeLayout(False)
        Me.pnlRandomIceberg.PerformLayout()
        CType(Me.nudIcebergMaxSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudIcebergMaxQuantity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudIcebergSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSmartIceberg.ResumeLayout(False)
        Me.pnlSmartIceberg.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents nudInstance As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cbPercent_MinSize As System.Windows.Forms.CheckBox
    Friend WithEvents nudIcebergMinSize As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cbUseFixedPrice As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbIcebergMode As System.Windows.Forms.ComboBox
    Friend WithEvents pnlSmartRandomIceberg As System.Windows.Forms.Panel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents nudPercentage As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents nudPayupDistance As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents nudPayupTime As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents nudReleaseTime As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents nudDistanceFromMarket As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents pnlRandomIceberg As System.Windows.Forms.Panel
    Friend WithEvents cbPercent_MaxSize As System.Windows.Forms.CheckBox
    Friend WithEvents nudIcebergMaxSize As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents cbRespectPriceChanges As System.Windows.Forms.CheckBox
    Friend WithEvents nudIcebergMaxQuantity As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents lblIcebergSize As System.Windows.Forms.Label
    Friend WithEvents nudIcebergSize As System.Windows.Forms.NumericUpDown
    Friend WithEvents cbPercent_Size As System.Windows.Forms.CheckBox
    Friend WithEvents pnlSmartIceberg As System.Windows.Forms.Panel
End Class
