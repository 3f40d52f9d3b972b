<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PriceGroupSelector
    Inherits System.Windows.Forms.UserControl

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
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

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PriceGroupSelector))
        Me.lstItems = New System.Windows.Forms.ListBox()
        Me.cmdAddItem = New System.Windows.Forms.Button()
        Me.cmdRemoveItem = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstItems
        '
        Me.lstItems.BackColor = System.Drawing.SystemColors.Window
        Me.lstItems.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstItems.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstItems.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstItems.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstItems.IntegralHeight = False
        Me.lstItems.ItemHeight = 16
        Me.lstItems.Location = New System.Drawing.Point(3, 19)
        Me.lstItems.Name = "lstItems"
        Me.lstItems.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstItems.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstItems.Size = New System.Drawing.Size(266, 178)
        Me.lstItems.Sorted = True
        Me.lstItems.TabIndex = 1
        '
        'cmdAddItem
        '
        Me.cmdAddItem.Image = CType(resources.GetObject("cmdAddItem.Image"), System.Drawing.Image)
        Me.cmdAddItem.Location = New System.Drawing.Point(3, 3)
        Me.cmdAddItem.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.cmdAddItem.Name = "cmdAddItem"
        Me.cmdAddItem.Size = New System.Drawing.Size(24, 23)
        Me.cmdAddItem.TabIndex = 0
        Me.cmdAddItem.UseVisualStyleBackColor = True
        '
        'cmdRemoveItem
        '
        Me.cmdRemoveItem.Image = CType(resources.GetObject("cmdRemoveItem.Image"), System.Drawing.Image)
        Me.cmdRemoveItem.Location = New System.Drawing.Point(3, 26)
        Me.cmdRemoveItem.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.cmdRemoveItem.Name = "cmdRemoveItem"
        Me.cmdRemoveItem.Size = New System.Drawing.Size(24, 23)
        Me.cmdRemoveItem.TabIndex = 1
        Me.cmdRemoveItem.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel1, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lstItems, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblTitle, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(302, 200)
        Me.TableLayoutPanel1.TabIndex = 7
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.cmdAddItem)
        Me.FlowLayoutPanel1.Controls.Add(Me.cmdRemoveItem)
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(272, 16)
        Me.FlowLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(30, 69)
        Me.FlowLayoutPanel1.TabIndex = 9
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTitle.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.lblTitle.Location = New System.Drawing.Point(3, 0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(266, 16)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "lblTitle"
        '
        'PriceGroupSelector
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "PriceGroupSelector"
        Me.Size = New System.Drawing.Size(302, 200)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents lstItems As System.Windows.Forms.ListBox
    Friend WithEvents cmdAddItem As Button
    Friend WithEvents cmdRemoveItem As Button
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents FlowLayoutPanel1 As FlowLayoutPanel
    Friend WithEvents lblTitle As Label
End Class
