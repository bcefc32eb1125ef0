<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class StatisticsChartControlDialog
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(StatisticsChartControlDialog))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.YAutoCheckBox = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.YMinimumNumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.YMaximumNumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.XAutoCheckBox = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.XSizeNumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.YMinimumNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.YMaximumNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.XSizeNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(142, 204)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 2
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        resources.ApplyResources(Me.Cancel_Button, "Cancel_Button")
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.YAutoCheckBox)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.YMinimumNumericUpDown)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.YMaximumNumericUpDown)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(276, 102)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        '
        'YAutoCheckBox
        '
        Me.YAutoCheckBox.AutoSize = True
        Me.YAutoCheckBox.Checked = True
        Me.YAutoCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.YAutoCheckBox.Location = New System.Drawing.Point(12, 20)
        Me.YAutoCheckBox.Name = "YAutoCheckBox"
        Me.YAutoCheckBox.TabIndex = 0
        resources.ApplyResources(Me.YAutoCheckBox, "YAutoCheckBox")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 48)
        Me.Label1.Name = "Label1"
        resources.ApplyResources(Me.Label1, "Label1")
        '
        'YMinimumNumericUpDown
        '
        Me.YMinimumNumericUpDown.DecimalPlaces = 3
        Me.YMinimumNumericUpDown.Enabled = False
        Me.YMinimumNumericUpDown.Location = New System.Drawing.Point(100, 45)
        Me.YMinimumNumericUpDown.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.YMinimumNumericUpDown.Minimum = New Decimal(New Integer() {1000000, 0, 0, -2147483648})
        Me.YMinimumNumericUpDown.Name = "YMinimumNumericUpDown"
        Me.YMinimumNumericUpDown.Size = New System.Drawing.Size(120, 19)
        Me.YMinimumNumericUpDown.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 75)
        Me.Label2.Name = "Label2"
        resources.ApplyResources(Me.Label2, "Label2")
        '
        'YMaximumNumericUpDown
        '
        Me.YMaximumNumericUpDown.DecimalPlaces = 3
        Me.YMaximumNumericUpDown.Enabled = False
        Me.YMaximumNumericUpDown.Location = New System.Drawing.Point(100, 72)
        Me.YMaximumNumericUpDown.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.YMaximumNumericUpDown.Minimum = New Decimal(New Integer() {1000000, 0, 0, -2147483648})
        Me.YMaximumNumericUpDown.Name = "YMaximumNumericUpDown"
        Me.YMaximumNumericUpDown.Size = New System.Drawing.Size(120, 19)
        Me.YMaximumNumericUpDown.TabIndex = 2
        Me.YMaximumNumericUpDown.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.XAutoCheckBox)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.XSizeNumericUpDown)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 122)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(276, 74)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        '
        'XAutoCheckBox
        '
        Me.XAutoCheckBox.AutoSize = True
        Me.XAutoCheckBox.Checked = True
        Me.XAutoCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.XAutoCheckBox.Location = New System.Drawing.Point(12, 20)
        Me.XAutoCheckBox.Name = "XAutoCheckBox"
        Me.XAutoCheckBox.TabIndex = 0
        resources.ApplyResources(Me.XAutoCheckBox, "XAutoCheckBox")
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 48)
        Me.Label3.Name = "Label3"
        resources.ApplyResources(Me.Label3, "Label3")
        '
        'XSizeNumericUpDown
        '
        Me.XSizeNumericUpDown.Enabled = False
        Me.XSizeNumericUpDown.Location = New System.Drawing.Point(100, 45)
        Me.XSizeNumericUpDown.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.XSizeNumericUpDown.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.XSizeNumericUpDown.Name = "XSizeNumericUpDown"
        Me.XSizeNumericUpDown.Size = New System.Drawing.Size(120, 19)
        Me.XSizeNumericUpDown.TabIndex = 1
        Me.XSizeNumericUpDown.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'StatisticsChartControlDialog
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(300, 243)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "StatisticsChartControlDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        resources.ApplyResources(Me, "$this")
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.YMinimumNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.YMaximumNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.XSizeNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents YAutoCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents YMinimumNumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents YMaximumNumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents XAutoCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents XSizeNumericUpDown As System.Windows.Forms.NumericUpDown
End Class
