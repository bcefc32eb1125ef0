' Shows per-channel statistics in a grid beside a chart, and ties a clickable X cursor on the
' chart to shot records so that the wave file of the shot under the cursor can be opened. The
' table update methods turn one value list per channel into rows of mean, max, min and population
' standard deviation. They tint each channel cell with its series color, while the check box
' column and CHonoff keep series visibility across refills. Cursor moves, whether from the user or
' from CursorPositon, NextValue and PreviousValue, are clamped to 1..LogShotNo.Count and move the
' horizontal marker onto the series picked by a row header click. SetShotNo, SetDateTime and
' Filename must be set before the cursor is used, because clamping and wave file names read them;
' Option Compare Text makes the = and <> string tests here case-insensitive.
Option Compare Text

Imports System.Windows.Forms.DataVisualization.Charting

Public Class StatisticsChartControl
    ''' <summary>
    ''' The four events pass on chart cursor and view events for the X axis only, with Me as sender
    ''' and the chart's own event data as e.
    ''' </summary>
    Public Event AxisViewChanged(ByVal sender As Object, ByVal e As EventArgs)
    Public Event SelectionRangeChanged(ByVal sender As Object, ByVal e As EventArgs)
    Public Event SelectionRangeChanging(ByVal sender As Object, ByVal e As EventArgs)
    Public Event CursorPositionChanged(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Vertical cursor created in Load and installed as CursorX of ChartArea1; until Load has run
    ''' it is Nothing, which the CursorPositon setter checks for.
    ''' </summary>
    Private FCursor As DataVisualization.Charting.Cursor

    ''' <summary>
    ''' Number of X units the view scrolls by when the cursor leaves it; read through IntervalX.
    ''' </summary>
    Dim ChartIntervalX As Integer
    ''' <summary>
    ''' Per-channel shown flag indexed 1 to 32 like the grid's channel numbers. Table refills copy
    ''' it into the check box column, so a hidden channel stays unchecked after new data arrives.
    ''' </summary>
    Dim CHonoff(32) As Boolean
    ''' <summary>
    ''' Its Count is the highest cursor position, and entry id-1 belongs to cursor position id.
    ''' </summary>
    Dim LogShotNo As ArrayList '計測ﾃﾞｰﾀのShot№を格納

    ''' <summary>
    ''' Read at the same index as LogShotNo, so both lists need matching order and length.
    ''' </summary>
    Dim LogDateTime As ArrayList ''計測ﾃﾞｰﾀの時間を格納

    Dim ChartData As Object

    Dim LogSetLine As Object

    ''マウス操作結果を格納

    Dim Xmin As Double = 0

    ''マウス操作結果を格納

    Dim Xmax As Double = 0

    ''マウス操作結果を格納

    Dim Ymin As Double = 0

    ''マウス操作結果を格納

    Dim Ymax As Double = 0

    ''チャート表示ﾃﾞｰﾀｶｳﾝﾄ
    Dim chartpaintshotcount As Integer
    ''' <summary>
    ''' Late-bound series whose Y values MarkerUpdate, NextValue and PreviousValue read; Nothing
    ''' until a row header is clicked, which keeps the marker and both searches idle.
    ''' </summary>
    Public CurrentSeries

    Private StaticsCHMaxcounrlog As Integer = 0
    Private ProcessCHmaxcountlog As Integer = 0
    ''ファイル名（フルパス）
    Public LogFilename As String
    ''' <summary>
    ''' Set to LogFilename before each wave lookup and then overwritten by AllWaveFileName with the
    ''' ALL_ candidate path.
    ''' </summary>
    Public AllLogFilename As String
    Public ReplaceLogfilename As String
    Public AllReplaceLogfilename As String

    ''ウェーブフォームを表示するオブジェクト

    Private Shared Wform As WaveForm

    ''' <summary>
    ''' 1-based index of the shot under the cursor; the matching point index is this minus one.
    ''' </summary>
    Private ChartCursorPositon As Integer

    Public Property IntervalX() As Integer
        Get
            Return ChartIntervalX
        End Get
        Set(ByVal Value As Integer)
            ChartIntervalX = Value
        End Set
    End Property

    ''' <summary>
    ''' Standard and Tolerance take the average and standard deviation cells of the row last picked
    ''' by a row header click.
    ''' </summary>
    Public Standard As Double
    Public Tolerance As Double
    Dim SetLine As ArrayList
    Public processON As Boolean = False
    Public Chart_CH_maxcount As Integer = 0
    Public ChartProcessFileName As String = ""


    Public Sub SetChartData(ByRef Data)
        ChartData = Data
    End Sub
    ''' <summary>
    ''' These setters keep references to the caller's lists, so later changes made by the caller
    ''' show here without another call.
    ''' </summary>
    Public Sub SetShotNo(ByRef ShotNo As ArrayList)
        LogShotNo = ShotNo
    End Sub
    Public Sub SetDateTime(ByRef DateTime As ArrayList)
        LogDateTime = DateTime
    End Sub
    Public Sub Line(ByRef MemoryLine)
        LogSetLine = MemoryLine

    End Sub

   
    Private Sub StatisticsChartControl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Console.WriteLine(e.KeyCode)
    End Sub

    Private Sub StatisticsChartControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        FCursor = New DataVisualization.Charting.Cursor
        FCursor.LineColor = Color.Red
        FCursor.IsUserEnabled = True
        FCursor.IsUserSelectionEnabled = True
        ' An interval of 1 snaps the cursor to whole shot positions.
        FCursor.Interval = 1 'ｶｰｿﾙ最小位置

        Chart1.ChartAreas("ChartArea1").CursorX = FCursor

        ' All channels start shown; index 0 is never read by the grid code, which counts channels
        ' from 1.
        For i As Integer = 1 To 32
            CHonoff(i) = True


        Next
    End Sub

    ''' <summary>
    ''' Below 400 pixels the grid is hidden and the chart takes the full width; otherwise the chart
    ''' leaves room for the grid, e.g. 1000 wide with a 300 wide grid leaves 700 for the chart.
    ''' </summary>
    Private Sub StatisticsChartControl_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        If sender.width < 400 Then
            Chart1.Width = sender.width
            DataGridViewStatistics.Visible = False
        Else
            Chart1.Width = sender.width - DataGridViewStatistics.Width
            DataGridViewStatistics.Visible = True

        End If
    End Sub

    ''' <summary>
    ''' Takes one list per channel, indexed from 1, and fills one grid row per channel, row i-1 for
    ''' channel i; index 0 of the array is not read. The loop runs to Statistics.ModuleNumber * 8,
    ''' so the array, CHonoff and the chart's Series1..n must reach that channel.
    ''' </summary>
    Public Sub TableUpdateDBL(ByRef ArrayList() As ArrayList)

        'DataGridView1のデータをｸﾘｱ
        DataGridViewStatistics.Rows.Clear()
        chartpaintshotcount = 0
        'DataGridView1にユニット毎の平均値、Max、Min、σを入れる
        For i As Integer = 1 To Statistics.ModuleNumber * 8

            Dim Counter As Double()
            Dim avg As Double
            Dim Sigma As Double

            Counter = ArrayList(i).ToArray(GetType(Double))

            If Counter.Length <> 0 Then

                avg = Counter.Average()

                ' Population standard deviation: squared deviations divided by the count, not
                ' count-1. For 2,4,4,4,5,5,7,9 the mean is 5, the squared deviations sum to 32,
                ' 32/8 = 4 and sigma is 2.
                Sigma = Math.Sqrt(Counter.Select(Function(x) (x - avg) ^ 2).Sum() / Counter.Count())
                DataGridViewStatistics.Rows.Add(New Object() {CHonoff(i), i, avg, Counter.Max(), Counter.Min(), Sigma})

            ElseIf Counter.Length = 0 Then
                avg = 0
                Sigma = 0
                ' An empty channel gets only four cells, so avg and sigma land in the third and
                ' fourth columns and the remaining columns stay empty.
                DataGridViewStatistics.Rows.Add(New Object() {CHonoff(i), i, avg, Sigma})
            End If
            ' ApplyPaletteColors assigns palette colors to the series now, so Series.Color can be
            ' read before the chart has been painted.
            Chart1.ApplyPaletteColors()
            ' Column 1, the channel number, is tinted with the series color so each row shows
            ' which line it belongs to.
            Me.DataGridViewStatistics.Item(1, i - 1).Style.BackColor = Chart1.Series("Series" & i).Color

        Next


    End Sub

    ''' <summary>
    ''' Same as TableUpdateDBL for lists of Integer; the average and sigma are still Double, e.g.
    ''' values 1 and 2 average to 1.5.
    ''' </summary>
    Public Sub TableUpdateINT(ByRef ArrayList() As ArrayList)

        chartpaintshotcount = 0
        DataGridViewStatistics.Rows.Clear()
        'DataGridView1にユニット毎の平均値、Max、Min、σを入れる
        For i As Integer = 1 To Statistics.ModuleNumber * 8

            Dim Counter As Integer()
            Dim avg As Double
            Dim Sigma As Double

            Counter = ArrayList(i).ToArray(GetType(Integer))

            If Counter.Length <> 0 Then

                avg = Counter.Average()

                Sigma = Math.Sqrt(Counter.Select(Function(x) (x - avg) ^ 2).Sum() / Counter.Count())
                DataGridViewStatistics.Rows.Add(New Object() {CHonoff(i), i, avg, Counter.Max(), Counter.Min(), Sigma})

            ElseIf Counter.Length = 0 Then
                avg = 0
                Sigma = 0
                DataGridViewStatistics.Rows.Add(New Object() {CHonoff(i), i, avg, Sigma})
            End If
            Chart1.ApplyPaletteColors()
            Me.DataGridViewStatistics.Item(1, i - 1).Style.BackColor = Chart1.Series("Series" & i).Color

        Next
    End Sub

    ''' <summary>
    ''' Fills a single row, channel 1 and always checked, from one list, without touching colors.
    ''' The list needs at least one value: Average raises an exception on an empty sequence, and
    ''' there is no empty branch here.
    ''' </summary>
    Public Sub TableUpdate1(ByRef ArrayList1 As ArrayList)

        DataGridViewStatistics.Rows.Clear()
        'DataGridView1にユニット毎の平均値、Max、Min、σを入れる

        Dim Counter As Double()
        Dim avg As Double
        Dim Sigma As Double

        Counter = ArrayList1.ToArray(GetType(Double))

        avg = Counter.Average()

        Sigma = Math.Sqrt(Counter.Select(Function(x) (x - avg) ^ 2).Sum() / Counter.Count())
        DataGridViewStatistics.Rows.Add(New Object() {True, 1, avg, Counter.Max(), Counter.Min(), Sigma})

    End Sub


    ''' <summary>
    ''' Like TableUpdateDBL with two more columns: the maximum again and the sum of the values times
    ''' Interval, e.g. 1, 2 and 3 with Interval 0.5 give 3.
    ''' </summary>
    Public Sub TableUpdateInteg(ByRef ArrayList() As ArrayList, ByVal Interval As Double)
        ''★vb.netの機能アップしている関数無理やり使用しているので乗り換え時注意‼

        DataGridViewStatistics.Rows.Clear()
        'DataGridView1にユニット毎の平均値、Max、Min、σを入れる
        For i As Integer = 1 To Statistics.ModuleNumber * 8

            Dim Counter As Double()
            Dim avg As Double
            Dim Sigma As Double

            Counter = ArrayList(i).ToArray(GetType(Double))

            If Counter.Length <> 0 Then

                avg = Counter.Average()

                Sigma = Math.Sqrt(Counter.Select(Function(x) (x - avg) ^ 2).Sum() / Counter.Count())
                DataGridViewStatistics.Rows.Add(New Object() {CHonoff(i), i, avg, Counter.Max(), Counter.Min(), Sigma, Counter.Max, Counter.Sum * Interval})

            ElseIf Counter.Length = 0 Then
                avg = 0
                Sigma = 0
                DataGridViewStatistics.Rows.Add(New Object() {CHonoff(i), i, avg, Sigma})
            End If
            Chart1.ApplyPaletteColors()
            Me.DataGridViewStatistics.Item(1, i - 1).Style.BackColor = Chart1.Series("Series" & i).Color

        Next

    End Sub

    ''' <summary>
    ''' Column 0 is the check box. Its new state is applied to the series at position RowIndex and
    ''' stored in CHonoff at RowIndex+1, the 1-based channel number, so the next table refill
    ''' restores it.
    ''' </summary>
    Private Sub DataGridViewStatistics_CellValueChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DataGridViewStatistics.CellValueChanged
        If e.ColumnIndex = 0 Then
            If DataGridViewStatistics.Item(e.ColumnIndex, e.RowIndex).Value Then
                Chart1.Series(e.RowIndex).Enabled = True
                CHonoff(e.RowIndex + 1) = True
            Else
                Chart1.Series(e.RowIndex).Enabled = False
                CHonoff(e.RowIndex + 1) = False
            End If

        End If
    End Sub

    Private Sub DataGridViewStatistics_CurrentCellDirtyStateChanged(ByVal sender As Object, _
    ByVal e As EventArgs) Handles DataGridViewStatistics.CurrentCellDirtyStateChanged

        ' A check box change stays pending until the cell loses focus; committing at once makes
        ' CellValueChanged fire on the click itself.
        If Me.DataGridViewStatistics.CurrentCellAddress.X = 0 AndAlso _
            Me.DataGridViewStatistics.IsCurrentCellDirty = True Then

            '現在のセルの内容をコミットする

            Me.DataGridViewStatistics.CommitEdit(DataGridViewDataErrorContexts.Commit)

        End If

    End Sub

    ''' <summary>
    ''' Mono's DataGridView raises no CurrentCellDirtyStateChanged for a check box click, so the click
    ''' itself commits the box there (where the edit is already committed, this changes nothing).
    ''' </summary>
    Private Sub DataGridViewStatistics_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewStatistics.CellContentClick
        If e.ColumnIndex = 0 Then DataGridViewStatistics.CommitEdit(DataGridViewDataErrorContexts.Commit)
    End Sub


#Region "ファイル名（ワイルドカード使用不可）"

    ''' <summary>
    ''' An empty name means no log is loaded: cursor handling, MarkerUpdate and the value searches
    ''' all test for it.
    ''' </summary>
    Public Property Filename() As String
        Get
            Return LogFilename

        End Get
        Set(ByVal Value As String)

            LogFilename = Value

        End Set
    End Property

#End Region

#Region "AxisViewChanged Event"
    Private Sub Chart1_AxisViewChanged(ByVal sender As System.Object, ByVal e As DataVisualization.Charting.ViewEventArgs) Handles Chart1.AxisViewChanged
        ' The chart's default X axis is named X axis; under Option Compare Text the match ignores
        ' case.
        If e.Axis.Name = "X axis" Then
            RaiseEvent AxisViewChanged(Me, e)
        End If
    End Sub
#End Region

#Region "SelectionRangeChanged Event"
    Private Sub Chart1_SelectionRangeChanged(ByVal sender As System.Object, ByVal e As DataVisualization.Charting.CursorEventArgs) Handles Chart1.SelectionRangeChanged
        If e.Axis.Name = "X axis" Then
            RaiseEvent SelectionRangeChanged(Me, e)
        End If
    End Sub
#End Region

#Region "SelectionRangeChanging Event"
    Private Sub Chart1_SelectionRangeChanging(ByVal sender As System.Object, ByVal e As DataVisualization.Charting.CursorEventArgs) Handles Chart1.SelectionRangeChanging
        If e.Axis.Name = "X axis" Then
            RaiseEvent SelectionRangeChanging(Me, e)
        End If
    End Sub
#End Region

#Region "CursorPositionChanged Event"
    Private Sub Chart1_CursorPositionChanged(ByVal sender As System.Object, ByVal e As DataVisualization.Charting.CursorEventArgs) Handles Chart1.CursorPositionChanged
        ' Runs only while a log is named, since the clamping below needs LogShotNo to be set.
        If e.Axis.Name = "X axis" And Filename <> "" Then

            ''カーソル位置が選択されているある場合
            If FCursor.SelectionStart = FCursor.SelectionEnd Then
                WaveButton.Visible = True
            Else
                WaveButton.Visible = False
            End If


            ' Positions are clamped to 1..LogShotNo.Count. With 50 shots, a drag to 0 becomes 1,
            ' to 57 becomes 50 and to 20 stays 20; 1 to 49 pass this first test and 50 is set by
            ' the last one.
            If FCursor.Position > 0 And FCursor.Position < LogShotNo.Count Then
                ChartCursorPositon = FCursor.Position
            End If

            If FCursor.Position <= 0 Then
                FCursor.Position = 1
                ChartCursorPositon = FCursor.Position
            End If

            If FCursor.Position >= LogShotNo.Count Then
                FCursor.Position = LogShotNo.Count
                ChartCursorPositon = FCursor.Position
            End If

            With Chart1.ChartAreas(0)
                ' The view scrolls by IntervalX once per event rather than jumping to the cursor,
                ' so a cursor far outside may stay outside. With view Position 100, Size 50 and
                ' IntervalX 10, a cursor at 160 moves the view to 110.
                If ChartCursorPositon > .AxisX.ScaleView.Position + .AxisX.ScaleView.Size Then
                    '画面移動するときは、凡その位置
                    .AxisX.ScaleView.Position += IntervalX
                End If
                If ChartCursorPositon < .AxisX.ScaleView.Position Then
                    '画面移動の時、凡その位置
                    .AxisX.ScaleView.Position -= IntervalX
                End If
            End With

            ' The marker is moved before the event is raised, so listeners reading the marker or
            ' Value see the new position.
            MarkerUpdate()

            RaiseEvent CursorPositionChanged(Me, e)
        End If

    End Sub
#End Region

    ''' <summary>
    ''' Holds the Y values at the cursor, indexed by channel 1 to 32; indexes 0, 33 and 34 are never
    ''' written here.
    ''' </summary>
    Private ChartValue(34) As Double

    ''' <summary>
    ''' Returns the same array each time, so a caller's reference changes on the next read. Filling
    ''' stops at the first series with no points, and channels after it keep what they held from an
    ''' earlier read. CursorPositon must be at least 1, since the point index is CursorPositon-1.
    ''' </summary>
    Public ReadOnly Property Value() As Double()
        Get

            For i As Integer = 1 To 32

                If Chart1.Series("Series" & i).Points.Count = 0 Then
                    Exit For

                Else
                    ChartValue(i) = Chart1.Series("Series" & i).Points(CursorPositon - 1).YValues(0)
                End If

            Next
            Return ChartValue

        End Get

    End Property

    ''' <summary>
    ''' Clamps like the chart handler: with 50 shots, 20 stays 20, -3 becomes 1 and 80 becomes 50,
    ''' while 0 matches no branch and leaves the old position. With no log named the position is
    ''' reset to 1, and FCursor is moved only once Load has created it.
    ''' </summary>
    Public Property CursorPositon() As Integer
        Get
            Return ChartCursorPositon
        End Get

        Set(ByVal Value As Integer)
            If Filename <> "" Then
                If Value > 0 And Value < LogShotNo.Count Then
                    ChartCursorPositon = Value
                ElseIf Value < 0 Then
                    ChartCursorPositon = 1
                ElseIf Value >= LogShotNo.Count Then
                    ChartCursorPositon = LogShotNo.Count
                End If

                If FCursor IsNot Nothing Then
                    FCursor.Position = ChartCursorPositon
                End If
            Else
                ChartCursorPositon = 1
            End If
            MarkerUpdate()
        End Set
    End Property

    Private Sub CursorPositonY()

    End Sub

    ''' <summary>
    ''' Moves the horizontal CursorY to the current series' value at the cursor, so the marker
    ''' follows both cursor moves and changes of series.
    ''' </summary>
    Private Sub MarkerUpdate()

        If Filename <> "" And CurrentSeries IsNot Nothing Then
            Chart1.ChartAreas(0).CursorY.Position = CurrentSeries.Points(CursorPositon - 1).YValues(0)
        End If
    End Sub

    ''' <summary>
    ''' Looks for the wave file of the shot under the cursor: first the normal name, then the ALL_
    ''' name, else shows resource String10. The single Shared WaveForm is created on first use and
    ''' reused by every instance of this control.
    ''' </summary>
    Public Sub WaveButton_Click() Handles WaveButton.Click

        ''LogShotNoに値がある場合、実行
        If LogShotNo IsNot Nothing Then
            AllLogFilename = LogFilename

            ''ウェーブフォームのインスタンス作成
            If Wform Is Nothing Then
                Wform = New WaveForm
            End If

            ''ウェーブフォームを表示
            Wform.Show()

            Dim Second As Integer = -2

            Dim WaveFilePath As String = WaveFileName(LogFilename, FCursor.Position, Second)

            Dim AllWaveFilePath As String = AllWaveFileName(AllLogFilename, FCursor.Position, Second)


            ' The normal name wins when both files exist; only the ALL_ path records ProcessForm's
            ' file name in ChartProcessFileName.
            If System.IO.File.Exists(WaveFilePath) = True Then
                Wform.ReadWaveForm(WaveFilePath)

            ElseIf System.IO.File.Exists(AllWaveFilePath) = True Then
                ChartProcessFileName = ProcessForm.ProcessFileName
                Wform.ReadWaveForm(AllWaveFilePath)

            Else
                MsgBox(My.Resources.String10)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Builds the wave file path next to the log from the log's base name, the shot time as HHmmss
    ''' and the shot number padded to six digits. For logs\A_B.csv and cursor 3, with LogShotNo(2) =
    ''' 1234 and LogDateTime(2) at 14:05:09, the result is logs\A_B_140509_001234.csv.
    ''' </summary>
    Public Function WaveFileName(ByVal Logfilename As String, ByVal id As Integer, ByVal AddSecond As Integer) As String

        '前半部分の推定波形ファイル名を作成
        Dim Filename As String = System.IO.Path.GetFileNameWithoutExtension(Logfilename)

        ''ALLｶｯﾄと通常カットの2つの可能性があやまり
        '通常のﾌｧｲﾙ名
        Dim f = Filename.Split("_")
        ' f(1) needs at least one underscore in the base name; without one the index is out of
        ' range.
        Dim firstwavename = f(1) ''頭文字の最初の文字(時刻)
        ''頭文字の中間の文字ないがい
        For j As Integer = 2 To f.Length - 2
            firstwavename = firstwavename & "_" & f(j)
        Next
        firstwavename = f(f.Length - 1) ''末尾の文字

        Dim shotnumber As Integer
        Dim DateTimeOfD As DateTime
        '' ｶｰｿﾙで選択したﾃﾞｰﾀの時刻、Shot№を取得
        shotnumber = LogShotNo(id - 1)

        DateTimeOfD = LogDateTime(id - 1)

        ' The format pads to six digits, e.g. 1234 becomes 001234; HH is the 24-hour clock.
        Dim ShotNumber2 As String = String.Format("{0:000000}", shotnumber)
        Dim DateTimeString As String = String.Format("{0:HHmmss}", DateTimeOfD)

        Dim FileName_sub1 As String = filename & "_" & DateTimeString & "_" & ShotNumber2 & ".csv"

        ' String.Replace is case-sensitive regardless of Option Compare Text, so a log ending in
        ' .CSV keeps its path unchanged; every occurrence of the base name plus .csv in the full
        ' path is replaced.
        Logfilename = Logfilename.Replace(filename & ".csv", FileName_sub1)

        ' Rejoins folder and name with a backslash; a bare file name with no folder gives an empty
        ' folder and so a leading backslash.
        WaveFileName = IO.Path.GetDirectoryName(Logfilename) + "\" + IO.Path.GetFileName(Logfilename)


        Return WaveFileName

    End Function

    ''' <summary>
    ''' Same pattern with ALL_ in front: logs\A_B.csv gives logs\ALL_A_B_140509_001234.csv. The
    ''' result is also stored in AllLogFilename.
    ''' </summary>
    Public Function AllWaveFileName(ByVal Logfilename As String, ByVal id As Integer, ByVal AddSeconds As Integer) As String

        '前半部分の推定波形ファイル名を作成
        Dim Pre_Filename As String = System.IO.Path.GetFileNameWithoutExtension(Logfilename)
        Dim Filename As String = System.IO.Path.GetFileNameWithoutExtension(Logfilename)

        'ALLｶｯﾄと通常カットの2つの可能性があやまり  from2013まではずっとこのままやとおもう！
        '通常のﾌｧｲﾙ名
        Dim f = Pre_Filename.Split("_")
        Dim firstwavename = f(1) ''頭文字の最初の文字(時刻)
        ''頭文字の中間の文字ないがい
        For j As Integer = 2 To f.Length - 2
            firstwavename = firstwavename & "_" & f(j)
        Next
        firstwavename = f(f.Length - 1) ''末尾の文字


        Dim shotnumber As Integer
        Dim DateTimeOfD As DateTime
        Dim FileName_sub1 As String
        Dim FileName_sub3 As String

        '' ｶｰｿﾙで選択したﾃﾞｰﾀの時刻、Shot№を取得
        shotnumber = LogShotNo(id - 1)

        DateTimeOfD = LogDateTime(id - 1)

        ''新しいデータが格納されている場所
        Dim ShotNumber2 As String = String.Format("{0:000000}", shotnumber)
        Dim DateTimeString As String = String.Format("{0:HHmmss}", DateTimeOfD)

        FileName_sub1 = "ALL_" & filename & "_" & DateTimeString & "_" & ShotNumber2 & ".csv"

        FileName_sub3 = Logfilename.Replace(filename & ".csv", FileName_sub1)
        AllLogFilename = FileName_sub3
        AllWaveFileName = IO.Path.GetDirectoryName(AllLogFilename) + "\" + IO.Path.GetFileName(AllLogFilename)

        Return AllWaveFileName

    End Function

    ''' <summary>
    ''' Returns the first file listed in the log's folder, whatever its name, or resource String11
    ''' when the folder is empty; Directory.GetFiles gives no fixed order. The shot lookups still
    ''' need id within LogShotNo and an underscore in the base name.
    ''' </summary>
    Function WaveFileName2(ByVal Logfilename As String, ByVal id As Integer) As String

        '前半部分の推定波形ファイル名を作成
        Dim Pre_Filename As String = System.IO.Path.GetFileNameWithoutExtension(Logfilename)

        Dim f = Pre_Filename.Split("_")
        Dim firstwavename = f(1) ''頭文字の最初の文字(時刻)
        ''頭文字の中間の文字ないがい
        For j As Integer = 2 To f.Length - 2
            firstwavename = firstwavename & "_" & f(j)
        Next
        firstwavename = f(f.Length - 1) ''末尾の文字

        Dim shotnumber As Integer
        Dim DateTimeOfD As DateTime
        '' ｶｰｿﾙで選択したﾃﾞｰﾀの時刻、Shot№を取得
        shotnumber = LogShotNo(id - 1)

        DateTimeOfD = LogDateTime(id - 1)

        Dim FilenameList() As String

        '該当ファイル名をArrayに設定
        FilenameList = System.IO.Directory.GetFiles(System.IO.Path.GetDirectoryName(Logfilename))

        If FilenameList.Count > 0 Then
            Return FilenameList(0)
        Else
            Return My.Resources.String11
        End If


    End Function

#Region "プロセスフォームの表示"
    ''' <summary>
    ''' Same lookup as WaveButton_Click but for ProcessForm's data. It first replaces this control's
    ''' LogFilename, LogShotNo and LogDateTime with ProcessForm's, so afterwards Filename and cursor
    ''' clamping refer to that data. The shot comes from
    ''' ProcessForm.ProcessLastSelection.CursorPositon instead of this control's cursor.
    ''' </summary>
    Public Sub ProcessWaveButton()

        If ProcessForm.ShotNo IsNot Nothing Then

            LogFilename = ProcessForm.ProcessFileName
            AllLogFilename = LogFilename
            LogShotNo = ProcessForm.ShotNo
            LogDateTime = ProcessForm.ProcessDateTime

            ''ウェーブフォームのインスタンス作成
            If Wform Is Nothing Then
                Wform = New WaveForm
            End If

            ''ウェーブフォームを表示
            Wform.Show()

            Dim Second As Integer = -2

            Dim WaveFilePath As String = WaveFileName(LogFilename, ProcessForm.ProcessLastSelection.CursorPositon, Second)
            Dim AllWaveFilePath As String = AllWaveFileName(AllLogFilename, ProcessForm.ProcessLastSelection.CursorPositon, Second)

            If System.IO.File.Exists(WaveFilePath) = True Then
                Wform.ReadWaveForm(WaveFilePath)

            ElseIf System.IO.File.Exists(AllWaveFilePath) = True Then
                ChartProcessFileName = ProcessForm.ProcessFileName
                Wform.ReadWaveForm(AllWaveFilePath)

            Else
                MsgBox(My.Resources.String10)
            End If

        End If
    End Sub
#End Region

#Region "座標軸設定"

    Private Sub Chart1_Resize(sender As Object, e As EventArgs) Handles Chart1.Resize
        Dim TEST = Chart1.ChartAreas(0).Position
    End Sub

    ''' <summary>
    ''' Both menu items open a modal dialog owned by this control.
    ''' </summary>
    Private Sub 座標軸設定ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 座標軸設定ToolStripMenuItem.Click

        Dim FDialog As New StatisticsChartControlDialog
        FDialog.ShowDialog(Me)

    End Sub

#End Region

    Private Sub 閾値線設定ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 閾値線設定ToolStripMenuItem.Click

        Dim FDialog As New MarkerLineSettings
        FDialog.ShowDialog(Me)

    End Sub

    ''' <summary>
    ''' Mono's DataGridView raises no RowHeaderMouseClick, so a click on a row header is handed on
    ''' from MouseClick (where both are raised, the handler just runs twice to the same end).
    ''' </summary>
    Private Sub DataGridViewStatistics_MouseClick(sender As Object, e As MouseEventArgs) Handles DataGridViewStatistics.MouseClick
        ' HitTest gives the row under the mouse; -1 as the column index matches what a row header
        ' click reports.
        Dim hit = DataGridViewStatistics.HitTest(e.X, e.Y)
        If hit.Type = DataGridViewHitTestType.RowHeader Then
            DataGridViewStatistics_RowHeaderMouseClick(sender, New DataGridViewCellMouseEventArgs(-1, hit.RowIndex, e.X, e.Y, e))
        End If
    End Sub

    ''' <summary>
    ''' Picks the row's series for the marker and the searches, e.g. row 2 selects Series3. The row
    ''' must fall within Statistics.CH_MaxcountLog or else within ProcessForm.CH_processMaxcountLog,
    ''' and both branches do the same. Standard takes column 2 (average) and Tolerance column 5
    ''' (sigma); on an empty channel's row column 5 is blank, and Nothing converts to 0.
    ''' </summary>
    Private Sub DataGridViewStatistics_RowHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridViewStatistics.RowHeaderMouseClick

        StaticsCHMaxcounrlog = Statistics.CH_MaxcountLog
        ProcessCHmaxcountlog = ProcessForm.CH_processMaxcountLog

        If e.RowIndex + 1 <= Statistics.CH_MaxcountLog Then
            CurrentSeries = Chart1.Series("Series" & (e.RowIndex + 1).ToString)

            Tolerance = DataGridViewStatistics.Rows(e.RowIndex).Cells(5).Value

            Standard = DataGridViewStatistics.Rows(e.RowIndex).Cells(2).Value

            MarkerUpdate()
        ElseIf e.RowIndex + 1 <= ProcessForm.CH_processMaxcountLog Then
            CurrentSeries = Chart1.Series("Series" & (e.RowIndex + 1).ToString)

            Tolerance = DataGridViewStatistics.Rows(e.RowIndex).Cells(5).Value

            Standard = DataGridViewStatistics.Rows(e.RowIndex).Cells(2).Value
            MarkerUpdate()
        End If

    End Sub

    ''' <summary>
    ''' Moves the cursor to the first later point where |d - Value| &gt; Value2. With Value 100 and
    ''' Value2 5, a point at 106 matches and 104 does not. Scanning starts at index CursorPositon,
    ''' which is the point after the cursor (the first point while no cursor is placed). If nothing
    ''' matches, the cursor stays where it is.
    ''' </summary>
    Public Sub NextValue(ByVal Value As Double, Value2 As Double)
        If Filename <> "" And CurrentSeries IsNot Nothing Then
            ' The upper bound uses LogShotNo.Count, so the series needs at least that many points.
            For i As Integer = CursorPositon To LogShotNo.Count - 1
                Dim d As Double = CurrentSeries.points(i).yvalues(0)

                If Math.Abs(d - Value) > Value2 Then
                    ' i is 0-based and the cursor 1-based; setting CursorPositon also moves
                    ' FCursor and the marker.
                    CursorPositon = i + 1
                    ' Nothing is passed as e because there is no chart event data for a cursor
                    ' moved in code.
                    RaiseEvent CursorPositionChanged(Me, Nothing)
                    Exit For
                Else
                    ' Values within Value2 of Value are only written to the console.
                    Console.WriteLine(d)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Mirror of NextValue, scanning backwards: with the cursor at 10, indexes 8 down to 0 are
    ''' checked, and a match at index 5 puts the cursor at 6. At cursor 1 the loop starts at -1 and
    ''' runs no step; with no match the cursor stays.
    ''' </summary>
    Public Sub PreviousValue(ByVal Value As Double, Value2 As Double)
        If Filename <> "" And CurrentSeries IsNot Nothing Then
            ' Index CursorPositon-2 is the point just before the one under the cursor.
            For i As Integer = CursorPositon - 2 To 0 Step -1
                Dim d As Double = CurrentSeries.points(i).yvalues(0)
                If Math.Abs(d - Value) > Value2 Then
                    CursorPositon = i + 1
                    RaiseEvent CursorPositionChanged(Me, Nothing)
                    Exit For
                Else
                    Console.WriteLine(d)
                End If
            Next
        End If
    End Sub

End Class
