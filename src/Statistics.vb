' Holds the state for a statistics form: file-reading streams, per-shot lists, flow-sensor
' settings and results, and the designer-declared controls, including twelve
' StatisticsChartControl instances. The only logic shown is the form's KeyDown handler. It routes
' the four arrow keys to Button1_Click through Button4_Click, passing LastSelection as the sender.
' It then suppresses the key so the focused control does not also act on it. The lists and
' flow-sensor fields are shared class state; nothing in the shown code fills or reads them.
Imports System.Math
Imports System.Runtime
Imports Microsoft.VisualBasic
Imports System.IO
Imports System.Threading

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Statistics
    Inherits System.Windows.Forms.Form

    Private fs As System.IO.FileStream  'csvファイル読込用FileStream
    Private sr As System.IO.StreamReader    'csvファイル読込用StreamReader(上に同じく)

    Public StatisticsOpenFileName As String

    ''' <summary>
    ''' Inside this class the name DateTime means this field, not the System.DateTime type. Any code
    ''' here that needs the type must write System.DateTime in full, as FlowLastshotDateTime does
    ''' below.
    ''' </summary>
    Public DateTime As ArrayList
    Private ShotNo As ArrayList
    Public ShotNGJudge As ArrayList
    Private Interval As ArrayList

    ''' <summary>
    ''' These three lists and the mode flag are public, so other forms can read or replace them
    ''' directly. Of the group above, only DateTime and ShotNGJudge are public; ShotNo and Interval
    ''' are private.
    ''' </summary>
    Public ProcessDateTime As ArrayList
    Public ProcessShotNo As ArrayList
    Public ProcessInterval As ArrayList
    Public ProcessOperationmode As Boolean

    'センサ別メモリライン
    ''' <summary>
    ''' Sent as the sender when an arrow key triggers one of the button handlers. While it is
    ''' Nothing, those handlers receive Nothing as their sender.
    ''' </summary>
    Public LastSelection As StatisticsChartControl

    'MONITORシステム用(2012.04.04)
    'グラフを３列で表示
    'フォームのMinimumHeight

    '2013.04.16 added for flowsenser
    'ｃｓｖファイル項目数カウンタ
    Private CH_errorcount As Integer
    ''' <summary>
    ''' These counters are plain Integer fields, so each starts at zero until code assigns it.
    ''' Nothing in the shown code resets them between files.
    ''' </summary>
    Private CH_integralcount As Integer
    Private CH_peakcount As Integer
    Private CH_peak_integralcount As Integer
    Private CH_peak_timecount As Integer
    Private CH_section_averagecount As Integer
    Private CH_section_integral1count As Integer
    Private CH_section_integral2count As Integer
    Private CH_pointMonitorcount As Integer
    Private CH_eject_Monitorcount As Integer
    Private CH_RisingTimecount As Integer
    Private CH_FallingTimecount As Integer
    Private CH_maxcount As Integer
    Private CHindexcount As Integer
    Private underbercount As Integer

    ''' <summary>
    ''' The flow-sensor settings come in numbered sets of four (names, numbers, two kinds of
    ''' threshold, threshold times). Changing how many are used means touching every parallel set
    ''' together. The names and both threshold sets are public, but the numbers and threshold times
    ''' are private.
    ''' </summary>
    Public FlowSenserStatisticsName1 As String
    Public FlowSenserStatisticsName2 As String
    Public FlowSenserStatisticsName3 As String
    Public FlowSenserStatisticsName4 As String
    Private d As Double
    Private FlowSenserStatisticsNumber1 As String
    Private FlowSenserStatisticsNumber2 As String
    Private FlowSenserStatisticsNumber3 As String
    Private FlowSenserStatisticsNumber4 As String
    Public FlowSenserStatisticsThreshold1 As Double
    Public FlowSenserStatisticsThreshold2 As Double
    Public FlowSenserStatisticsThreshold3 As Double
    Public FlowSenserStatisticsThreshold4 As Double
    Public FlowSenserMathThreshold1 As Double
    Public FlowSenserMathThreshold2 As Double
    Public FlowSenserMathThreshold3 As Double
    Public FlowSenserMathThreshold4 As Double
    Public FlowSensorStatisticsModelog As Boolean
    ''' <summary>
    ''' Two distances and two noise ranges sit next to two time deltas and two speeds below. These
    ''' pairs are separate values, not copies of each other.
    ''' </summary>
    Public FlowSenserStatisticsDistance As Double
    Public FlowSenserStatisticsDistance2 As Double
    Private FlowThresholdTime1 As Double
    Private FlowThresholdTime2 As Double
    Private FlowThresholdTime3 As Double
    Private FlowThresholdTime4 As Double
    Public FlowSensorStatisticsNoiseRange1 As Double
    Public FlowSensorStatisticsNoiseRange2 As Double
    ''' <summary>
    ''' Visual Basic allows Unicode letters such as Δ in identifiers, so these names must be typed
    ''' exactly as declared.
    ''' </summary>
    Private FlowΔtime As Double
    Private FlowΔtime2 As Double
    Private FlowSpeed As Double
    Private FlowSpeed2 As Double
    Private FlowLogfilename As String
    Private FlowWaveFileAddress As String
    ''' <summary>
    ''' Written as System.DateTime because the DateTime field above hides the type name inside this
    ''' class. A bare DateTime here would refer to the ArrayList field.
    ''' </summary>
    Public FlowLastshotDateTime As System.DateTime
    Public FlowLastshotNo As Integer
    Private FlowtempFile As String
    Private Flowtempfilename As String
    Private Flowfname As String

    Private FlowShotNo As ArrayList

    Private FlowWaveDataReadLibeNo As ArrayList
    ''' <summary>
    ''' Declared as System.Array, so neither element type nor rank is fixed until an array is
    ''' assigned. Both fields are Nothing until then.
    ''' </summary>
    Private Flowchdata As System.Array
    Private FlowtempArray As System.Array
    Public FlowSpeedfileno As Integer
    Private FlowSpeedLastShotNo As Integer
    Private FlowSpeedLastLog1 As Double
    Private FlowSpeedLastLog2 As Double
    ''' <summary>
    ''' Public together with FlowSpeedfileno, while the last shot number and the last two log values
    ''' stay private to this form.
    ''' </summary>
    Public FlowSpeedcsvfile As String
    Private ReadCHtitle As String

#Region " コントロール宣言 "
    ''' <summary>
    ''' Declared Friend WithEvents so event handlers in the class can attach with Handles clauses.
    ''' Reassigning one of these fields moves those handlers to the new object.
    ''' </summary>
    Friend WithEvents Chart1 As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    ''' <summary>
    ''' Twelve chart controls of the same type as LastSelection. This is the type the arrow-key
    ''' handler passes on as the sender.
    ''' </summary>
    Friend WithEvents StatisticsChartControl1 As TrendViewerForMPS08B.StatisticsChartControl
    Friend WithEvents StatisticsChartControl2 As TrendViewerForMPS08B.StatisticsChartControl
    Friend WithEvents StatisticsChartControl3 As TrendViewerForMPS08B.StatisticsChartControl
    Friend WithEvents StatisticsChartControl4 As TrendViewerForMPS08B.StatisticsChartControl
    Friend WithEvents StatisticsChartControl5 As TrendViewerForMPS08B.StatisticsChartControl
    Friend WithEvents StatisticsChartControl6 As TrendViewerForMPS08B.StatisticsChartControl
    Friend WithEvents StatisticsChartControl7 As TrendViewerForMPS08B.StatisticsChartControl
    Friend WithEvents StatisticsChartControl8 As TrendViewerForMPS08B.StatisticsChartControl
    Friend WithEvents StatisticsChartControl9 As TrendViewerForMPS08B.StatisticsChartControl
    Friend WithEvents StatisticsChartControl10 As TrendViewerForMPS08B.StatisticsChartControl
    Friend WithEvents StatisticsChartControl11 As TrendViewerForMPS08B.StatisticsChartControl
    Friend WithEvents StatisticsChartControl12 As TrendViewerForMPS08B.StatisticsChartControl
    ''' <summary>
    ''' Declared WithEvents, but no Tick handler or start call appears in the shown code.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    'ステータスバー(功能未実装)
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel4 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents PrintForm1 As Microsoft.VisualBasic.PowerPacks.Printing.PrintForm
    Friend WithEvents ToolStripStatusLabel5 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents 画面切替ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 計測ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 統計ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 列表示ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 列表示ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 設定ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ファイルToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents トレンドToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 波形ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 印刷ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LanguageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnglishToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 日本語ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 中文ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 中文ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripStatusLabel6 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents プロセスToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripStatusLabel7 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel8 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel9 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel10 As System.Windows.Forms.ToolStripStatusLabel
#End Region

    ''' <summary>
    ''' Container for non-control components in the designer pattern. It stays Nothing unless the
    ''' initialization code creates it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer


    ''' <summary>
    ''' Logs the raw key value with Console.Write and no separator, so successive presses run
    ''' together in the console output.
    ''' </summary>
    Private Sub Statistics_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Console.Write(e.KeyValue)
        ' Each If stands alone, but a key value can match only one of them, so at
        ' most one handler runs per key press.
        If e.KeyValue = Keys.Left Then
            '←キーで　前のグラフ選択
            Button1_Click(LastSelection, e)
            ' Setting SuppressKeyPress also marks the event handled, so the focused control does
            ' not also receive the arrow key, for example to move focus or scroll.
            e.SuppressKeyPress = True
        End If
        If e.KeyValue = Keys.Right Then
            '→キーで　次のグラフ選択
            Button2_Click(LastSelection, e)
            ' Same suppression as for Left. Without it, Right could both trigger Button2_Click and
            ' reach the focused control.
            e.SuppressKeyPress = True
        End If
        ' Down goes to Button3_Click and Up goes to Button4_Click, so the key
        ' order is the reverse of the button numbering.
        If e.KeyValue = Keys.Down Then
            ' The KeyEventArgs is passed as the handler's event argument, so the button handler
            ' receives key data rather than a click's.
            Button3_Click(LastSelection, e)
            e.SuppressKeyPress = True
        End If
        If e.KeyValue = Keys.Up Then
            Button4_Click(LastSelection, e)
            ' Up is suppressed like the others, so none of the four arrow keys reaches the focused
            ' control after its button handler runs.
            e.SuppressKeyPress = True
        End If
    End Sub

End Class
