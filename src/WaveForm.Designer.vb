<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WaveForm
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WaveForm))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ファイルToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.開くToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.印刷ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.値表示ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.波形流速センサ1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.波形流速センサ2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.波形流速センサ3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.波形流速センサ4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.波形流速結果1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.波形流速結果2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.PrintForm1 = New Microsoft.VisualBasic.PowerPacks.Printing.PrintForm(Me.components)
        Me.StatisticsChartControl1 = New TrendViewerForMPS08B.StatisticsChartControl()
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ファイルToolStripMenuItem, Me.値表示ToolStripMenuItem, Me.波形流速センサ1, Me.波形流速センサ2, Me.波形流速センサ3, Me.波形流速センサ4, Me.波形流速結果1, Me.波形流速結果2})
        resources.ApplyResources(Me.MenuStrip1, "MenuStrip1")
        Me.MenuStrip1.Name = "MenuStrip1"
        '
        'ファイルToolStripMenuItem
        '
        Me.ファイルToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.開くToolStripMenuItem, Me.印刷ToolStripMenuItem})
        resources.ApplyResources(Me.ファイルToolStripMenuItem, "ファイルToolStripMenuItem")
        Me.ファイルToolStripMenuItem.Name = "ファイルToolStripMenuItem"
        '
        '開くToolStripMenuItem
        '
        Me.開くToolStripMenuItem.Name = "開くToolStripMenuItem"
        resources.ApplyResources(Me.開くToolStripMenuItem, "開くToolStripMenuItem")
        '
        '印刷ToolStripMenuItem
        '
        Me.印刷ToolStripMenuItem.Name = "印刷ToolStripMenuItem"
        resources.ApplyResources(Me.印刷ToolStripMenuItem, "印刷ToolStripMenuItem")
        '
        '値表示ToolStripMenuItem
        '
        resources.ApplyResources(Me.値表示ToolStripMenuItem, "値表示ToolStripMenuItem")
        Me.値表示ToolStripMenuItem.Name = "値表示ToolStripMenuItem"
        '
        '波形流速センサ1
        '
        resources.ApplyResources(Me.波形流速センサ1, "波形流速センサ1")
        Me.波形流速センサ1.Name = "波形流速センサ1"
        '
        '波形流速センサ2
        '
        resources.ApplyResources(Me.波形流速センサ2, "波形流速センサ2")
        Me.波形流速センサ2.Name = "波形流速センサ2"
        '
        '波形流速センサ3
        '
        resources.ApplyResources(Me.波形流速センサ3, "波形流速センサ3")
        Me.波形流速センサ3.Name = "波形流速センサ3"
        '
        '波形流速センサ4
        '
        resources.ApplyResources(Me.波形流速センサ4, "波形流速センサ4")
        Me.波形流速センサ4.Name = "波形流速センサ4"
        '
        '波形流速結果1
        '
        resources.ApplyResources(Me.波形流速結果1, "波形流速結果1")
        Me.波形流速結果1.Name = "波形流速結果1"
        '
        '波形流速結果2
        '
        resources.ApplyResources(Me.波形流速結果2, "波形流速結果2")
        Me.波形流速結果2.Name = "波形流速結果2"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        resources.ApplyResources(Me.StatusStrip1, "StatusStrip1")
        Me.StatusStrip1.Name = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        resources.ApplyResources(Me.ToolStripStatusLabel1, "ToolStripStatusLabel1")
        '
        'PrintForm1
        '
        Me.PrintForm1.DocumentName = "document"
        Me.PrintForm1.Form = Me
        Me.PrintForm1.PrintAction = System.Drawing.Printing.PrintAction.PrintToPrinter
        Me.PrintForm1.PrinterSettings = CType(resources.GetObject("PrintForm1.PrinterSettings"), System.Drawing.Printing.PrinterSettings)
        Me.PrintForm1.PrintFileName = Nothing
        '
        'StatisticsChartControl1
        '
        Me.StatisticsChartControl1.CursorPositon = 1
        resources.ApplyResources(Me.StatisticsChartControl1, "StatisticsChartControl1")
        Me.StatisticsChartControl1.Filename = Nothing
        Me.StatisticsChartControl1.IntervalX = 0
        Me.StatisticsChartControl1.Name = "StatisticsChartControl1"
        '
        'WaveForm
        '
        Me.AllowDrop = True
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.StatisticsChartControl1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "WaveForm"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatisticsChartControl1 As TrendViewerForMPS08B.StatisticsChartControl
    Friend WithEvents StatisticsChartControl2 As TrendViewerForMPS08B.StatisticsChartControl
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ファイルToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 開くToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents 印刷ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintForm1 As Microsoft.VisualBasic.PowerPacks.Printing.PrintForm
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents 値表示ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 波形流速センサ1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents 波形流速センサ2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents 波形流速センサ3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents 波形流速センサ4 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents 波形流速結果1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents 波形流速結果2 As System.Windows.Forms.ToolStripStatusLabel
End Class
