' A Windows Forms user control that charts up to 32 channel series over a log file's shots, beside
' a grid of per-channel statistics. The caller hands in the chart data, shot numbers and shot
' times, then calls one of the TableUpdate methods to fill the grid, whose row i-1 and colour
' belong to Series i. The red X cursor walks the shots: its handler keeps it on a valid shot,
' scrolls the view and moves the Y marker to the value of the series chosen by a row-header click.
' The wave button turns the cursor's shot into a wave file path and shows that file in one
' WaveForm shared by all instances.
Option Compare Text

Imports System.Windows.Forms.DataVisualization.Charting

Public Class ProcessChartControl

    Dim FCursor As Cursor
    ''' <summary>
    ''' Indexed by channel number 1..32, so slot 0 is not used; the state lives apart from the grid
    ''' so that a rebuilt table keeps each channel's visibility.
    ''' </summary>
    Dim CHonoff(32) As Boolean                          'データグリッドのチェックマーク（表示・非表示）
    ''' <summary>
    ''' Shot numbers by 1-based cursor position minus one; its Count is the last valid cursor
    ''' position.
    ''' </summary>
    Dim LogShotNo As ArrayList
    Dim LogDateTime As ArrayList
    Dim ChartData                                    'グラフ描画元データ
    Dim LogSetLine
    ''' <summary>
    ''' These four axis bounds are not read by any code here.
    ''' </summary>
    Private Xmin As Double = 0
    Private Xmax As Double = 0
    Private Ymin As Double = 0
    Private Ymax As Double = 0
    Private chartpaintshotcount As Integer
    Public CurrentSeries                             '選択中のシリーズ
    Dim ChartIntervalX As Integer
    ''' <summary>
    ''' Filled from the average column (2) of the row whose header was last clicked.
    ''' </summary>
    Public Standard As Double
    ''' <summary>
    ''' Filled from the standard-deviation column (5) of that same row.
    ''' </summary>
    Public Tolerance As Double
    Dim SetLine As ArrayList
    Public LogFilename As String
    Public ReplaceLogfilename As String
    ''' <summary>
    ''' Shared, so every instance of this control opens waves in the same window.
    ''' </summary>
    Private Shared Wform As WaveForm


    Public Sub SetChartData(ByRef Data As Object)            'グラフ描画に使用するデータをセット
        ChartData = Data
    End Sub

    '    グラフ描画用のログファイルのショット番号を取得
    Public Sub SetShotNo(ByRef ShotNo As ArrayList)
        LogShotNo = ShotNo
    End Sub

    Public Sub SetDateTime(ByRef DateTime As ArrayList)
        LogDateTime = DateTime
    End Sub

    Public Sub Line(ByRef MemoryLine)
        LogSetLine = MemoryLine
    End Sub

    Public Property IntervalX As Integer
        Get
            Return ChartIntervalX
        End Get
        Set(value As Integer)
            ChartIntervalX = value
        End Set
    End Property

    Private Sub StatisticsChartControl_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Only writes the key code to the console.
        Console.WriteLine(e.KeyCode)
    End Sub

    Private Sub ProcessChartControl_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        'カーソル
        FCursor = New Cursor()
        FCursor.LineColor = Color.Red
        FCursor.IsUserEnabled = True
        FCursor.IsUserSelectionEnabled = True
        ' An interval of 1 snaps the cursor to whole shot positions.
        FCursor.Interval = 1
        Chart1.ChartAreas("ChartArea1").CursorX = FCursor


        ' Channels 1..32 start visible.
        Dim i As Integer
        For i = 1 To 32
            CHonoff(i) = True
        Next i

    End Sub


    Private Sub ProcessChartControl_Resize(sender As System.Object, e As System.EventArgs) Handles MyBase.Resize
        ' Below 400 pixels the grid is hidden and the chart takes the full width; otherwise the
        ' chart gives up the grid's width.
        If sender.width < 400 Then
            Chart1.Width = sender.width
            Me.DataGridViewStatistics.Visible = False
        Else
            Chart1.Width = sender.width - Me.DataGridViewStatistics.Width
            Me.DataGridViewStatistics.Visible = True
        End If

    End Sub

    '    テーブル作成    LogFile読み込み時に使用
    Public Sub TableUpdateDBL(ByRef ArrayList() As ArrayList)
        ' Builds one row per channel, ModuleNumber*8 in all, using Double values. Each row holds
        ' the mean, max, min and population standard deviation (squared deviations divided by the
        ' count, not count-1). For example, the values 2 and 4 give a mean of 3, squared
        ' deviations of 1 and 1, and a sum of 2 over 2, so the deviation is 1.
        DataGridViewStatistics.Rows.Clear()
        chartpaintshotcount = 0

        Dim i As Integer
        For i = 1 To Statistics.ModuleNumber * 8

            Dim CHArray As Double()
            Dim average, standarddeviation As Double
            CHArray = ArrayList(i).ToArray(GetType(Double))


            ' A channel with no samples still gets a row, with a zero average, so that row index
            ' i-1 keeps matching Series i.
            If CHArray.Length <> 0 Then
                Dim a As Double
                a = CHArray.Average
                average = CHArray.Select(Function(x) Math.Pow(x - a, 2)).Sum() / CHArray.Count
                standarddeviation = Math.Sqrt(average)

                DataGridViewStatistics.Rows.Add({CHonoff(i), i, a, CHArray.Max, CHArray.Min, standarddeviation})
            ElseIf CHArray.Length = 0 Then
                Dim a As Double = 0
                standarddeviation = 0
                DataGridViewStatistics.Rows.Add({CHonoff(i), i, a, standarddeviation})
            End If

            ' Series colours are filled in from the palette first, so the colour copied into the
            ' channel cell is the one actually drawn.
            Chart1.ApplyPaletteColors()
            DataGridViewStatistics.Item(1, i - 1).Style.BackColor = Chart1.Series(("Series" & i)).Color


        Next
    End Sub

    Public Sub TableUpdateINT(ByRef ArrayList() As ArrayList)

        ' Same as TableUpdateDBL, except that the samples are read as Integer; the average and
        ' deviation are still worked out in Double.
        chartpaintshotcount = 0
        DataGridViewStatistics.Rows.Clear()
        Dim i As Integer
        For i = 1 To Statistics.ModuleNumber * 8

            Dim CHArray As Integer()
            Dim average, standarddeviation As Double
            CHArray = ArrayList(i).ToArray(GetType(Integer))


            If CHArray.Length <> 0 Then
                Dim a As Double
                a = CHArray.Average
                average = CHArray.Select(Function(x) Math.Pow(x - a, 2)).Sum() / CHArray.Count()
                standarddeviation = Math.Sqrt(average)

                DataGridViewStatistics.Rows.Add({CHonoff(i), i, a, CHArray.Max, CHArray.Min, standarddeviation})
            ElseIf CHArray.Length = 0 Then
                Dim a As Double = 0
                standarddeviation = 0
                DataGridViewStatistics.Rows.Add({CHonoff(i), i, a, standarddeviation})
            End If

            Chart1.ApplyPaletteColors()
            DataGridViewStatistics.Item(1, i - 1).Style.BackColor = Chart1.Series("Series" & i).Color

        Next
    End Sub

    Public Sub TableUpdate1(ByRef ArrayList1 As ArrayList)

        ' Puts a single row, channel 1, for one list of samples; it has no empty-list branch, so
        ' the caller must pass at least one value.
        DataGridViewStatistics.Rows.Clear()

        Dim CHArray As Double()
        CHArray = ArrayList1.ToArray(GetType(Double))
        Dim average, standarddeviation As Double
        average = CHArray.Average()
        standarddeviation = Math.Sqrt(CHArray.Select(Function(i) Math.Pow(i - average, 2)).Sum() / CHArray.Count)
        DataGridViewStatistics.Rows.Add({True, 1, average, CHArray.Max, CHArray.Min, standarddeviation})

    End Sub

    Public Sub TableUpdateInteg(ByRef ArrayList() As ArrayList, Interval As Double)

        ' Like TableUpdateDBL, but each row has two extra cells: the maximum again and the sum
        ' times Interval, a rectangle-rule integral. For example, the values 1, 2 and 3 with an
        ' Interval of 0.5 give 6 × 0.5 = 3. Visibility is reset to checked rather than taken from
        ' CHonoff.
        DataGridViewStatistics.Rows.Clear()
        Dim i As Integer
        For i = 1 To Statistics.ModuleNumber * 8

            Dim CHArray As Double()
            Dim average, standarddeviation As Double
            CHArray = ArrayList(i).ToArray(GetType(Double))

            If CHArray.Length <> 0 Then
                Dim a As Double
                a = CHArray.Average
                average = CHArray.Select(Function(x) Math.Pow(x - a, 2)).Sum() / CHArray.Count()
                standarddeviation = Math.Sqrt(average)

                DataGridViewStatistics.Rows.Add({True, i, a, CHArray.Max, CHArray.Min, standarddeviation, CHArray.Max, CHArray.Sum * Interval})
            ElseIf CHArray.Length = 0 Then
                Dim a As Double = 0
                standarddeviation = 0
                DataGridViewStatistics.Rows.Add({True, i, a, standarddeviation})
            End If

            Chart1.ApplyPaletteColors()
            DataGridViewStatistics.Item(1, i - 1).Style.BackColor = Chart1.Series(("Series" & i)).Color
        Next
    End Sub


    Private Sub DataGridViewStatistics_CellValueChanged(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewStatistics.CellValueChanged
        ' Only the check-box column matters here. Row r switches the series at position r in the
        ' chart's collection and stores the state under channel r+1.
        If e.ColumnIndex = 0 Then
            If DataGridViewStatistics.Item(e.ColumnIndex, e.RowIndex).Value Then
                Me.Chart1.Series(e.RowIndex).Enabled = True
                CHonoff(e.RowIndex + 1) = True
            Else
                Me.Chart1.Series(e.RowIndex).Enabled = False
                CHonoff(e.RowIndex + 1) = False
            End If
        End If
    End Sub

    Private Sub DataGridViewStatistics_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles DataGridViewStatistics.CurrentCellDirtyStateChanged

        ' A check box stays dirty until the cell loses focus, so the edit is committed at once;
        ' that fires CellValueChanged and the chart reacts on the click itself.
        If DataGridViewStatistics.CurrentCellAddress.X = 0 Then
            If Me.DataGridViewStatistics.IsCurrentCellDirty Then
                Me.DataGridViewStatistics.CommitEdit(DataGridViewDataErrorContexts.Commit)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mono's DataGridView raises no CurrentCellDirtyStateChanged for a check box click, so the click
    ''' itself commits the box there (where the edit is already committed, this changes nothing).
    ''' </summary>
    Private Sub DataGridViewStatistics_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewStatistics.CellContentClick
        If e.ColumnIndex = 0 Then DataGridViewStatistics.CommitEdit(DataGridViewDataErrorContexts.Commit)
    End Sub

    Public Property Filename As String
        Set(ByVal value As String)
            LogFilename = value
        End Set
        Get
            Return LogFilename
        End Get
    End Property
    Public Event AxisViewChanged(ByVal sender As Object, ByVal e As EventArgs)
    Private Sub Chart1_AxisViewChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataVisualization.Charting.ViewEventArgs) Handles Chart1.AxisViewChanged

        ' Only X-axis changes are passed on to listeners of this control.
        If e.Axis.Name = "X axis" Then
            RaiseEvent AxisViewChanged(Me, e)
        End If
    End Sub


    Public Event SelectionRangeChanged(ByVal sender As Object, ByVal e As EventArgs)
    Private Sub Chart1_SelectionRangeChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataVisualization.Charting.CursorEventArgs) Handles Chart1.SelectionRangeChanged
        If e.Axis.Name = "X axis" Then
            RaiseEvent SelectionRangeChanged(Me, e)
        End If
    End Sub

    Public Event SelectionRangeChanging(ByVal sender As Object, ByVal e As EventArgs)
    Private Sub Chart1_SelectionRangeChanging(ByVal sender As Object, ByVal e As System.Windows.Forms.DataVisualization.Charting.CursorEventArgs) Handles Chart1.SelectionRangeChanging
        If e.Axis.Name = "X axis" Then
            RaiseEvent SelectionRangeChanging(Me, e)
        End If
    End Sub

    Public Event CursorPositionChanged(ByVal sender As Object, ByVal e As EventArgs)
    Private Sub Chart1_CursorPositionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataVisualization.Charting.CursorEventArgs) Handles Chart1.CursorPositionChanged
        ' Does nothing until a log file name is set; LogShotNo must also be set by then, since its
        ' Count bounds the cursor.
        If e.Axis.Name = "X axis" And Filename <> "" Then
            ' The wave button only shows for a single cursor position, not while a range is
            ' selected.
            If FCursor.SelectionStart = FCursor.SelectionEnd Then
                Me.WaveButton.Visible = True
            Else
                Me.WaveButton.Visible = False
            End If
            ' The cursor is kept within 1..LogShotNo.Count, and ChartCursorPositon follows the
            ' clamped position.
            If FCursor.Position > 0 And FCursor.Position < LogShotNo.Count Then
                ChartCursorPositon = FCursor.Position
            End If
            If FCursor.Position <= 0 Then
                FCursor.Position = 1
            End If
            If FCursor.Position >= LogShotNo.Count Then
                FCursor.Position = LogShotNo.Count
                ChartCursorPositon = FCursor.Position
            End If


            Dim ChartArea As ChartArea
            ChartArea = Chart1.ChartAreas(0)

            Dim View As AxisScaleView
            ' When the cursor leaves the visible window, the view moves by one IntervalX step. For
            ' example, with the view at 100, a size of 50 and the cursor at 151, the view moves to
            ' 100+IntervalX.
            If ChartCursorPositon > ChartArea.AxisX.ScaleView.Position + ChartArea.AxisX.ScaleView.Size Then
                View = ChartArea.AxisX.ScaleView
                View.Position = View.Position + IntervalX
            End If

            If ChartCursorPositon < ChartArea.AxisX.ScaleView.Position Then
                View = ChartArea.AxisX.ScaleView
                View.Position = View.Position - IntervalX
            End If


            ChartArea = Nothing

            ' The Y marker must follow the new X position before listeners are told.
            MarkerUpdate()
            RaiseEvent CursorPositionChanged(Me, e)
        End If
    End Sub

    ''' <summary>
    ''' Indexed by channel 1..32; slot 0 and the top slots are not written here. The same array is
    ''' returned on every call, so callers share its contents.
    ''' </summary>
    Private ChartValue(34) As Double
    Public ReadOnly Property Value As Double()
        Get
            Dim i As Integer
            For i = 1 To 32
                ' Stops at the first series with no points, so later channels keep the values they
                ' had before.
                If Chart1.Series("Series" & i).Points.Count = 0 Then
                    Exit For
                End If
                ' CursorPositon is 1-based, hence the -1 to get the point index.
                ChartValue(i) = Chart1.Series("Series" & i).Points(CursorPositon - 1).YValues(0)
            Next i


            Return ChartValue


        End Get
    End Property

    Private ChartCursorPositon As Integer

    Public Property CursorPositon As Integer
        Set(ByVal value As Integer)
            If Filename <> "" Then
                If value > 0 And value < LogShotNo.Count Then
                    ChartCursorPositon = value
                ElseIf value < 0 Then
                    ChartCursorPositon = 1
                ElseIf value >= LogShotNo.Count Then
                    ChartCursorPositon = LogShotNo.Count
                End If
                FCursor.Position = ChartCursorPositon

            Else
                ChartCursorPositon = 1
            End If
            MarkerUpdate()

        End Set

        Get
            Return ChartCursorPositon
        End Get
    End Property


    Private Sub CursorPositonY()

    End Sub

    Private Sub MarkerUpdate()
        ' Puts the horizontal Y cursor on the selected series' value at the current shot.
        If Filename <> "" And CurrentSeries IsNot Nothing Then
            Chart1.ChartAreas(0).CursorY.Position = CurrentSeries.Points(CursorPositon - 1).YValues(0)
        End If


    End Sub

    Public Sub WaveButton_Click() Handles WaveButton.Click
        If LogShotNo Is Nothing Then
            Return
        End If

        ' Made on first use and reused afterwards.
        If Wform Is Nothing Then
            Wform = New WaveForm
        End If
        Wform.Show()


        ' The file name below is built from the cursor's shot, with FCursor.Position as the
        ' 1-based id.
        Dim AddSeconds As Integer = -2
        Dim WavePath As String = WaveFileName(LogFilename, FCursor.Position, AddSeconds)

        ' Shows a message from the resources when no wave file exists for the shot.
        If System.IO.File.Exists(WavePath) Then
            Wform.ReadWaveForm(WavePath)
        Else
            MsgBox(My.Resources.String10)
        End If
    End Sub

    Public Function WaveFileName(Logfilename As String, id As Integer, ByVal AddSeconds As Integer) As String
        ' The wave file sits next to the log: its name is the log name plus "_HHmmss_" plus the
        ' shot number padded to six digits. For example, a log named Log_A.csv with shot 42 at
        ' 09:05:07 gives Log_A_090507_000042.csv. The id is the 1-based cursor position.
        Dim name1 As String = System.IO.Path.GetFileNameWithoutExtension(Logfilename)
        Dim a() As String = name1.Split("_")
        Dim FilenameDateTime As String = a(1)
        Dim i As Integer
        For i = 2 To a.Length - 2
            FilenameDateTime = FilenameDateTime + "_" + a(i)
        Next i
        Dim Shotnumber As Integer
        Shotnumber = LogShotNo(id - 1)
        Dim Shotdatetime As Date
        Shotdatetime = LogDateTime(id - 1)
        Dim Shotnumberstring As String = String.Format("{0:000000}", Shotnumber)
        Dim Shotdatetimestring As String = String.Format("{0:HHmmss}", Shotdatetime)
        Dim WaveName As String = name1 + "_" + Shotdatetimestring + "_" + Shotnumberstring + ".csv"


        ' Swaps the file part inside the full path, then rebuilds the path with a backslash
        ' separator.
        Logfilename = Logfilename.Replace((name1 + ".csv"), WaveName)
        Dim path As String = System.IO.Path.GetDirectoryName(Logfilename) + "\" + System.IO.Path.GetFileName(Logfilename)
        Return path


    End Function
    Public Function WaveFileName2(Logfilename As String, id As Integer) As String
        ' Returns the first file in the log's directory, or a resource string when the directory
        ' holds no files.
        Dim name1 As String = System.IO.Path.GetFileNameWithoutExtension(Logfilename)
        Dim a() As String = name1.Split("_")
        Dim FilenameDateTime As String = a(1)
        Dim i As Integer
        For i = 2 To a.Length - 2
            FilenameDateTime = FilenameDateTime + "_" + a(i)
        Next i
        Dim Shotnumber As Integer
        Shotnumber = LogShotNo(id - 1)
        Dim Shotdatetime As Date
        Shotdatetime = LogDateTime(id - 1)

        Dim AllWaveFiles() As String
        AllWaveFiles = IO.Directory.GetFiles(System.IO.Path.GetDirectoryName(Logfilename))
        Dim WaveFilename As String
        If AllWaveFiles.Count > 0 Then


            WaveFilename = AllWaveFiles(0)
        Else
            WaveFilename = My.Resources.String11
            Return WaveFilename
        End If


        Return WaveFilename


    End Function


    Private Sub Chart1_Resize(sender As Object, e As System.EventArgs) Handles Chart1.Resize
        Dim ChartArea As ChartArea
        ChartArea = Chart1.ChartAreas(0)
        Dim p As ElementPosition
        p = ChartArea.Position

    End Sub


    Private Sub 座標軸設定ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 座標軸設定ToolStripMenuItem.Click
        Dim frm As New StatisticsChartControlDialog()
        frm.ShowDialog(Me)
    End Sub

    Private Sub 閾値線設定ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 閾値線設定ToolStripMenuItem.Click
        Dim frm As New MarkerLineSettings()
        frm.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Mono's DataGridView raises no RowHeaderMouseClick, so a click on a row header is handed on
    ''' from MouseClick, as in StatisticsChartControl.
    ''' </summary>
    Private Sub DataGridViewStatistics_MouseClick(sender As Object, e As MouseEventArgs) Handles DataGridViewStatistics.MouseClick
        Dim hit = DataGridViewStatistics.HitTest(e.X, e.Y)
        If hit.Type = DataGridViewHitTestType.RowHeader Then
            ' A column index of -1 marks the synthetic event as a row-header click.
            DataGridViewStatistics_RowHeaderMouseClick(sender, New DataGridViewCellMouseEventArgs(-1, hit.RowIndex, e.X, e.Y, e))
        End If
    End Sub

    Private Sub DataGridViewStatistics_RowHeaderMouseClick(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridViewStatistics.RowHeaderMouseClick

        ' Row r selects Series r+1. The row's average and standard deviation become Standard and
        ' Tolerance.
        CurrentSeries = Chart1.Series(("Series" & (e.RowIndex + 1).ToString))
        Tolerance = DataGridViewStatistics.Rows(e.RowIndex).Cells(5).Value
        Standard = DataGridViewStatistics.Rows(e.RowIndex).Cells(2).Value
        MarkerUpdate()
    End Sub

    Public Sub NextValue(Value As Double, Value2 As Double)
        Dim i As Integer
        ' Moves the cursor forward to the first later shot whose value differs from Value by more
        ' than Value2. For example, with Value 10, Value2 0.5 and later points 10.2 then 10.7, it
        ' stops at 10.7. If no shot qualifies, the cursor stays where it is.
        If Filename <> "" And CurrentSeries IsNot Nothing Then
            ' CursorPositon is 1-based, so as a point index it already points at the shot after
            ' the current one (the first shot while no cursor is placed).
            For i = CursorPositon To LogShotNo.Count - 1
                Dim v As Double = CurrentSeries.points(i).yvalues(0)
                If Math.Abs(v - Value) > Value2 Then
                    ' The point index i is shot i+1. Setting the property moves the chart cursor
                    ' and marker, and the event is raised by hand with no arguments.
                    CursorPositon = i + 1
                    RaiseEvent CursorPositionChanged(Me, Nothing)
                    Exit Sub
                Else
                    Console.WriteLine(v)
                End If
            Next
        End If
    End Sub

    Public Sub PreviousValue(Value As Double, Value2 As Double)
        Dim i As Integer
        ' The backward twin of NextValue: it scans toward the first shot and stops at the nearest
        ' earlier shot that is out of range.
        If Filename <> "" And CurrentSeries IsNot Nothing Then
            ' CursorPositon - 2 is the point index of the shot just before the current one.
            For i = CursorPositon - 2 To 0 Step -1
                Dim v As Double = CurrentSeries.points(i).yvalues(0)
                If Math.Abs(v - Value) > Value2 Then
                    CursorPositon = i + 1
                    RaiseEvent CursorPositionChanged(Me, Nothing)
                    Exit Sub
                Else
                    Console.WriteLine(v)
                End If
            Next
        End If
    End Sub
End Class
