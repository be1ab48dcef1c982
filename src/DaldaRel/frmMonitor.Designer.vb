<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMonitor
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
        Me.cmsOrders = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiCancelOrder = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiCancelAllOrders = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnCancelCheckedOrders = New System.Windows.Forms.Button()
        Me.lsvOrders = New System.Windows.Forms.ListView()
        Me.chAlgoOrderID = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chStatus = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chFCMAccountID = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chAccountName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chInstrumentName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chSide = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chType = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chLimitPrice = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chStopPrice = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chTotalQuantity = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chFilledQuantity = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.btnCancelAllOrders = New System.Windows.Forms.Button()
        Me.cmsOrders.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmsOrders
        '
        Me.cmsOrders.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiCancelOrder, Me.tsmiCancelAllOrders})
        Me.cmsOrders.Name = "cmsOrders"
        Me.cmsOrders.Size = New System.Drawing.Size(222, 48)
        '
        'tsmiCancelOrder
        '
        Me.tsmiCancelOrder.Enabled = False
        Me.tsmiCancelOrder.Name = "tsmiCancelOrder"
        Me.tsmiCancelOrder.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.tsmiCancelOrder.Size = New System.Drawing.Size(221, 22)
        Me.tsmiCancelOrder.Text = "&Cancel Selected Orders"
        '
        'tsmiCancelAllOrders
        '
        Me.tsmiCancelAllOrders.Enabled = False
        Me.tsmiCancelAllOrders.Name = "tsmiCancelAllOrders"
        Me.tsmiCancelAllOrders.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.tsmiCancelAllOrders.Size = New System.Drawing.Size(221, 22)
        Me.tsmiCancelAllOrders.Text = "Cancel &All Orders"
        '
        'btnCancelCheckedOrders
        '
        Me.btnCancelCheckedOrders.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancelCheckedOrders.Enabled = False
        Me.btnCancelCheckedOrders.Location = New System.Drawing.Point(702, 340)
        Me.btnCancelCheckedOrders.Name = "btnCancelCheckedOrders"
        Me.btnCancelCheckedOrders.Size = New System.Drawing.Size(135, 23)
        Me.btnCancelCheckedOrders.TabIndex = 3
        Me.btnCancelCheckedOrders.Text = "Cancel Checked Orders"
        Me.btnCancelCheckedOrders.UseVisualStyleBackColor = True
        '
        'lsvOrders
        '
        Me.lsvOrders.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lsvOrders.CheckBoxes = True
        Me.lsvOrders.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chAlgoOrderID, Me.chStatus, Me.chFCMAccountID, Me.chAccountName, Me.chInstrumentName, Me.chSide, Me.chType, Me.chLimitPrice, Me.chStopPrice, Me.chTotalQuantity, Me.chFilledQuantity})
        Me.lsvOrders.ContextMenuStrip = Me.cmsOrders
        Me.lsvOrders.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lsvOrders.FullRowSelect = True
        Me.lsvOrders.GridLines = True
        Me.lsvOrders.HideSelection = False
        Me.lsvOrders.Location = New System.Drawing.Point(12, 12)
        Me.lsvOrders.Name = "lsvOrders"
        Me.lsvOrders.Size = New System.Drawing.Size(966, 322)
        Me.lsvOrders.TabIndex = 2
        Me.lsvOrders.UseCompatibleStateImageBehavior = False
        Me.lsvOrders.View = System.Windows.Forms.View.Details
        '
        'chAlgoOrderID
        '
        Me.chAlgoOrderID.Text = "Algo Order ID"
        Me.chAlgoOrderID.Width = 94
        '
        'chStatus
        '
        Me.chStatus.Text = "Status"
        Me.chStatus.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.chStatus.Width = 65
        '
        'chFCMAccountID
        '
        Me.chFCMAccountID.Text = "FCM Account ID"
        Me.chFCMAccountID.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.chFCMAccountID.Width = 108
        '
        'chAccountName
        '
        Me.chAccountName.Text = "Account Name"
        Me.chAccountName.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.chAccountName.Width = 100
        '
        'chInstrumentName
        '
        Me.chInstrumentName.Text = "Instrument Name"
        Me.chInstrumentName.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.chInstrumentName.Width = 116
        '
        'chSide
        '
        Me.chSide.Text = "Side"
        Me.chSide.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'chType
        '
        Me.chType.Text = "Type"
        Me.chType.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'chLimitPrice
        '
        Me.chLimitPrice.Text = "Limit Price"
        Me.chLimitPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.chLimitPrice.Width = 74
        '
        'chStopPrice
        '
        Me.chStopPrice.Text = "Stop Price"
        Me.chStopPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.chStopPrice.Width = 74
        '
        'chTotalQuantity
        '
        Me.chTotalQuantity.Text = "Total Quantity"
        Me.chTotalQuantity.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.chTotalQuantity.Width = 94
        '
        'chFilledQuantity
        '
        Me.chFilledQuantity.Text = "Filled Quantity"
        Me.chFilledQuantity.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.chFilledQuantity.Width = 96
        '
        'btnCancelAllOrders
        '
        Me.btnCancelAllOrders.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancelAllOrders.Enabled = False
        Me.btnCancelAllOrders.Location = New System.Drawing.Point(843, 340)
        Me.btnCancelAllOrders.Name = "btnCancelAllOrders"
        Me.btnCancelAllOrders.Size = New System.Drawing.Size(135, 23)
        Me.btnCancelAllOrders.TabIndex = 4
        Me.btnCancelAllOrders.Text = "Cancel All Orders"
        Me.btnCancelAllOrders.UseVisualStyleBackColor = True
        '
        'frmMonitor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(990, 370)
        Me.Controls.Add(Me.lsvOrders)
        Me.Controls.Add(Me.btnCancelAllOrders)
        Me.Controls.Add(Me.btnCancelCheckedOrders)
        Me.Icon = My.Resources.Resources.Algo_Order_Icon
        Me.Name = "frmMonitor"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " Algorithmic Orders Monitor"
        Me.cmsOrders.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmsOrders As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiCancelOrder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnCancelCheckedOrders As System.Windows.Forms.Button
    Friend WithEvents lsvOrders As System.Windows.Forms.ListView
    Friend WithEvents chFCMAccountID As System.Windows.Forms.ColumnHeader
    Friend WithEvents chInstrumentName As System.Windows.Forms.ColumnHeader
    Friend WithEvents chTotalQuantity As System.Windows.Forms.ColumnHeader
    Friend WithEvents chFilledQuantity As System.Windows.Forms.ColumnHeader
    Friend WithEvents chStatus As System.Windows.Forms.ColumnHeader
    Friend WithEvents tsmiCancelAllOrders As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnCancelAllOrders As System.Windows.Forms.Button
    Friend WithEvents chAlgoOrderID As System.Windows.Forms.ColumnHeader
    Friend WithEvents chSide As System.Windows.Forms.ColumnHeader
    Friend WithEvents chType As System.Windows.Forms.ColumnHeader
    Friend WithEvents chLimitPrice As System.Windows.Forms.ColumnHeader
    Friend WithEvents chAccountName As System.Windows.Forms.ColumnHeader
    Friend WithEvents chStopPrice As System.Windows.Forms.ColumnHeader
End Class
