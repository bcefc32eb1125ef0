<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Dialog1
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Dialog1))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Distance1NumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Distance2NumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.PercentCheckBox = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.NoiseRange1NumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.NoiseRange2NumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.Distance1NumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Distance2NumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NoiseRange1NumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NoiseRange2NumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(402, 362)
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
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(220, 340)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        '
        'ChartCheckBoxes: グラフ1～12 の表示チェック (My.Settings.CheckBox1～12)
        '
        For i As Integer = 0 To 11
            Me.ChartCheckBoxes(i) = New System.Windows.Forms.CheckBox()
            Me.ChartCheckBoxes(i).AutoSize = True
            Me.ChartCheckBoxes(i).Location = New System.Drawing.Point(12, 22 + i * 26)
            Me.ChartCheckBoxes(i).Name = "CheckBox" & (i + 1)
            Me.ChartCheckBoxes(i).TabIndex = i
            Me.GroupBox1.Controls.Add(Me.ChartCheckBoxes(i))
        Next
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.Distance1NumericUpDown)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Distance2NumericUpDown)
        Me.GroupBox2.Controls.Add(Me.PercentCheckBox)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.NoiseRange1NumericUpDown)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.NoiseRange2NumericUpDown)
        Me.GroupBox2.Location = New System.Drawing.Point(244, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(304, 340)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        '
        'SensorComboBoxes, ThresholdNumericUpDowns: 流速センサ1～4 のチャンネルと閾値
        '(センサ1・2 は 1・2 行目、センサ3・4 は 4・5 行目)
        '
        Dim sensorRows As Integer() = {0, 1, 3, 4}
        For i As Integer = 0 To 3
            Dim y As Integer = 24 + sensorRows(i) * 30
            Dim sensorLabel As New System.Windows.Forms.Label()
            sensorLabel.AutoSize = True
            sensorLabel.Location = New System.Drawing.Point(12, y + 4)
            sensorLabel.Name = "SensorLabel" & (i + 1)
            sensorLabel.Text = resources.GetString("SensorLabel.Text") & (i + 1)
            Me.SensorComboBoxes(i) = New System.Windows.Forms.ComboBox()
            Me.SensorComboBoxes(i).DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.SensorComboBoxes(i).Items.Add("-")
            For ch As Integer = 1 To 32
                Me.SensorComboBoxes(i).Items.Add("CH" & ch)
            Next
            Me.SensorComboBoxes(i).Location = New System.Drawing.Point(100, y)
            Me.SensorComboBoxes(i).Name = "SensorComboBox" & (i + 1)
            Me.SensorComboBoxes(i).Size = New System.Drawing.Size(80, 20)
            Me.SensorComboBoxes(i).SelectedIndex = 0
            Dim thresholdLabel As New System.Windows.Forms.Label()
            thresholdLabel.AutoSize = True
            thresholdLabel.Location = New System.Drawing.Point(190, y + 4)
            thresholdLabel.Name = "ThresholdLabel" & (i + 1)
            thresholdLabel.Text = resources.GetString("ThresholdLabel.Text") & (i + 1)
            Me.ThresholdNumericUpDowns(i) = New System.Windows.Forms.NumericUpDown()
            Me.ThresholdNumericUpDowns(i).DecimalPlaces = 2
            Me.ThresholdNumericUpDowns(i).Location = New System.Drawing.Point(226, y)
            Me.ThresholdNumericUpDowns(i).Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
            Me.ThresholdNumericUpDowns(i).Name = "ThresholdNumericUpDown" & (i + 1)
            Me.ThresholdNumericUpDowns(i).Size = New System.Drawing.Size(66, 19)
            Me.GroupBox2.Controls.Add(sensorLabel)
            Me.GroupBox2.Controls.Add(Me.SensorComboBoxes(i))
            Me.GroupBox2.Controls.Add(thresholdLabel)
            Me.GroupBox2.Controls.Add(Me.ThresholdNumericUpDowns(i))
        Next
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 88)
        Me.Label1.Name = "Label1"
        resources.ApplyResources(Me.Label1, "Label1")
        '
        'Distance1NumericUpDown
        '
        Me.Distance1NumericUpDown.DecimalPlaces = 2
        Me.Distance1NumericUpDown.Location = New System.Drawing.Point(100, 84)
        Me.Distance1NumericUpDown.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.Distance1NumericUpDown.Name = "Distance1NumericUpDown"
        Me.Distance1NumericUpDown.Size = New System.Drawing.Size(80, 19)
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 178)
        Me.Label2.Name = "Label2"
        resources.ApplyResources(Me.Label2, "Label2")
        '
        'Distance2NumericUpDown
        '
        Me.Distance2NumericUpDown.DecimalPlaces = 2
        Me.Distance2NumericUpDown.Location = New System.Drawing.Point(100, 174)
        Me.Distance2NumericUpDown.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.Distance2NumericUpDown.Name = "Distance2NumericUpDown"
        Me.Distance2NumericUpDown.Size = New System.Drawing.Size(80, 19)
        '
        'PercentCheckBox
        '
        Me.PercentCheckBox.AutoSize = True
        Me.PercentCheckBox.Location = New System.Drawing.Point(12, 206)
        Me.PercentCheckBox.Name = "PercentCheckBox"
        resources.ApplyResources(Me.PercentCheckBox, "PercentCheckBox")
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 238)
        Me.Label3.Name = "Label3"
        resources.ApplyResources(Me.Label3, "Label3")
        '
        'NoiseRange1NumericUpDown
        '
        Me.NoiseRange1NumericUpDown.DecimalPlaces = 3
        Me.NoiseRange1NumericUpDown.Location = New System.Drawing.Point(100, 234)
        Me.NoiseRange1NumericUpDown.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NoiseRange1NumericUpDown.Name = "NoiseRange1NumericUpDown"
        Me.NoiseRange1NumericUpDown.Size = New System.Drawing.Size(80, 19)
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 268)
        Me.Label4.Name = "Label4"
        resources.ApplyResources(Me.Label4, "Label4")
        '
        'NoiseRange2NumericUpDown
        '
        Me.NoiseRange2NumericUpDown.DecimalPlaces = 3
        Me.NoiseRange2NumericUpDown.Location = New System.Drawing.Point(100, 264)
        Me.NoiseRange2NumericUpDown.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NoiseRange2NumericUpDown.Name = "NoiseRange2NumericUpDown"
        Me.NoiseRange2NumericUpDown.Size = New System.Drawing.Size(80, 19)
        '
        'Dialog1
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(560, 401)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Dialog1"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        resources.ApplyResources(Me, "$this")
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.Distance1NumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Distance2NumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NoiseRange1NumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NoiseRange2NumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend ChartCheckBoxes(11) As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend SensorComboBoxes(3) As System.Windows.Forms.ComboBox
    Friend ThresholdNumericUpDowns(3) As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Distance1NumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Distance2NumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents PercentCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents NoiseRange1NumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents NoiseRange2NumericUpDown As System.Windows.Forms.NumericUpDown
End Class
