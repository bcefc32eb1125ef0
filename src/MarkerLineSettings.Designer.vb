<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MarkerLineSettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MarkerLineSettings))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.UpperHeaderLabel = New System.Windows.Forms.Label()
        Me.LowerHeaderLabel = New System.Windows.Forms.Label()
        Me.NoteLabel = New System.Windows.Forms.Label()
        Me.LineWidthLabel = New System.Windows.Forms.Label()
        Me.LineWidthNumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.UpperColorLabel = New System.Windows.Forms.Label()
        Me.UpperColorComboBox = New System.Windows.Forms.ComboBox()
        Me.LowerColorLabel = New System.Windows.Forms.Label()
        Me.LowerColorComboBox = New System.Windows.Forms.ComboBox()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.LineWidthNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(262, 442)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 30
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
        'UpperHeaderLabel
        '
        Me.UpperHeaderLabel.AutoSize = True
        Me.UpperHeaderLabel.Location = New System.Drawing.Point(200, 12)
        Me.UpperHeaderLabel.Name = "UpperHeaderLabel"
        resources.ApplyResources(Me.UpperHeaderLabel, "UpperHeaderLabel")
        '
        'LowerHeaderLabel
        '
        Me.LowerHeaderLabel.AutoSize = True
        Me.LowerHeaderLabel.Location = New System.Drawing.Point(300, 12)
        Me.LowerHeaderLabel.Name = "LowerHeaderLabel"
        resources.ApplyResources(Me.LowerHeaderLabel, "LowerHeaderLabel")
        '
        'ChartLabels, UpperNumericUpDowns, LowerNumericUpDowns: グラフ1～12 の閾値
        '(My.Settings.memoryupline1～12, memorydownline1～12)
        '
        Dim titles As String() = Dialog1.ChartTitles()
        For i As Integer = 0 To 11
            Dim y As Integer = 32 + i * 26
            Dim chartLabel As New System.Windows.Forms.Label()
            chartLabel.AutoSize = True
            chartLabel.Location = New System.Drawing.Point(12, y + 3)
            chartLabel.Name = "ChartLabel" & (i + 1)
            chartLabel.Text = titles(i)
            Me.UpperNumericUpDowns(i) = New System.Windows.Forms.NumericUpDown()
            Me.UpperNumericUpDowns(i).DecimalPlaces = 3
            Me.UpperNumericUpDowns(i).Location = New System.Drawing.Point(200, y)
            Me.UpperNumericUpDowns(i).Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
            Me.UpperNumericUpDowns(i).Minimum = New Decimal(New Integer() {1000000, 0, 0, -2147483648})
            Me.UpperNumericUpDowns(i).Name = "UpperNumericUpDown" & (i + 1)
            Me.UpperNumericUpDowns(i).Size = New System.Drawing.Size(90, 19)
            Me.UpperNumericUpDowns(i).TabIndex = i * 2
            Me.LowerNumericUpDowns(i) = New System.Windows.Forms.NumericUpDown()
            Me.LowerNumericUpDowns(i).DecimalPlaces = 3
            Me.LowerNumericUpDowns(i).Location = New System.Drawing.Point(300, y)
            Me.LowerNumericUpDowns(i).Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
            Me.LowerNumericUpDowns(i).Minimum = New Decimal(New Integer() {1000000, 0, 0, -2147483648})
            Me.LowerNumericUpDowns(i).Name = "LowerNumericUpDown" & (i + 1)
            Me.LowerNumericUpDowns(i).Size = New System.Drawing.Size(90, 19)
            Me.LowerNumericUpDowns(i).TabIndex = i * 2 + 1
            Me.Controls.Add(chartLabel)
            Me.Controls.Add(Me.UpperNumericUpDowns(i))
            Me.Controls.Add(Me.LowerNumericUpDowns(i))
        Next
        '
        'NoteLabel
        '
        Me.NoteLabel.AutoSize = True
        Me.NoteLabel.Location = New System.Drawing.Point(200, 348)
        Me.NoteLabel.Name = "NoteLabel"
        resources.ApplyResources(Me.NoteLabel, "NoteLabel")
        '
        'LineWidthLabel
        '
        Me.LineWidthLabel.AutoSize = True
        Me.LineWidthLabel.Location = New System.Drawing.Point(12, 373)
        Me.LineWidthLabel.Name = "LineWidthLabel"
        resources.ApplyResources(Me.LineWidthLabel, "LineWidthLabel")
        '
        'LineWidthNumericUpDown
        '
        Me.LineWidthNumericUpDown.Location = New System.Drawing.Point(200, 370)
        Me.LineWidthNumericUpDown.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.LineWidthNumericUpDown.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.LineWidthNumericUpDown.Name = "LineWidthNumericUpDown"
        Me.LineWidthNumericUpDown.Size = New System.Drawing.Size(90, 19)
        Me.LineWidthNumericUpDown.TabIndex = 24
        Me.LineWidthNumericUpDown.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'UpperColorLabel
        '
        Me.UpperColorLabel.AutoSize = True
        Me.UpperColorLabel.Location = New System.Drawing.Point(12, 399)
        Me.UpperColorLabel.Name = "UpperColorLabel"
        resources.ApplyResources(Me.UpperColorLabel, "UpperColorLabel")
        '
        'UpperColorComboBox
        '
        Me.UpperColorComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.UpperColorComboBox.Items.AddRange(New Object() {resources.GetString("ColorItems"), resources.GetString("ColorItems1"), resources.GetString("ColorItems2")})
        Me.UpperColorComboBox.ItemHeight = 18
        Me.UpperColorComboBox.Location = New System.Drawing.Point(200, 396)
        Me.UpperColorComboBox.Name = "UpperColorComboBox"
        Me.UpperColorComboBox.Size = New System.Drawing.Size(90, 20)
        Me.UpperColorComboBox.TabIndex = 25
        '
        'LowerColorLabel
        '
        Me.LowerColorLabel.AutoSize = True
        Me.LowerColorLabel.Location = New System.Drawing.Point(12, 425)
        Me.LowerColorLabel.Name = "LowerColorLabel"
        resources.ApplyResources(Me.LowerColorLabel, "LowerColorLabel")
        '
        'LowerColorComboBox
        '
        Me.LowerColorComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LowerColorComboBox.Items.AddRange(New Object() {resources.GetString("ColorItems"), resources.GetString("ColorItems1"), resources.GetString("ColorItems2")})
        Me.LowerColorComboBox.ItemHeight = 18
        Me.LowerColorComboBox.Location = New System.Drawing.Point(200, 422)
        Me.LowerColorComboBox.Name = "LowerColorComboBox"
        Me.LowerColorComboBox.Size = New System.Drawing.Size(90, 20)
        Me.LowerColorComboBox.TabIndex = 26
        '
        'MarkerLineSettings
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(420, 481)
        Me.Controls.Add(Me.UpperHeaderLabel)
        Me.Controls.Add(Me.LowerHeaderLabel)
        Me.Controls.Add(Me.NoteLabel)
        Me.Controls.Add(Me.LineWidthLabel)
        Me.Controls.Add(Me.LineWidthNumericUpDown)
        Me.Controls.Add(Me.UpperColorLabel)
        Me.Controls.Add(Me.UpperColorComboBox)
        Me.Controls.Add(Me.LowerColorLabel)
        Me.Controls.Add(Me.LowerColorComboBox)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MarkerLineSettings"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        resources.ApplyResources(Me, "$this")
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.LineWidthNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents UpperHeaderLabel As System.Windows.Forms.Label
    Friend WithEvents LowerHeaderLabel As System.Windows.Forms.Label
    Friend UpperNumericUpDowns(11) As System.Windows.Forms.NumericUpDown
    Friend LowerNumericUpDowns(11) As System.Windows.Forms.NumericUpDown
    Friend WithEvents NoteLabel As System.Windows.Forms.Label
    Friend WithEvents LineWidthLabel As System.Windows.Forms.Label
    Friend WithEvents LineWidthNumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents UpperColorLabel As System.Windows.Forms.Label
    Friend WithEvents UpperColorComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents LowerColorLabel As System.Windows.Forms.Label
    Friend WithEvents LowerColorComboBox As System.Windows.Forms.ComboBox
End Class
