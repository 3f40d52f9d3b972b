Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfig
#Region "Windows Form Designer generated code "
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing AndAlso components IsNot Nothing Then
			components.Dispose()
		End If
		MyBase.Dispose(Disposing)
	End Sub
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConfig))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.fraSectorAdjust = New System.Windows.Forms.GroupBox
		Me.GcmbAdjustTax = New GXComboBox.GComboBox
		Me.lblSectorAdjTax = New System.Windows.Forms.Label
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.cmdOK = New System.Windows.Forms.Button
		Me.lblSector3 = New System.Windows.Forms.Label
		Me.lblSector2 = New System.Windows.Forms.Label
		Me.lblSector1 = New System.Windows.Forms.Label
		Me.TabControl1 = New System.Windows.Forms.TabControl
		Me.TabPage1 = New System.Windows.Forms.TabPage
		Me.TableLayoutPanel17 = New System.Windows.Forms.TableLayoutPanel
		Me.pgRemIndivSelector = New PriceGroupSelector
		Me.pgOutContractSelector = New PriceGroupSelector
		Me.pgNetIndivSelector = New PriceGroupSelector
		Me.pgRemGroupSelector = New PriceGroupSelector
		Me.TabPage3 = New System.Windows.Forms.TabPage
		Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel
		Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel
		Me.cmdAddB2BType = New System.Windows.Forms.Button
		Me.cmdDeleteB2BType = New System.Windows.Forms.Button
		Me.lblB2BTypeSelected = New System.Windows.Forms.Label
		Me.lblB2BType = New System.Windows.Forms.Label
		Me.lstB2BType = New System.Windows.Forms.ListBox
		Me.lstB2BTypeSelected = New System.Windows.Forms.ListBox
		Me.TabPage2 = New System.Windows.Forms.TabPage
		Me.chkIgnoreMinValues = New System.Windows.Forms.CheckBox
		Me.GCmbPublicPriceGroup = New GXComboBox.GComboBox
		Me.GCmbOutContract = New GXComboBox.GComboBox
		Me.GCmbCalendar = New GXComboBox.GComboBox
		Me.GCmbSector3 = New GXComboBox.GComboBox
		Me.GCmbSector2 = New GXComboBox.GComboBox
		Me.GCmbSector1 = New GXComboBox.GComboBox
		Me.lblPublicPriceGroup = New System.Windows.Forms.Label
		Me.lblOutContract = New System.Windows.Forms.Label
		Me.lblCalendar = New System.Windows.Forms.Label
		Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel
		Me.TableLayoutPanel6 = New System.Windows.Forms.TableLayoutPanel
		Me.TableLayoutPanel8 = New System.Windows.Forms.TableLayoutPanel
		Me.Button1 = New System.Windows.Forms.Button
		Me.Button2 = New System.Windows.Forms.Button
		Me.TableLayoutPanel10 = New System.Windows.Forms.TableLayoutPanel
		Me.TableLayoutPanel11 = New System.Windows.Forms.TableLayoutPanel
		Me.Button3 = New System.Windows.Forms.Button
		Me.Button4 = New System.Windows.Forms.Button
		Me.TableLayoutPanel12 = New System.Windows.Forms.TableLayoutPanel
		Me.Button5 = New System.Windows.Forms.Button
		Me.Button6 = New System.Windows.Forms.Button
		Me.TableLayoutPanel13 = New System.Windows.Forms.TableLayoutPanel
		Me.Button7 = New System.Windows.Forms.Button
		Me.Button8 = New System.Windows.Forms.Button
		Me.TableLayoutPanel14 = New System.Windows.Forms.TableLayoutPanel
		Me.TableLayoutPanel15 = New System.Windows.Forms.TableLayoutPanel
		Me.Button9 = New System.Windows.Forms.Button
		Me.Button10 = New System.Windows.Forms.Button
		Me.TableLayoutPanel16 = New System.Windows.Forms.TableLayoutPanel
		Me.Button11 = New System.Windows.Forms.Button
		Me.Button12 = New System.Windows.Forms.Button
		Me.pgNetGroupSelector = New PriceGroupSelector
		Me.fraSectorAdjust.SuspendLayout()
		CType(Me.GcmbAdjustTax, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.TabControl1.SuspendLayout()
		Me.TabPage1.SuspendLayout()
		Me.TableLayoutPanel17.SuspendLayout()
		Me.TabPage3.SuspendLayout()
		Me.TableLayoutPanel3.SuspendLayout()
		Me.TableLayoutPanel4.SuspendLayout()
		Me.TabPage2.SuspendLayout()
		CType(Me.GCmbPublicPriceGroup, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.GCmbOutContract, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.GCmbCalendar, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.GCmbSector3, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.GCmbSector2, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.GCmbSector1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.TableLayoutPanel8.SuspendLayout()
		Me.TableLayoutPanel10.SuspendLayout()
		Me.TableLayoutPanel11.SuspendLayout()
		Me.TableLayoutPanel12.SuspendLayout()
		Me.TableLayoutPanel13.SuspendLayout()
		Me.TableLayoutPanel14.SuspendLayout()
		Me.TableLayoutPanel15.SuspendLayout()
		Me.TableLayoutPanel16.SuspendLayout()
		Me.SuspendLayout()
		'
		'fraSectorAdjust
		'
		Me.fraSectorAdjust.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.fraSectorAdjust.BackColor = System.Drawing.SystemColors.Control
		Me.fraSectorAdjust.Controls.Add(Me.GcmbAdjustTax)
		Me.fraSectorAdjust.Controls.Add(Me.lblSectorAdjTax)
		Me.fraSectorAdjust.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.fraSectorAdjust.Location = New System.Drawing.Point(20, 281)
		Me.fraSectorAdjust.Name = "fraSectorAdjust"
		Me.fraSectorAdjust.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraSectorAdjust.Size = New System.Drawing.Size(614, 78)
		Me.fraSectorAdjust.TabIndex = 11
		Me.fraSectorAdjust.TabStop = False
		Me.fraSectorAdjust.Text = "fraSectorAdjust"
		'
		'GcmbAdjustTax
		'
		Me.GcmbAdjustTax.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.GcmbAdjustTax.BackColor = System.Drawing.SystemColors.Window
		Me.GcmbAdjustTax.FontSize = CType(10, Short)
		Me.GcmbAdjustTax.GEnabled = True
		Me.GcmbAdjustTax.Location = New System.Drawing.Point(173, 37)
		Me.GcmbAdjustTax.Mask = Nothing
		Me.GcmbAdjustTax.MaxLength = CType(5, Short)
		Me.GcmbAdjustTax.Name = "GcmbAdjustTax"
		Me.GcmbAdjustTax.SelectedIndex = -1
		Me.GcmbAdjustTax.SelectedItem = Nothing
		Me.GcmbAdjustTax.Size = New System.Drawing.Size(400, 24)
		Me.GcmbAdjustTax.TabIndex = 1
		Me.GcmbAdjustTax.Tabul = True
		Me.GcmbAdjustTax.TextProportion = 0.16
		Me.GcmbAdjustTax.UpperLower = False
		Me.GcmbAdjustTax.VisibleText = True
		'
		'lblSectorAdjTax
		'
		Me.lblSectorAdjTax.AutoSize = True
		Me.lblSectorAdjTax.BackColor = System.Drawing.SystemColors.Control
		Me.lblSectorAdjTax.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblSectorAdjTax.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblSectorAdjTax.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblSectorAdjTax.Location = New System.Drawing.Point(38, 37)
		Me.lblSectorAdjTax.Name = "lblSectorAdjTax"
		Me.lblSectorAdjTax.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblSectorAdjTax.Size = New System.Drawing.Size(107, 16)
		Me.lblSectorAdjTax.TabIndex = 0
		Me.lblSectorAdjTax.Text = "lblSectorAdjTax :"
		'
		'cmdCancel
		'
		Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
		Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.cmdCancel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCancel.Location = New System.Drawing.Point(591, 432)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.Yes
		Me.cmdCancel.Size = New System.Drawing.Size(80, 27)
		Me.cmdCancel.TabIndex = 1
		Me.cmdCancel.Text = "cmdCancel"
		Me.cmdCancel.UseVisualStyleBackColor = True
		'
		'cmdOK
		'
		Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
		Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdOK.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdOK.Location = New System.Drawing.Point(505, 432)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.Yes
		Me.cmdOK.Size = New System.Drawing.Size(80, 27)
		Me.cmdOK.TabIndex = 0
		Me.cmdOK.Text = "cmdOK"
		Me.cmdOK.UseVisualStyleBackColor = True
		'
		'lblSector3
		'
		Me.lblSector3.AutoSize = True
		Me.lblSector3.BackColor = System.Drawing.SystemColors.Control
		Me.lblSector3.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblSector3.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblSector3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblSector3.Location = New System.Drawing.Point(55, 99)
		Me.lblSector3.Name = "lblSector3"
		Me.lblSector3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblSector3.Size = New System.Drawing.Size(74, 16)
		Me.lblSector3.TabIndex = 4
		Me.lblSector3.Text = "lblSector3 :"
		'
		'lblSector2
		'
		Me.lblSector2.AutoSize = True
		Me.lblSector2.BackColor = System.Drawing.SystemColors.Control
		Me.lblSector2.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblSector2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblSector2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblSector2.Location = New System.Drawing.Point(55, 69)
		Me.lblSector2.Name = "lblSector2"
		Me.lblSector2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblSector2.Size = New System.Drawing.Size(74, 16)
		Me.lblSector2.TabIndex = 2
		Me.lblSector2.Text = "lblSector2 :"
		'
		'lblSector1
		'
		Me.lblSector1.AutoSize = True
		Me.lblSector1.BackColor = System.Drawing.SystemColors.Control
		Me.lblSector1.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblSector1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblSector1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblSector1.Location = New System.Drawing.Point(55, 39)
		Me.lblSector1.Name = "lblSector1"
		Me.lblSector1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblSector1.Size = New System.Drawing.Size(74, 16)
		Me.lblSector1.TabIndex = 0
		Me.lblSector1.Text = "lblSector1 :"
		'
		'TabControl1
		'
		Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.TabControl1.Controls.Add(Me.TabPage1)
		Me.TabControl1.Controls.Add(Me.TabPage3)
		Me.TabControl1.Controls.Add(Me.TabPage2)
		Me.TabControl1.Location = New System.Drawing.Point(6, 6)
		Me.TabControl1.Name = "TabControl1"
		Me.TabControl1.SelectedIndex = 0
		Me.TabControl1.Size = New System.Drawing.Size(665, 418)
		Me.TabControl1.TabIndex = 0
		'
		'TabPage1
		'
		Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
		Me.TabPage1.Controls.Add(Me.TableLayoutPanel17)
		Me.TabPage1.Location = New System.Drawing.Point(4, 25)
		Me.TabPage1.Name = "TabPage1"
		Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
		Me.TabPage1.Size = New System.Drawing.Size(657, 389)
		Me.TabPage1.TabIndex = 0
		Me.TabPage1.Text = "TabPage1"
		'
		'TableLayoutPanel17
		'
		Me.TableLayoutPanel17.ColumnCount = 3
		Me.TableLayoutPanel17.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
		Me.TableLayoutPanel17.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
		Me.TableLayoutPanel17.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
		Me.TableLayoutPanel17.Controls.Add(Me.pgNetGroupSelector, 1, 1)
		Me.TableLayoutPanel17.Controls.Add(Me.pgRemIndivSelector, 0, 0)
		Me.TableLayoutPanel17.Controls.Add(Me.pgOutContractSelector, 2, 1)
		Me.TableLayoutPanel17.Controls.Add(Me.pgNetIndivSelector, 0, 1)
		Me.TableLayoutPanel17.Controls.Add(Me.pgRemGroupSelector, 1, 0)
		Me.TableLayoutPanel17.Dock = System.Windows.Forms.DockStyle.Fill
		Me.TableLayoutPanel17.Location = New System.Drawing.Point(3, 3)
		Me.TableLayoutPanel17.Name = "TableLayoutPanel17"
		Me.TableLayoutPanel17.RowCount = 2
		Me.TableLayoutPanel17.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
		Me.TableLayoutPanel17.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
		Me.TableLayoutPanel17.Size = New System.Drawing.Size(651, 383)
		Me.TableLayoutPanel17.TabIndex = 1
		'
		'pgRemIndivSelector
		'
		Me.pgRemIndivSelector.Dock = System.Windows.Forms.DockStyle.Fill
		Me.pgRemIndivSelector.Items = CType(resources.GetObject("pgRemIndivSelector.Items"), System.Collections.Generic.List(Of GBasic.GItem))
		Me.pgRemIndivSelector.Location = New System.Drawing.Point(3, 3)
		Me.pgRemIndivSelector.Name = "pgRemIndivSelector"
		Me.pgRemIndivSelector.Size = New System.Drawing.Size(211, 185)
		Me.pgRemIndivSelector.TabIndex = 0
		'
		'pgOutContractSelector
		'
		Me.pgOutContractSelector.Dock = System.Windows.Forms.DockStyle.Fill
		Me.pgOutContractSelector.Items = CType(resources.GetObject("pgOutContractSelector.Items"), System.Collections.Generic.List(Of GBasic.GItem))
		Me.pgOutContractSelector.Location = New System.Drawing.Point(437, 194)
		Me.pgOutContractSelector.Name = "pgOutContractSelector"
		Me.pgOutContractSelector.Size = New System.Drawing.Size(211, 186)
		Me.pgOutContractSelector.TabIndex = 0
		'
		'pgNetIndivSelector
		'
		Me.pgNetIndivSelector.Dock = System.Windows.Forms.DockStyle.Fill
		Me.pgNetIndivSelector.Items = CType(resources.GetObject("pgNetIndivSelector.Items"), System.Collections.Generic.List(Of GBasic.GItem))
		Me.pgNetIndivSelector.Location = New System.Drawing.Point(3, 194)
		Me.pgNetIndivSelector.Name = "pgNetIndivSelector"
		Me.pgNetIndivSelector.Size = New System.Drawing.Size(211, 186)
		Me.pgNetIndivSelector.TabIndex = 0
		'
		'pgRemGroupSelector
		'
		Me.pgRemGroupSelector.Dock = System.Windows.Forms.DockStyle.Fill
		Me.pgRemGroupSelector.Items = CType(resources.GetObject("pgRemGroupSelector.Items"), System.Collections.Generic.List(Of GBasic.GItem))
		Me.pgRemGroupSelector.Location = New System.Drawing.Point(220, 3)
		Me.pgRemGroupSelector.Name = "pgRemGroupSelector"
		Me.pgRemGroupSelector.Size = New System.Drawing.Size(211, 185)
		Me.pgRemGroupSelector.TabIndex = 0
		'
		'TabPage3
		'
		Me.TabPage3.BackColor = System.Drawing.SystemColors.Control
		Me.TabPage3.Controls.Add(Me.TableLayoutPanel3)
		Me.TabPage3.Location = New System.Drawing.Point(4, 25)
		Me.TabPage3.Name = "TabPage3"
		Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
		Me.TabPage3.Size = New System.Drawing.Size(657, 389)
		Me.TabPage3.TabIndex = 2
		Me.TabPage3.Text = "TabPage3"
		'
		'TableLayoutPanel3
		'
		Me.TableLayoutPanel3.ColumnCount = 3
		Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
		Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
		Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
		Me.TableLayoutPanel3.Controls.Add(Me.TableLayoutPanel4, 1, 1)
		Me.TableLayoutPanel3.Controls.Add(Me.lblB2BTypeSelected, 2, 0)
		Me.TableLayoutPanel3.Controls.Add(Me.lblB2BType, 0, 0)
		Me.TableLayoutPanel3.Controls.Add(Me.lstB2BType, 0, 1)
		Me.TableLayoutPanel3.Controls.Add(Me.lstB2BTypeSelected, 2, 1)
		Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
		Me.TableLayoutPanel3.Location = New System.Drawing.Point(3, 3)
		Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
		Me.TableLayoutPanel3.RowCount = 2
		Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
		Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.TableLayoutPanel3.Size = New System.Drawing.Size(651, 383)
		Me.TableLayoutPanel3.TabIndex = 7
		'
		'TableLayoutPanel4
		'
		Me.TableLayoutPanel4.ColumnCount = 1
		Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
		Me.TableLayoutPanel4.Controls.Add(Me.cmdAddB2BType, 0, 0)
		Me.TableLayoutPanel4.Controls.Add(Me.cmdDeleteB2BType, 0, 1)
		Me.TableLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Fill
		Me.TableLayoutPanel4.Location = New System.Drawing.Point(303, 23)
		Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
		Me.TableLayoutPanel4.RowCount = 2
		Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
		Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
		Me.TableLayoutPanel4.Size = New System.Drawing.Size(44, 357)
		Me.TableLayoutPanel4.TabIndex = 7
		'
		'cmdAddB2BType
		'
		Me.cmdAddB2BType.Anchor = System.Windows.Forms.AnchorStyles.Bottom
		Me.cmdAddB2BType.BackColor = System.Drawing.SystemColors.Control
		Me.cmdAddB2BType.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdAddB2BType.Enabled = False
		Me.cmdAddB2BType.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdAddB2BType.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdAddB2BType.Location = New System.Drawing.Point(3, 148)
		Me.cmdAddB2BType.Name = "cmdAddB2BType"
		Me.cmdAddB2BType.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdAddB2BType.Size = New System.Drawing.Size(38, 27)
		Me.cmdAddB2BType.TabIndex = 2
		Me.cmdAddB2BType.Text = ">"
		Me.cmdAddB2BType.UseVisualStyleBackColor = True
		'
		'cmdDeleteB2BType
		'
		Me.cmdDeleteB2BType.Anchor = System.Windows.Forms.AnchorStyles.Top
		Me.cmdDeleteB2BType.BackColor = System.Drawing.SystemColors.Control
		Me.cmdDeleteB2BType.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdDeleteB2BType.Enabled = False
		Me.cmdDeleteB2BType.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdDeleteB2BType.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdDeleteB2BType.Location = New System.Drawing.Point(3, 181)
		Me.cmdDeleteB2BType.Name = "cmdDeleteB2BType"
		Me.cmdDeleteB2BType.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdDeleteB2BType.Size = New System.Drawing.Size(38, 27)
		Me.cmdDeleteB2BType.TabIndex = 3
		Me.cmdDeleteB2BType.Text = "<"
		Me.cmdDeleteB2BType.UseVisualStyleBackColor = True
		'
		'lblB2BTypeSelected
		'
		Me.lblB2BTypeSelected.BackColor = System.Drawing.SystemColors.Control
		Me.lblB2BTypeSelected.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblB2BTypeSelected.Dock = System.Windows.Forms.DockStyle.Fill
		Me.lblB2BTypeSelected.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblB2BTypeSelected.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblB2BTypeSelected.Location = New System.Drawing.Point(353, 0)
		Me.lblB2BTypeSelected.Name = "lblB2BTypeSelected"
		Me.lblB2BTypeSelected.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblB2BTypeSelected.Size = New System.Drawing.Size(295, 20)
		Me.lblB2BTypeSelected.TabIndex = 4
		Me.lblB2BTypeSelected.Text = "lblB2BTypeSelected  :"
		'
		'lblB2BType
		'
		Me.lblB2BType.BackColor = System.Drawing.SystemColors.Control
		Me.lblB2BType.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblB2BType.Dock = System.Windows.Forms.DockStyle.Fill
		Me.lblB2BType.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblB2BType.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblB2BType.Location = New System.Drawing.Point(3, 0)
		Me.lblB2BType.Name = "lblB2BType"
		Me.lblB2BType.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblB2BType.Size = New System.Drawing.Size(294, 20)
		Me.lblB2BType.TabIndex = 0
		Me.lblB2BType.Text = "lblB2BType :"
		'
		'lstB2BType
		'
		Me.lstB2BType.BackColor = System.Drawing.SystemColors.Window
		Me.lstB2BType.Cursor = System.Windows.Forms.Cursors.Default
		Me.lstB2BType.Dock = System.Windows.Forms.DockStyle.Fill
		Me.lstB2BType.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lstB2BType.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lstB2BType.IntegralHeight = False
		Me.lstB2BType.ItemHeight = 16
		Me.lstB2BType.Location = New System.Drawing.Point(3, 23)
		Me.lstB2BType.Name = "lstB2BType"
		Me.lstB2BType.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lstB2BType.Size = New System.Drawing.Size(294, 357)
		Me.lstB2BType.Sorted = True
		Me.lstB2BType.TabIndex = 1
		'
		'lstB2BTypeSelected
		'
		Me.lstB2BTypeSelected.BackColor = System.Drawing.SystemColors.Window
		Me.lstB2BTypeSelected.Cursor = System.Windows.Forms.Cursors.Default
		Me.lstB2BTypeSelected.Dock = System.Windows.Forms.DockStyle.Fill
		Me.lstB2BTypeSelected.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lstB2BTypeSelected.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lstB2BTypeSelected.IntegralHeight = False
		Me.lstB2BTypeSelected.ItemHeight = 16
		Me.lstB2BTypeSelected.Location = New System.Drawing.Point(353, 23)
		Me.lstB2BTypeSelected.Name = "lstB2BTypeSelected"
		Me.lstB2BTypeSelected.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lstB2BTypeSelected.Size = New System.Drawing.Size(295, 357)
		Me.lstB2BTypeSelected.Sorted = True
		Me.lstB2BTypeSelected.TabIndex = 5
		'
		'TabPage2
		'
		Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
		Me.TabPage2.Controls.Add(Me.chkIgnoreMinValues)
		Me.TabPage2.Controls.Add(Me.GCmbPublicPriceGroup)
		Me.TabPage2.Controls.Add(Me.GCmbOutContract)
		Me.TabPage2.Controls.Add(Me.GCmbCalendar)
		Me.TabPage2.Controls.Add(Me.GCmbSector3)
		Me.TabPage2.Controls.Add(Me.GCmbSector2)
		Me.TabPage2.Controls.Add(Me.GCmbSector1)
		Me.TabPage2.Controls.Add(Me.lblPublicPriceGroup)
		Me.TabPage2.Controls.Add(Me.lblOutContract)
		Me.TabPage2.Controls.Add(Me.lblCalendar)
		Me.TabPage2.Controls.Add(Me.lblSector1)
		Me.TabPage2.Controls.Add(Me.fraSectorAdjust)
		Me.TabPage2.Controls.Add(Me.lblSector2)
		Me.TabPage2.Controls.Add(Me.lblSector3)
		Me.TabPage2.Location = New System.Drawing.Point(4, 25)
		Me.TabPage2.Name = "TabPage2"
		Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
		Me.TabPage2.Size = New System.Drawing.Size(657, 389)
		Me.TabPage2.TabIndex = 1
		Me.TabPage2.Text = "TabPage2"
		'
		'chkIgnoreMinValues
		'
		Me.chkIgnoreMinValues.AutoSize = True
		Me.chkIgnoreMinValues.Location = New System.Drawing.Point(193, 235)
		Me.chkIgnoreMinValues.Name = "chkIgnoreMinValues"
		Me.chkIgnoreMinValues.Size = New System.Drawing.Size(141, 20)
		Me.chkIgnoreMinValues.TabIndex = 10
		Me.chkIgnoreMinValues.Text = "chkIgnoreMinValues"
		Me.chkIgnoreMinValues.UseVisualStyleBackColor = True
		Me.chkIgnoreMinValues.Visible = False
		'
		'GCmbPublicPriceGroup
		'
		Me.GCmbPublicPriceGroup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.GCmbPublicPriceGroup.BackColor = System.Drawing.SystemColors.Window
		Me.GCmbPublicPriceGroup.FontSize = CType(10, Short)
		Me.GCmbPublicPriceGroup.GEnabled = True
		Me.GCmbPublicPriceGroup.Location = New System.Drawing.Point(193, 202)
		Me.GCmbPublicPriceGroup.Mask = Nothing
		Me.GCmbPublicPriceGroup.MaxLength = CType(5, Short)
		Me.GCmbPublicPriceGroup.Name = "GCmbPublicPriceGroup"
		Me.GCmbPublicPriceGroup.SelectedIndex = -1
		Me.GCmbPublicPriceGroup.SelectedItem = Nothing
		Me.GCmbPublicPriceGroup.Size = New System.Drawing.Size(400, 24)
		Me.GCmbPublicPriceGroup.TabIndex = 9
		Me.GCmbPublicPriceGroup.Tabul = True
		Me.GCmbPublicPriceGroup.TextProportion = 0.16
		Me.GCmbPublicPriceGroup.UpperLower = False
		Me.GCmbPublicPriceGroup.VisibleText = True
		'
		'GCmbOutContract
		'
		Me.GCmbOutContract.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.GCmbOutContract.BackColor = System.Drawing.SystemColors.Window
		Me.GCmbOutContract.FontSize = CType(10, Short)
		Me.GCmbOutContract.GEnabled = True
		Me.GCmbOutContract.Location = New System.Drawing.Point(193, 172)
		Me.GCmbOutContract.Mask = Nothing
		Me.GCmbOutContract.MaxLength = CType(5, Short)
		Me.GCmbOutContract.Name = "GCmbOutContract"
		Me.GCmbOutContract.SelectedIndex = -1
		Me.GCmbOutContract.SelectedItem = Nothing
		Me.GCmbOutContract.Size = New System.Drawing.Size(400, 24)
		Me.GCmbOutContract.TabIndex = 9
		Me.GCmbOutContract.Tabul = True
		Me.GCmbOutContract.TextProportion = 0.16
		Me.GCmbOutContract.UpperLower = False
		Me.GCmbOutContract.VisibleText = True
		'
		'GCmbCalendar
		'
		Me.GCmbCalendar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.GCmbCalendar.BackColor = System.Drawing.SystemColors.Window
		Me.GCmbCalendar.FontSize = CType(10, Short)
		Me.GCmbCalendar.GEnabled = True
		Me.GCmbCalendar.Location = New System.Drawing.Point(193, 142)
		Me.GCmbCalendar.Mask = Nothing
		Me.GCmbCalendar.MaxLength = CType(5, Short)
		Me.GCmbCalendar.Name = "GCmbCalendar"
		Me.GCmbCalendar.SelectedIndex = -1
		Me.GCmbCalendar.SelectedItem = Nothing
		Me.GCmbCalendar.Size = New System.Drawing.Size(400, 24)
		Me.GCmbCalendar.TabIndex = 7
		Me.GCmbCalendar.Tabul = True
		Me.GCmbCalendar.TextProportion = 0.16
		Me.GCmbCalendar.UpperLower = False
		Me.GCmbCalendar.VisibleText = True
		'
		'GCmbSector3
		'
		Me.GCmbSector3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.GCmbSector3.BackColor = System.Drawing.SystemColors.Window
		Me.GCmbSector3.FontSize = CType(10, Short)
		Me.GCmbSector3.GEnabled = True
		Me.GCmbSector3.Location = New System.Drawing.Point(193, 91)
		Me.GCmbSector3.Mask = Nothing
		Me.GCmbSector3.MaxLength = CType(5, Short)
		Me.GCmbSector3.Name = "GCmbSector3"
		Me.GCmbSector3.SelectedIndex = -1
		Me.GCmbSector3.SelectedItem = Nothing
		Me.GCmbSector3.Size = New System.Drawing.Size(400, 24)
		Me.GCmbSector3.TabIndex = 5
		Me.GCmbSector3.Tabul = True
		Me.GCmbSector3.TextProportion = 0.16
		Me.GCmbSector3.UpperLower = False
		Me.GCmbSector3.VisibleText = True
		'
		'GCmbSector2
		'
		Me.GCmbSector2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.GCmbSector2.BackColor = System.Drawing.SystemColors.Window
		Me.GCmbSector2.FontSize = CType(10, Short)
		Me.GCmbSector2.GEnabled = True
		Me.GCmbSector2.Location = New System.Drawing.Point(193, 61)
		Me.GCmbSector2.Mask = Nothing
		Me.GCmbSector2.MaxLength = CType(5, Short)
		Me.GCmbSector2.Name = "GCmbSector2"
		Me.GCmbSector2.SelectedIndex = -1
		Me.GCmbSector2.SelectedItem = Nothing
		Me.GCmbSector2.Size = New System.Drawing.Size(400, 24)
		Me.GCmbSector2.TabIndex = 3
		Me.GCmbSector2.Tabul = True
		Me.GCmbSector2.TextProportion = 0.16
		Me.GCmbSector2.UpperLower = False
		Me.GCmbSector2.VisibleText = True
		'
		'GCmbSector1
		'
		Me.GCmbSector1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.GCmbSector1.BackColor = System.Drawing.SystemColors.Window
		Me.GCmbSector1.FontSize = CType(10, Short)
		Me.GCmbSector1.GEnabled = True
		Me.GCmbSector1.Location = New System.Drawing.Point(193, 31)
		Me.GCmbSector1.Mask = Nothing
		Me.GCmbSector1.MaxLength = CType(5, Short)
		Me.GCmbSector1.Name = "GCmbSector1"
		Me.GCmbSector1.SelectedIndex = -1
		Me.GCmbSector1.SelectedItem = Nothing
		Me.GCmbSector1.Size = New System.Drawing.Size(400, 24)
		Me.GCmbSector1.TabIndex = 1
		Me.GCmbSector1.Tabul = True
		Me.GCmbSector1.TextProportion = 0.16
		Me.GCmbSector1.UpperLower = False
		Me.GCmbSector1.VisibleText = True
		'
		'lblPublicPriceGroup
		'
		Me.lblPublicPriceGroup.AutoSize = True
		Me.lblPublicPriceGroup.BackColor = System.Drawing.SystemColors.Control
		Me.lblPublicPriceGroup.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblPublicPriceGroup.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblPublicPriceGroup.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblPublicPriceGroup.Location = New System.Drawing.Point(55, 205)
		Me.lblPublicPriceGroup.Name = "lblPublicPriceGroup"
		Me.lblPublicPriceGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblPublicPriceGroup.Size = New System.Drawing.Size(125, 16)
		Me.lblPublicPriceGroup.TabIndex = 8
		Me.lblPublicPriceGroup.Text = "lblPublicPriceGroup :"
		'
		'lblOutContract
		'
		Me.lblOutContract.AutoSize = True
		Me.lblOutContract.BackColor = System.Drawing.SystemColors.Control
		Me.lblOutContract.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblOutContract.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblOutContract.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblOutContract.Location = New System.Drawing.Point(55, 175)
		Me.lblOutContract.Name = "lblOutContract"
		Me.lblOutContract.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblOutContract.Size = New System.Drawing.Size(98, 16)
		Me.lblOutContract.TabIndex = 8
		Me.lblOutContract.Text = "lblOutContract :"
		'
		'lblCalendar
		'
		Me.lblCalendar.AutoSize = True
		Me.lblCalendar.BackColor = System.Drawing.SystemColors.Control
		Me.lblCalendar.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblCalendar.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblCalendar.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblCalendar.Location = New System.Drawing.Point(55, 145)
		Me.lblCalendar.Name = "lblCalendar"
		Me.lblCalendar.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblCalendar.Size = New System.Drawing.Size(81, 16)
		Me.lblCalendar.TabIndex = 6
		Me.lblCalendar.Text = "lblCalendar :"
		'
		'TableLayoutPanel5
		'
		Me.TableLayoutPanel5.ColumnCount = 3
		Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
		Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
		Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
		Me.TableLayoutPanel5.Location = New System.Drawing.Point(0, 0)
		Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
		Me.TableLayoutPanel5.RowCount = 2
		Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
		Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
		Me.TableLayoutPanel5.Size = New System.Drawing.Size(200, 100)
		Me.TableLayoutPanel5.TabIndex = 0
		'
		'TableLayoutPanel6
		'
		Me.TableLayoutPanel6.ColumnCount = 1
		Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
		Me.TableLayoutPanel6.Dock = System.Windows.Forms.DockStyle.Fill
		Me.TableLayoutPanel6.Location = New System.Drawing.Point(12, 23)
		Me.TableLayoutPanel6.Name = "TableLayoutPanel6"
		Me.TableLayoutPanel6.RowCount = 2
		Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
		Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
		Me.TableLayoutPanel6.Size = New System.Drawing.Size(44, 68)
		Me.TableLayoutPanel6.TabIndex = 7
		'
		'TableLayoutPanel8
		'
		Me.TableLayoutPanel8.ColumnCount = 1
		Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
		Me.TableLayoutPanel8.Controls.Add(Me.Button1, 0, 0)
		Me.TableLayoutPanel8.Location = New System.Drawing.Point(0, 0)
		Me.TableLayoutPanel8.Name = "TableLayoutPanel8"
		Me.TableLayoutPanel8.RowCount = 2
		Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
		Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
		Me.TableLayoutPanel8.Size = New System.Drawing.Size(200, 100)
		Me.TableLayoutPanel8.TabIndex = 0
		'
		'Button1
		'
		Me.Button1.Anchor = System.Windows.Forms.AnchorStyles.Bottom
		Me.Button1.BackColor = System.Drawing.SystemColors.Control
		Me.Button1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Button1.Enabled = False
		Me.Button1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Button1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Button1.Location = New System.Drawing.Point(81, 3)
		Me.Button1.Name = "Button1"
		Me.Button1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Button1.Size = New System.Drawing.Size(38, 14)
		Me.Button1.TabIndex = 2
		Me.Button1.Text = ">"
		Me.Button1.UseVisualStyleBackColor = True
		'
		'Button2
		'
		Me.Button2.Anchor = System.Windows.Forms.AnchorStyles.Top
		Me.Button2.BackColor = System.Drawing.SystemColors.Control
		Me.Button2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Button2.Enabled = False
		Me.Button2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Button2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Button2.Location = New System.Drawing.Point(81, 36)
		Me.Button2.Name = "Button2"
		Me.Button2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Button2.Size = New System.Drawing.Size(38, 27)
		Me.Button2.TabIndex = 3
		Me.Button2.Text = "<"
		Me.Button2.UseVisualStyleBackColor = True
		'
		'TableLayoutPanel10
		'
		Me.TableLayoutPanel10.ColumnCount = 1
		Me.TableLayoutPanel10.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
		Me.TableLayoutPanel10.Controls.Add(Me.TableLayoutPanel11, 0, 0)
		Me.TableLayoutPanel10.Location = New System.Drawing.Point(0, 0)
		Me.TableLayoutPanel10.Name = "TableLayoutPanel10"
		Me.TableLayoutPanel10.RowCount = 2
		Me.TableLayoutPanel10.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
		Me.TableLayoutPanel10.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
		Me.TableLayoutPanel10.Size = New System.Drawing.Size(200, 100)
		Me.TableLayoutPanel10.TabIndex = 0
		'
		'TableLayoutPanel11
		'
		Me.TableLayoutPanel11.ColumnCount = 1
		Me.TableLayoutPanel11.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
		Me.TableLayoutPanel11.Controls.Add(Me.Button3, 0, 0)
		Me.TableLayoutPanel11.Controls.Add(Me.Button4, 0, 1)
		Me.TableLayoutPanel11.Dock = System.Windows.Forms.DockStyle.Fill
		Me.TableLayoutPanel11.Location = New System.Drawing.Point(3, 3)
		Me.TableLayoutPanel11.Name = "TableLayoutPanel11"
		Me.TableLayoutPanel11.RowCount = 2
		Me.TableLayoutPanel11.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
		Me.TableLayoutPanel11.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
		Me.TableLayoutPanel11.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
		Me.TableLayoutPanel11.Size = New System.Drawing.Size(194, 14)
		Me.TableLayoutPanel11.TabIndex = 7
		'
		'Button3
		'
		Me.Button3.Anchor = System.Windows.Forms.AnchorStyles.Bottom
		Me.Button3.BackColor = System.Drawing.SystemColors.Control
		Me.Button3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Button3.Enabled = False
		Me.Button3.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Button3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Button3.Location = New System.Drawing.Point(81, 3)
		Me.Button3.Name = "Button3"
		Me.Button3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Button3.Size = New System.Drawing.Size(32, 1)
		Me.Button3.TabIndex = 2
		Me.Button3.Text = ">"
		Me.Button3.UseVisualStyleBackColor = True
		'
		'Button4
		'
		Me.Button4.Anchor = System.Windows.Forms.AnchorStyles.Top
		Me.Button4.BackColor = System.Drawing.SystemColors.Control
		Me.Button4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Button4.Enabled = False
		Me.Button4.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Button4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Button4.Location = New System.Drawing.Point(81, 10)
		Me.Button4.Name = "Button4"
		Me.Button4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Button4.Size = New System.Drawing.Size(32, 1)
		Me.Button4.TabIndex = 3
		Me.Button4.Text = "<"
		Me.Button4.UseVisualStyleBackColor = True
		'
		'TableLayoutPanel12
		'
		Me.TableLayoutPanel12.ColumnCount = 1
		Me.TableLayoutPanel12.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
		Me.TableLayoutPanel12.Controls.Add(Me.Button5, 0, 0)
		Me.TableLayoutPanel12.Controls.Add(Me.Button6, 0, 1)
		Me.TableLayoutPanel12.Dock = System.Windows.Forms.DockStyle.Fill
		Me.TableLayoutPanel12.Location = New System.Drawing.Point(3, 100)
		Me.TableLayoutPanel12.Name = "TableLayoutPanel12"
		Me.TableLayoutPanel12.RowCount = 2
		Me.TableLayoutPanel12.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
		Me.TableLayoutPanel12.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
		Me.TableLayoutPanel12.Size = New System.Drawing.Size(194, 92)
		Me.TableLayoutPanel12.TabIndex = 9
		'
		'Button5
		'
		Me.Button5.Anchor = System.Windows.Forms.AnchorStyles.Bottom
		Me.Button5.BackColor = System.Drawing.SystemColors.Control
		Me.Button5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Button5.Enabled = False
		Me.Button5.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Button5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Button5.Location = New System.Drawing.Point(81, 16)
		Me.Button5.Name = "Button5"
		Me.Button5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Button5.Size = New System.Drawing.Size(32, 27)
		Me.Button5.TabIndex = 2
		Me.Button5.Text = ">"
		Me.Button5.UseVisualStyleBackColor = True
		'
		'Button6
		'
		Me.Button6.Anchor = System.Windows.Forms.AnchorStyles.Top
		Me.Button6.BackColor = System.Drawing.SystemColors.Control
		Me.Button6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Button6.Enabled = False
		Me.Button6.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Button6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Button6.Location = New System.Drawing.Point(81, 49)
		Me.Button6.Name = "Button6"
		Me.Button6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Button6.Size = New System.Drawing.Size(32, 27)
		Me.Button6.TabIndex = 3
		Me.Button6.Text = "<"
		Me.Button6.UseVisualStyleBackColor = True
		'
		'TableLayoutPanel13
		'
		Me.TableLayoutPanel13.ColumnCount = 1
		Me.TableLayoutPanel13.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
		Me.TableLayoutPanel13.Controls.Add(Me.Button7, 0, 0)
		Me.TableLayoutPanel13.Dock = System.Windows.Forms.DockStyle.Fill
		Me.TableLayoutPanel13.Location = New System.Drawing.Point(0, 0)
		Me.TableLayoutPanel13.Name = "TableLayoutPanel13"
		Me.TableLayoutPanel13.RowCount = 2
		Me.TableLayoutPanel13.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
		Me.TableLayoutPanel13.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
		Me.TableLayoutPanel13.Size = New System.Drawing.Size(200, 100)
		Me.TableLayoutPanel13.TabIndex = 0
		'
		'Button7
		'
		Me.Button7.Anchor = System.Windows.Forms.AnchorStyles.Bottom
		Me.Button7.BackColor = System.Drawing.SystemColors.Control
		Me.Button7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Button7.Enabled = False
		Me.Button7.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Button7.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Button7.Location = New System.Drawing.Point(84, 3)
		Me.Button7.Name = "Button7"
		Me.Button7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Button7.Size = New System.Drawing.Size(32, 14)
		Me.Button7.TabIndex = 2
		Me.Button7.Text = ">"
		Me.Button7.UseVisualStyleBackColor = True
		'
		'Button8
		'
		Me.Button8.Anchor = System.Windows.Forms.AnchorStyles.Top
		Me.Button8.BackColor = System.Drawing.SystemColors.Control
		Me.Button8.Cursor = System.Windows.Forms.Cursors.Default
		Me.Button8.Enabled = False
		Me.Button8.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Button8.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Button8.Location = New System.Drawing.Point(84, 36)
		Me.Button8.Name = "Button8"
		Me.Button8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Button8.Size = New System.Drawing.Size(32, 27)
		Me.Button8.TabIndex = 3
		Me.Button8.Text = "<"
		Me.Button8.UseVisualStyleBackColor = True
		'
		'TableLayoutPanel14
		'
		Me.TableLayoutPanel14.ColumnCount = 1
		Me.TableLayoutPanel14.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
		Me.TableLayoutPanel14.Controls.Add(Me.TableLayoutPanel15, 0, 0)
		Me.TableLayoutPanel14.Location = New System.Drawing.Point(0, 0)
		Me.TableLayoutPanel14.Name = "TableLayoutPanel14"
		Me.TableLayoutPanel14.RowCount = 2
		Me.TableLayoutPanel14.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
		Me.TableLayoutPanel14.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
		Me.TableLayoutPanel14.Size = New System.Drawing.Size(200, 100)
		Me.TableLayoutPanel14.TabIndex = 0
		'
		'TableLayoutPanel15
		'
		Me.TableLayoutPanel15.ColumnCount = 1
		Me.TableLayoutPanel15.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
		Me.TableLayoutPanel15.Controls.Add(Me.Button9, 0, 0)
		Me.TableLayoutPanel15.Controls.Add(Me.Button10, 0, 1)
		Me.TableLayoutPanel15.Dock = System.Windows.Forms.DockStyle.Fill
		Me.TableLayoutPanel15.Location = New System.Drawing.Point(3, 3)
		Me.TableLayoutPanel15.Name = "TableLayoutPanel15"
		Me.TableLayoutPanel15.RowCount = 2
		Me.TableLayoutPanel15.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
		Me.TableLayoutPanel15.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
		Me.TableLayoutPanel15.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
		Me.TableLayoutPanel15.Size = New System.Drawing.Size(194, 14)
		Me.TableLayoutPanel15.TabIndex = 7
		'
		'Button9
		'
		Me.Button9.Anchor = System.Windows.Forms.AnchorStyles.Bottom
		Me.Button9.BackColor = System.Drawing.SystemColors.Control
		Me.Button9.Cursor = System.Windows.Forms.Cursors.Default
		Me.Button9.Enabled = False
		Me.Button9.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Button9.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Button9.Location = New System.Drawing.Point(81, 3)
		Me.Button9.Name = "Button9"
		Me.Button9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Button9.Size = New System.Drawing.Size(32, 1)
		Me.Button9.TabIndex = 2
		Me.Button9.Text = ">"
		Me.Button9.UseVisualStyleBackColor = True
		'
		'Button10
		'
		Me.Button10.Anchor = System.Windows.Forms.AnchorStyles.Top
		Me.Button10.BackColor = System.Drawing.SystemColors.Control
		Me.Button10.Cursor = System.Windows.Forms.Cursors.Default
		Me.Button10.Enabled = False
		Me.Button10.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Button10.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Button10.Location = New System.Drawing.Point(81, 10)
		Me.Button10.Name = "Button10"
		Me.Button10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Button10.Size = New System.Drawing.Size(32, 1)
		Me.Button10.TabIndex = 3
		Me.Button10.Text = "<"
		Me.Button10.UseVisualStyleBackColor = True
		'
		'TableLayoutPanel16
		'
		Me.TableLayoutPanel16.ColumnCount = 1
		Me.TableLayoutPanel16.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
		Me.TableLayoutPanel16.Controls.Add(Me.Button11, 0, 0)
		Me.TableLayoutPanel16.Controls.Add(Me.Button12, 0, 1)
		Me.TableLayoutPanel16.Dock = System.Windows.Forms.DockStyle.Fill
		Me.TableLayoutPanel16.Location = New System.Drawing.Point(3, 100)
		Me.TableLayoutPanel16.Name = "TableLayoutPanel16"
		Me.TableLayoutPanel16.RowCount = 2
		Me.TableLayoutPanel16.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
		Me.TableLayoutPanel16.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
		Me.TableLayoutPanel16.Size = New System.Drawing.Size(194, 92)
		Me.TableLayoutPanel16.TabIndex = 9
		'
		'Button11
		'
		Me.Button11.Anchor = System.Windows.Forms.AnchorStyles.Bottom
		Me.Button11.BackColor = System.Drawing.SystemColors.Control
		Me.Button11.Cursor = System.Windows.Forms.Cursors.Default
		Me.Button11.Enabled = False
		Me.Button11.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Button11.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Button11.Location = New System.Drawing.Point(81, 16)
		Me.Button11.Name = "Button11"
		Me.Button11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Button11.Size = New System.Drawing.Size(32, 27)
		Me.Button11.TabIndex = 2
		Me.Button11.Text = ">"
		Me.Button11.UseVisualStyleBackColor = True
		'
		'Button12
		'
		Me.Button12.Anchor = System.Windows.Forms.AnchorStyles.Top
		Me.Button12.BackColor = System.Drawing.SystemColors.Control
		Me.Button12.Cursor = System.Windows.Forms.Cursors.Default
		Me.Button12.Enabled = False
		Me.Button12.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Button12.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Button12.Location = New System.Drawing.Point(81, 49)
		Me.Button12.Name = "Button12"
		Me.Button12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Button12.Size = New System.Drawing.Size(32, 27)
		Me.Button12.TabIndex = 3
		Me.Button12.Text = "<"
		Me.Button12.UseVisualStyleBackColor = True
		'
		'pgNetGroupSelector
		'
		Me.pgNetGroupSelector.Dock = System.Windows.Forms.DockStyle.Fill
		Me.pgNetGroupSelector.Items = CType(resources.GetObject("pgNetGroupSelector.Items"), System.Collections.Generic.List(Of GBasic.GItem))
		Me.pgNetGroupSelector.Location = New System.Drawing.Point(220, 194)
		Me.pgNetGroupSelector.Name = "pgNetGroupSelector"
		Me.pgNetGroupSelector.Size = New System.Drawing.Size(211, 186)
		Me.pgNetGroupSelector.TabIndex = 1
		'
		'frmConfig
		'
		Me.AcceptButton = Me.cmdOK
		Me.AutoScaleBaseSize = New System.Drawing.Size(6, 16)
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.CancelButton = Me.cmdCancel
		Me.ClientSize = New System.Drawing.Size(680, 468)
		Me.Controls.Add(Me.TabControl1)
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.cmdOK)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(3, 22)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmConfig"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "frmConfig"
		Me.fraSectorAdjust.ResumeLayout(False)
		Me.fraSectorAdjust.PerformLayout()
		CType(Me.GcmbAdjustTax, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TabControl1.ResumeLayout(False)
		Me.TabPage1.ResumeLayout(False)
		Me.TableLayoutPanel17.ResumeLayout(False)
		Me.TabPage3.ResumeLayout(False)
		Me.TableLayoutPanel3.ResumeLayout(False)
		Me.TableLayoutPanel4.ResumeLayout(False)
		Me.TabPage2.ResumeLayout(False)
		Me.TabPage2.PerformLayout()
		CType(Me.GCmbPublicPriceGroup, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.GCmbOutContract, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.GCmbCalendar, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.GCmbSector3, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.GCmbSector2, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.GCmbSector1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TableLayoutPanel8.ResumeLayout(False)
		Me.TableLayoutPanel10.ResumeLayout(False)
		Me.TableLayoutPanel11.ResumeLayout(False)
		Me.TableLayoutPanel12.ResumeLayout(False)
		Me.TableLayoutPanel13.ResumeLayout(False)
		Me.TableLayoutPanel14.ResumeLayout(False)
		Me.TableLayoutPanel15.ResumeLayout(False)
		Me.TableLayoutPanel16.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
	Public WithEvents lblSectorAdjTax As System.Windows.Forms.Label
	Public WithEvents fraSectorAdjust As System.Windows.Forms.GroupBox
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents lblSector3 As System.Windows.Forms.Label
	Public WithEvents lblSector2 As System.Windows.Forms.Label
	Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
	Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
	Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
	Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
	Public WithEvents lstB2BType As System.Windows.Forms.ListBox
	Public WithEvents lblB2BType As System.Windows.Forms.Label
	Public WithEvents lblB2BTypeSelected As System.Windows.Forms.Label
	Public WithEvents lstB2BTypeSelected As System.Windows.Forms.ListBox
	Public WithEvents cmdDeleteB2BType As System.Windows.Forms.Button
	Public WithEvents cmdAddB2BType As System.Windows.Forms.Button
	Public WithEvents lblCalendar As System.Windows.Forms.Label
	Friend WithEvents GCmbSector3 As GXComboBox.GComboBox
	Friend WithEvents GCmbSector2 As GXComboBox.GComboBox
	Friend WithEvents GCmbSector1 As GXComboBox.GComboBox
	Friend WithEvents GCmbCalendar As GXComboBox.GComboBox
	Friend WithEvents GcmbAdjustTax As GXComboBox.GComboBox
	Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents TableLayoutPanel5 As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents TableLayoutPanel6 As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents TableLayoutPanel8 As System.Windows.Forms.TableLayoutPanel
	Public WithEvents Button1 As System.Windows.Forms.Button
	Public WithEvents Button2 As System.Windows.Forms.Button
	Friend WithEvents TableLayoutPanel10 As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents TableLayoutPanel11 As System.Windows.Forms.TableLayoutPanel
	Public WithEvents Button3 As System.Windows.Forms.Button
	Public WithEvents Button4 As System.Windows.Forms.Button
	Friend WithEvents TableLayoutPanel12 As System.Windows.Forms.TableLayoutPanel
	Public WithEvents Button5 As System.Windows.Forms.Button
	Public WithEvents Button6 As System.Windows.Forms.Button
	Friend WithEvents TableLayoutPanel13 As System.Windows.Forms.TableLayoutPanel
	Public WithEvents Button7 As System.Windows.Forms.Button
	Public WithEvents Button8 As System.Windows.Forms.Button
	Friend WithEvents TableLayoutPanel14 As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents TableLayoutPanel15 As System.Windows.Forms.TableLayoutPanel
	Public WithEvents Button9 As System.Windows.Forms.Button
	Public WithEvents Button10 As System.Windows.Forms.Button
	Friend WithEvents TableLayoutPanel16 As System.Windows.Forms.TableLayoutPanel
	Public WithEvents Button11 As System.Windows.Forms.Button
	Public WithEvents Button12 As System.Windows.Forms.Button
	Friend WithEvents GCmbOutContract As GXComboBox.GComboBox
	Public WithEvents lblOutContract As System.Windows.Forms.Label
	Friend WithEvents TableLayoutPanel17 As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents pgRemIndivSelector As PriceGroupSelector
	Friend WithEvents pgOutContractSelector As PriceGroupSelector
	Friend WithEvents pgNetIndivSelector As PriceGroupSelector
	Friend WithEvents chkIgnoreMinValues As System.Windows.Forms.CheckBox
	Friend WithEvents pgRemGroupSelector As PriceGroupSelector
	Friend WithEvents GCmbPublicPriceGroup As GXComboBox.GComboBox
	Public WithEvents lblPublicPriceGroup As System.Windows.Forms.Label
	Friend WithEvents pgNetGroupSelector As PriceGroupSelector
	Public WithEvents lblSector1 As System.Windows.Forms.Label
#End Region
End Class
