<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSectorList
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSectorList))
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.List = New C1.Win.C1TrueDBGrid.C1TrueDBGrid()
        Me.cmdUpdate = New System.Windows.Forms.Button()
        Me.cmdAdjust = New System.Windows.Forms.Button()
        Me.cmdDisplay = New System.Windows.Forms.Button()
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.cmdReset = New System.Windows.Forms.Button()
        Me.cmdList = New System.Windows.Forms.Button()
        Me.lblFilterB2B = New System.Windows.Forms.Label()
        Me.fraFilter = New System.Windows.Forms.GroupBox()
        Me.cmbFilterB2B = New GXComboBox.GComboBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.statusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.progress = New System.Windows.Forms.ToolStripProgressBar()
        CType(Me.List, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraFilter.SuspendLayout()
        CType(Me.cmbFilterB2B, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(602, 440)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(80, 27)
        Me.cmdCancel.TabIndex = 6
        Me.cmdCancel.Text = "cmdCancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'List
        '
        Me.List.AllowColMove = False
        Me.List.AllowColSelect = False
        Me.List.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                        Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.List.ExtendRightColumn = True
        Me.List.GroupByCaption = "Drag a column header here to group by that column"
        Me.List.Images.Add(CType(resources.GetObject("List.Images"), System.Drawing.Image))
        Me.List.Location = New System.Drawing.Point(10, 68)
        Me.List.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRow
        Me.List.MultiSelect = C1.Win.C1TrueDBGrid.MultiSelectEnum.Simple
        Me.List.Name = "List"
        Me.List.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.List.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.List.PreviewInfo.ZoomFactor = 75.0R
        Me.List.PrintInfo.PageSettings = CType(resources.GetObject("List.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
        Me.List.RowHeight = 15
        Me.List.Size = New System.Drawing.Size(672, 363)
        Me.List.TabIndex = 1
        Me.List.Text = "C1TrueDBGrid1"
        Me.List.PropBag = resources.GetString("List.PropBag")
        '
        'cmdUpdate
        '
        Me.cmdUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdUpdate.BackColor = System.Drawing.SystemColors.Control
        Me.cmdUpdate.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdUpdate.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdUpdate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdUpdate.Location = New System.Drawing.Point(133, 440)
        Me.cmdUpdate.Name = "cmdUpdate"
        Me.cmdUpdate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdUpdate.Size = New System.Drawing.Size(80, 27)
        Me.cmdUpdate.TabIndex = 2
        Me.cmdUpdate.Text = "cmdUpdate"
        Me.cmdUpdate.UseVisualStyleBackColor = True
        '
        'cmdAdjust
        '
        Me.cmdAdjust.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAdjust.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAdjust.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAdjust.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAdjust.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAdjust.Location = New System.Drawing.Point(391, 440)
        Me.cmdAdjust.Name = "cmdAdjust"
        Me.cmdAdjust.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAdjust.Size = New System.Drawing.Size(205, 27)
        Me.cmdAdjust.TabIndex = 5
        Me.cmdAdjust.Text = "cmdAdjust"
        Me.cmdAdjust.UseVisualStyleBackColor = True
        '
        'cmdDisplay
        '
        Me.cmdDisplay.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDisplay.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDisplay.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDisplay.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDisplay.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDisplay.Location = New System.Drawing.Point(219, 440)
        Me.cmdDisplay.Name = "cmdDisplay"
        Me.cmdDisplay.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDisplay.Size = New System.Drawing.Size(80, 27)
        Me.cmdDisplay.TabIndex = 3
        Me.cmdDisplay.Text = "cmdDisplay"
        Me.cmdDisplay.UseVisualStyleBackColor = True
        '
        'cmdPrint
        '
        Me.cmdPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdPrint.BackColor = System.Drawing.SystemColors.Control
        Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrint.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPrint.Location = New System.Drawing.Point(305, 440)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrint.Size = New System.Drawing.Size(80, 27)
        Me.cmdPrint.TabIndex = 4
        Me.cmdPrint.Text = "cmdPrint"
        Me.cmdPrint.UseVisualStyleBackColor = True
        '
        'cmdReset
        '
        Me.cmdReset.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdReset.BackColor = System.Drawing.SystemColors.Control
        Me.cmdReset.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdReset.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdReset.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdReset.Location = New System.Drawing.Point(584, 19)
        Me.cmdReset.Name = "cmdReset"
        Me.cmdReset.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdReset.Size = New System.Drawing.Size(80, 27)
        Me.cmdReset.TabIndex = 0
        Me.cmdReset.Text = "cmdReset"
        Me.cmdReset.UseVisualStyleBackColor = True
        '
        'cmdList
        '
        Me.cmdList.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdList.BackColor = System.Drawing.SystemColors.Control
        Me.cmdList.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdList.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdList.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdList.Location = New System.Drawing.Point(501, 19)
        Me.cmdList.Name = "cmdList"
        Me.cmdList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdList.Size = New System.Drawing.Size(80, 27)
        Me.cmdList.TabIndex = 3
        Me.cmdList.Text = "cmdList"
        Me.cmdList.UseVisualStyleBackColor = True
        '
        'lblFilterB2B
        '
        Me.lblFilterB2B.AutoSize = True
        Me.lblFilterB2B.BackColor = System.Drawing.SystemColors.Control
        Me.lblFilterB2B.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFilterB2B.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFilterB2B.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFilterB2B.Location = New System.Drawing.Point(16, 24)
        Me.lblFilterB2B.Name = "lblFilterB2B"
        Me.lblFilterB2B.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFilterB2B.Size = New System.Drawing.Size(80, 16)
        Me.lblFilterB2B.TabIndex = 0
        Me.lblFilterB2B.Text = "lblFilterB2B :"
        '
        'fraFilter
        '
        Me.fraFilter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fraFilter.Controls.Add(Me.cmbFilterB2B)
        Me.fraFilter.Controls.Add(Me.cmdReset)
        Me.fraFilter.Controls.Add(Me.lblFilterB2B)
        Me.fraFilter.Controls.Add(Me.cmdList)
        Me.fraFilter.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.fraFilter.Location = New System.Drawing.Point(10, 2)
        Me.fraFilter.Name = "fraFilter"
        Me.fraFilter.Size = New System.Drawing.Size(672, 54)
        Me.fraFilter.TabIndex = 0
        Me.fraFilter.TabStop = False
        Me.fraFilter.Text = "fraFilter"
        '
        'cmbFilterB2B
        '
        Me.cmbFilterB2B.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbFilterB2B.BackColor = System.Drawing.SystemColors.Window
        Me.cmbFilterB2B.FontSize = CType(10, Short)
        Me.cmbFilterB2B.GEnabled = True
        Me.cmbFilterB2B.Location = New System.Drawing.Point(132, 20)
        Me.cmbFilterB2B.Mask = Nothing
        Me.cmbFilterB2B.MaxLength = CType(0, Short)
        Me.cmbFilterB2B.Name = "cmbFilterB2B"
        Me.cmbFilterB2B.SelectedIndex = -1
        Me.cmbFilterB2B.SelectedItem = Nothing
        Me.cmbFilterB2B.Size = New System.Drawing.Size(354, 24)
        Me.cmbFilterB2B.TabIndex = 2
        Me.cmbFilterB2B.Tabul = True
        Me.cmbFilterB2B.TextProportion = 0.16R
        Me.cmbFilterB2B.UpperLower = False
        Me.cmbFilterB2B.VisibleText = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.statusLabel, Me.progress})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 478)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(694, 22)
        Me.StatusStrip1.TabIndex = 8
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'statusLabel
        '
        Me.statusLabel.Name = "statusLabel"
        Me.statusLabel.Size = New System.Drawing.Size(679, 17)
        Me.statusLabel.Spring = True
        Me.statusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'progress
        '
        Me.progress.Name = "progress"
        Me.progress.Size = New System.Drawing.Size(100, 16)
        Me.progress.Visible = False
        '
        'frmSectorList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(694, 500)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.fraFilter)
        Me.Controls.Add(Me.List)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdAdjust)
        Me.Controls.Add(Me.cmdPrint)
        Me.Controls.Add(Me.cmdDisplay)
        Me.Controls.Add(Me.cmdUpdate)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSectorList"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmSectorList"
        CType(Me.List, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraFilter.ResumeLayout(False)
        Me.fraFilter.PerformLayout()
        CType(Me.cmbFilterB2B, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents List As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Public WithEvents cmdUpdate As System.Windows.Forms.Button
    Public WithEvents cmdAdjust As System.Windows.Forms.Button
    Public WithEvents cmdDisplay As System.Windows.Forms.Button
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Public WithEvents cmdReset As System.Windows.Forms.Button
    Public WithEvents cmdList As System.Windows.Forms.Button
    Public WithEvents lblFilterB2B As System.Windows.Forms.Label
    Friend WithEvents fraFilter As System.Windows.Forms.GroupBox
    Friend WithEvents cmbFilterB2B As GXComboBox.GComboBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents statusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents progress As System.Windows.Forms.ToolStripProgressBar
End Class
