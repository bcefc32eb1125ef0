Imports System.Reflection
Imports System.Windows.Forms.DataVisualization.Charting
Imports TrendViewerForMPS08B

''' <summary>What the statistics window does, run on small made logs through the program's own code.</summary>
Public Class StatisticsTests

    ''' <summary>
    ''' Each log line carries two channels per measurement type, so each chart plots Series1 and
    ''' Series2 and leaves Series3 empty.
    ''' </summary>
    Private Const Channels As Integer = 2

    ' The per-shot offset of every value: channel 1 of a chart then has the average 12 and σ ≈ 9.8, so
    ' only shots 1 (0) and 5 (30) lie outside average ± σ.
    Private Shared ReadOnly Pattern As Double() = {0, 10, 10, 10, 30}

    ''' <summary>
    ''' Hundreds give the type, tens the channel, and units the pattern offset, so a value in the
    ''' wrong chart or series shows at once. For example, Value(2, 1, 5) = 300 + 10 + 30 = 340. Shot
    ''' 6 wraps back to offset 0.
    ''' </summary>
    Private Shared Function Value(typeIndex As Integer, channel As Integer, shot As Integer) As Double
        Return (typeIndex + 1) * 100 + channel * 10 + Pattern((shot - 1) Mod Pattern.Length)
    End Function

    ''' <summary>
    ''' Shots are 7 s apart from a fixed start, so shot 3 is at 10:00:21.
    ''' </summary>
    Private Shared Function ShotTime(shot As Integer) As Date
        Return New Date(2024, 1, 2, 10, 0, 0).AddSeconds(shot * 7)
    End Function

    ''' <summary>
    ''' VB's / divides as Double, so shots 1, 2 and 3 give 1.25, 1.5 and 1.75, the values chart 12
    ''' is expected to plot.
    ''' </summary>
    Private Shared Function Interval(shot As Integer) As Double
        Return 1 + shot / 4
    End Function

    Private Shared Function ShotLine(shot As Integer, Optional judge As String = "OK") As String
        Return LogLine(ShotTime(shot), Interval(shot), shot, judge, Channels, Function(t, ch) Value(t, ch, shot))
    End Function

    ''' <summary>
    ''' The header goes first and every line ends in CRLF, so text appended later starts on a line
    ''' of its own. The name's trailing digits are the date part a log file name carries.
    ''' </summary>
    Private Shared Function WriteLog(folder As String, name As String, lines As IEnumerable(Of String)) As String
        Dim file = Path.Combine(folder, name)
        Dim text = LogHeader(Channels) & vbCrLf
        For Each l In lines
            text &= l & vbCrLf
        Next
        System.IO.File.WriteAllText(file, text)
        Return file
    End Function

    Private Shared Function Panel(form As Statistics, number As Integer) As StatisticsChartControl
        Return CType(form.FlowLayoutPanel1.Controls("StatisticsChartControl" & number), StatisticsChartControl)
    End Function

    ''' <summary>
    ''' Takes the first Y value of each point, in point order.
    ''' </summary>
    Private Shared Function YValues(s As Series) As Double()
        Return s.Points.Select(Function(p) p.YValues(0)).ToArray()
    End Function

    ''' <summary>A point in a chart's plot, at fractions of its width and height, from the chart area's layout.</summary>
    Private Shared Function PlotPoint(c As Chart, fx As Double, fy As Double) As Point
        ' Position is in percent of the chart, and InnerPlotPosition in percent of the area. With
        ' a width of 400, an area at X 0 and width 100, and an inner plot at X 10 and width 80,
        ' the values are px = 40 and pw = 320, so fx 0.5 gives x = 200.
        Dim area = c.ChartAreas(0)
        Dim ax = c.ClientSize.Width * area.Position.X / 100, aw = c.ClientSize.Width * area.Position.Width / 100
        Dim ay = c.ClientSize.Height * area.Position.Y / 100, ah = c.ClientSize.Height * area.Position.Height / 100
        Dim px = ax + aw * area.InnerPlotPosition.X / 100, pw = aw * area.InnerPlotPosition.Width / 100
        Dim py = ay + ah * area.InnerPlotPosition.Y / 100, ph = ah * area.InnerPlotPosition.Height / 100
        Return New Point(CInt(px + pw * fx), CInt(py + ph * fy))
    End Function

    ''' <summary>
    ''' A single left-button click at pt, handed to the chart's non-public handler of that name.
    ''' </summary>
    Private Shared Sub Mouse(c As Chart, handler As String, pt As Point)
        Input(c, handler, New MouseEventArgs(MouseButtons.Left, 1, pt.X, pt.Y, 0))
    End Sub

    ''' <summary>
    ''' Every chart's upper and lower line is zeroed first, so only the three given levels differ.
    ''' The settings change in memory only and are never saved; calling this with zeros puts them
    ''' back.
    ''' </summary>
    Private Shared Sub SetLimitLines(up1 As Double, down1 As Double, up8 As Double)
        Dim settings = Global.TrendViewerForMPS08B.My.MySettings.Default
        For i = 1 To 12
            settings("memoryupline" & i) = 0.0
            settings("memorydownline" & i) = 0.0
        Next
        settings.memoryupline1 = up1
        settings.memorydownline1 = down1
        settings.memoryupline8 = up8
    End Sub

    <Fact>
    Public Sub TrendLogFillsTheChartsTablesNgMarksAndLimitLines()
        Dim folder = NewFolder()
        Dim form = ShowNewStatistics()
        Try
            ' The limits are set before the log is loaded, so the load can draw them.
            SetLimitLines(150, 105, 890)
            Dim file = WriteLog(folder, "LINE_A_240102.csv", {ShotLine(1), ShotLine(2, "NG"), ShotLine(3)})
            ' A log whose lines carry full dates loads without any message box.
            Assert.Equal(0, AnsweringDialogs(Sub() LoadLog(form, file)))

            ' Charts 1 to 11 follow the eleven log types in order, so chart k holds type index k -
            ' 1.
            For k = 1 To 11
                Dim c = Panel(form, k).Chart1
                Dim typeIndex = k - 1
                For ch = 1 To Channels
                    Dim channel = ch
                    Dim expected = {1, 2, 3}.Select(Function(s) Value(typeIndex, channel, s)).ToArray()
                    Assert.Equal(expected, YValues(c.Series("Series" & ch)))
                    Dim row = Panel(form, k).DataGridViewStatistics.Rows(ch - 1)
                    Dim avg = expected.Average()
                    ' Cells 2 to 5 are the average, maximum, minimum and σ. For chart 1 channel 1
                    ' the values 110, 120 and 120 give 116.67, 120, 110 and σ = √(66.67 / 3) ≈
                    ' 4.71, a σ divided by n rather than n - 1.
                    Assert.Equal(avg, CDbl(row.Cells(2).Value), 9)
                    Assert.Equal(expected.Max(), CDbl(row.Cells(3).Value))
                    Assert.Equal(expected.Min(), CDbl(row.Cells(4).Value))
                    Assert.Equal(Math.Sqrt(expected.Sum(Function(v) (v - avg) ^ 2) / 3), CDbl(row.Cells(5).Value), 9)
                    ' Point 1 is shot 2, the NG shot, marked Crimson on every channel, while OK
                    ' shot 1 is not.
                    Assert.Equal(Color.Crimson, c.Series("Series" & ch).Points(1).MarkerColor)
                    Assert.NotEqual(Color.Crimson, c.Series("Series" & ch).Points(0).MarkerColor)
                Next
                Assert.Equal(0, c.Series("Series" & (Channels + 1)).Points.Count)
            Next
            ' Chart 12 plots the Interval column, here 1.25, 1.5 and 1.75, with an average of 1.5.
            Dim intervals = {1, 2, 3}.Select(Function(s) Interval(s)).ToArray()
            Assert.Equal(intervals, YValues(Panel(form, 12).Chart1.Series("Series1")))
            Assert.Equal(intervals.Average(), CDbl(Panel(form, 12).DataGridViewStatistics.Rows(0).Cells(2).Value), 9)

            ' Series33 and Series34 are the upper and lower limit lines, drawn as one point per
            ' shot at a constant level. Chart 8 gets its upper line from memoryupline8.
            Assert.Equal({150.0, 150.0, 150.0}, YValues(Panel(form, 1).Chart1.Series("Series33")))
            Assert.Equal({105.0, 105.0, 105.0}, YValues(Panel(form, 1).Chart1.Series("Series34")))
            Assert.Equal({890.0, 890.0, 890.0}, YValues(Panel(form, 8).Chart1.Series("Series33")))
        Finally
            SetLimitLines(0, 0, 0)
            form.Close()
            Directory.Delete(folder, True)
        End Try
    End Sub

    <Fact>
    Public Sub TimesWithoutADateTakeTheFileNameDateOnceTheQuestionIsAnswered()
        Dim folder = NewFolder()
        Dim form = ShowNewStatistics()
        Try
            ' Minutes:seconds time cells; the minutes falling back starts the next hour.
            Dim lines = {"45:00", "50:30", "30:15"}.Select(Function(time, i) time & ShotLine(i + 1).Substring(ShotLine(i + 1).IndexOf(","c)))
            Dim file = WriteLog(folder, "LINE_B_240315.csv", lines)
            ' The one message box is the question about the date, answered with its default
            ' button.
            Assert.Equal(1, AnsweringDialogs(Sub() LoadLog(form, file)))

            ' The date comes from the file name's 240315, and the hours start at 0. So 45:00
            ' becomes 0:45, and 30:15 after 50:30 moves into hour 1.
            Assert.Equal({#3/15/2024 12:45:00 AM#, #3/15/2024 12:50:30 AM#, #3/15/2024 1:30:15 AM#}, form.DateTime.Cast(Of Date)().ToArray())
            Assert.Equal(3, Panel(form, 1).Chart1.Series("Series1").Points.Count)
        Finally
            form.Close()
            Directory.Delete(folder, True)
        End Try
    End Sub

    <Fact>
    Public Sub ALogOfOneShotGivesTheNoDataMessageAndNoTable()
        Dim folder = NewFolder()
        Dim form = ShowNewStatistics()
        Try
            Dim file = WriteLog(folder, "LINE_C_240102.csv", {ShotLine(1)})
            ' The one box is the no-data message; FileName stays empty and the table gets no rows.
            Assert.Equal(1, AnsweringDialogs(Sub() LoadLog(form, file)))

            Assert.Equal("", form.FileName)
            Assert.Equal(0, Panel(form, 1).DataGridViewStatistics.Rows.Count)
        Finally
            form.Close()
            Directory.Delete(folder, True)
        End Try
    End Sub

    <Fact>
    Public Sub MeasurementAddsAppendedShotsOnTheTimerTickUntilStatisticsIsChosen()
        Dim folder = NewFolder()
        Dim form = ShowNewStatistics()
        Try
            Dim file = WriteLog(folder, "LINE_D_240102.csv", {ShotLine(1), ShotLine(2)})
            LoadLog(form, file)
            ' Chart 2 is the peak type (type index 1), and Series1 is its channel 1.
            Dim series = Panel(form, 2).Chart1.Series("Series1")
            ' Choosing 計測 starts the timer that picks up lines appended to the loaded file.
            form.計測ToolStripMenuItem.PerformClick()

            System.IO.File.AppendAllText(file, ShotLine(3) & vbCrLf & ShotLine(4, "NG") & vbCrLf)
            Assert.True(PumpUntil(Function() series.Points.Count = 4, 5))
            ' The expected values are 210, 220, 220 and 220, so the average checked below is 870 /
            ' 4 = 217.5.
            Assert.Equal({1, 2, 3, 4}.Select(Function(s) Value(1, 1, s)).ToArray(), YValues(series))
            Assert.Equal(Color.Crimson, series.Points(3).MarkerColor)
            ' The appended shots reach chart 12's interval series as well.
            Assert.Equal(4, Panel(form, 12).Chart1.Series("Series1").Points.Count)
            Assert.Equal({1, 2, 3, 4}.Average(Function(s) Value(1, 1, s)), CDbl(Panel(form, 2).DataGridViewStatistics.Rows(0).Cells(2).Value), 9)

            ' A header line on a tick of its own adds no shot, and the next shot still follows.
            System.IO.File.AppendAllText(file, LogHeader(Channels) & vbCrLf)
            ' A condition that never holds makes PumpUntil simply run the message loop for one
            ' second.
            PumpUntil(Function() False, 1)
            System.IO.File.AppendAllText(file, ShotLine(5) & vbCrLf)
            Assert.True(PumpUntil(Function() series.Points.Count = 5, 5))
            ' Shot 5 carries offset 30, giving 240.
            Assert.Equal(Value(1, 1, 5), series.Points(4).YValues(0))

            ' Choosing 統計 stops the picking up: shot 6, appended after it, never shows in 1.5 s of
            ' pumping.
            form.統計ToolStripMenuItem.PerformClick()
            System.IO.File.AppendAllText(file, ShotLine(6) & vbCrLf)
            PumpUntil(Function() False, 1.5)
            Assert.Equal(5, series.Points.Count)
        Finally
            form.Close()
            Directory.Delete(folder, True)
        End Try
    End Sub

    <Fact>
    Public Sub ColumnChoiceLaysTheChartsOutAndIsKeptForTheNextStart()
        Dim settings = Global.TrendViewerForMPS08B.My.MySettings.Default
        ' The test starts from a saved FormColumn of 1.
        settings.FormColumn = 1
        settings.Save()
        Dim form = ShowNewStatistics()
        Try
            ' This menu item gives two columns: each chart is half the form width less 20, so a
            ' form 1000 wide gives 480, and charts 1 and 2 share a row.
            form.列表示ToolStripMenuItem1.PerformClick()
            Application.DoEvents()
            Assert.Equal(CInt(form.Width / 2 - 20), Panel(form, 1).Width)
            Assert.Equal(Panel(form, 1).Top, Panel(form, 2).Top)
            form.Close()

            ' A new instance lays the charts out the same way, so the choice was saved on the
            ' click or the close.
            form = ShowNewStatistics()
            Assert.Equal(CInt(form.Width / 2 - 20), Panel(form, 1).Width)
            Assert.Equal(Panel(form, 1).Top, Panel(form, 2).Top)

            ' The other item goes back to one column, with charts as wide as the form and chart 2
            ' below chart 1.
            form.列表示ToolStripMenuItem.PerformClick()
            Application.DoEvents()
            Assert.Equal(form.Width, Panel(form, 1).Width)
            Assert.True(Panel(form, 2).Top > Panel(form, 1).Top)
            form.Close()

            form = ShowNewStatistics()
            Assert.Equal(form.Width, Panel(form, 1).Width)
            form.Close()

            ' Three charts in two columns take two rows.
            For i = 4 To 12
                settings("CheckBox" & i) = False
            Next
            settings.FormColumn = 2
            settings.Save()
            form = ShowNewStatistics()
            ' Each chart is half the panel height less 9, so a panel 600 high gives 291, and the
            ' second row still ends inside the panel.
            Assert.Equal(CInt(form.FlowLayoutPanel1.Height / 2 - 9), Panel(form, 1).Height)
            Assert.True(Panel(form, 3).Bottom <= form.FlowLayoutPanel1.Height)
        Finally
            form.Close()
            ' Charts 4 to 12 and one column are restored and saved for later tests.
            For i = 4 To 12
                settings("CheckBox" & i) = True
            Next
            settings.FormColumn = 1
            settings.Save()
        End Try
    End Sub

    <Fact>
    Public Sub CursorFollowsClicksAndKeysOnAllChartsAndUpDownJumpOutsideAverageAndSigma()
        Dim folder = NewFolder()
        Dim form = ShowNewStatistics()
        Try
            ' Five shots cover the whole offset pattern once.
            Dim file = WriteLog(folder, "LINE_E_240102.csv", {1, 2, 3, 4, 5}.Select(Function(s) ShotLine(s)))
            LoadLog(form, file)
            ' Chart 3 is the peak_integral type, type index 2.
            Dim third = Panel(form, 3)
            Dim expectShot =
                Sub(shot As Integer)
                    For k = 1 To 12
                        Assert.Equal(CDbl(shot), Panel(form, k).Chart1.ChartAreas(0).CursorX.Position)
                    Next
                    Assert.Equal(Global.TrendViewerForMPS08B.My.Resources.ピーク到達積分値, form.ToolStripStatusLabel1.Text)
                    ' Status label 2 starts with the shot's channel values joined by "/", so for
                    ' shot 2 it starts with "320/330/".
                    Assert.StartsWith(Value(2, 1, shot) & "/" & Value(2, 2, shot) & "/", form.ToolStripStatusLabel2.Text)
                    Assert.Equal(CStr(ShotTime(shot)), form.ToolStripStatusLabel3.Text)
                    Assert.Equal(CStr(shot), form.ToolStripStatusLabel4.Text)
                End Sub

            ' Where a middle click lands depends on the axis layout, so only shots 1 to 4 are
            ' accepted, which leaves room for a step to the right.
            Dim middle = PlotPoint(third.Chart1, 0.5, 0.5)
            Mouse(third.Chart1, "OnMouseDown", middle)
            Mouse(third.Chart1, "OnMouseUp", middle)
            Dim clicked = CInt(third.Chart1.ChartAreas(0).CursorX.Position)
            Assert.InRange(clicked, 1, 4)
            expectShot(clicked)
            ' The key goes to the form, and the cursor moves one shot on all twelve charts, not
            ' only on the clicked one.
            PressKey(form, Keys.Right)
            expectShot(clicked + 1)
            PressKey(form, Keys.Left)
            expectShot(clicked)
            ' A click at the left end of the plot puts the cursor on the first shot.
            Mouse(third.Chart1, "OnMouseDown", PlotPoint(third.Chart1, 0, 0.5))
            Mouse(third.Chart1, "OnMouseUp", PlotPoint(third.Chart1, 0, 0.5))
            expectShot(1)

            ' Channel 1's row: average 12 ± σ 9.8 over its offsets 0, 10, 10, 10, 30.
            Dim row = third.DataGridViewStatistics.GetRowDisplayRectangle(0, False)
            ' A click near the left edge of the first row selects channel 1 for the jumps below.
            Input(third.DataGridViewStatistics, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 5, row.Y + row.Height \ 2, 0))
            PressKey(form, Keys.Up)
            ' Up lands on shot 5, whose offset of 30 is above 12 + 9.8; Down lands on shot 1,
            ' whose offset of 0 is below 12 − 9.8.
            expectShot(5)
            PressKey(form, Keys.Down)
            expectShot(1)
        Finally
            form.Close()
            Directory.Delete(folder, True)
        End Try
    End Sub

    <Fact>
    Public Sub AZoomIsFollowedByTheOtherChartsAndTheOnOffBoxHidesTheLine()
        Dim folder = NewFolder()
        Dim form = ShowNewStatistics()
        Try
            Dim file = WriteLog(folder, "LINE_F_240102.csv", {1, 2, 3, 4, 5}.Select(Function(s) ShotLine(s)))
            LoadLog(form, file)
            Dim fourth = Panel(form, 4).Chart1
            ' A left-button drag from 30 % to 70 % of the plot width selects a range on chart 4's
            ' X axis.
            Mouse(fourth, "OnMouseDown", PlotPoint(fourth, 0.3, 0.5))
            Input(fourth, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, PlotPoint(fourth, 0.7, 0.5).X, PlotPoint(fourth, 0.7, 0.5).Y, 0))
            Mouse(fourth, "OnMouseUp", PlotPoint(fourth, 0.7, 0.5))
            Dim view = fourth.ChartAreas(0).AxisX.ScaleView
            Assert.True(view.IsZoomed)
            ' Every chart's X view is expected to take the zoomed chart's position and size.
            For k = 1 To 12
                Assert.Equal(view.Position, Panel(form, k).Chart1.ChartAreas(0).AxisX.ScaleView.Position)
                Assert.Equal(view.Size, Panel(form, k).Chart1.ChartAreas(0).AxisX.ScaleView.Size)
            Next

            Dim sixth = Panel(form, 6)
            ' Column 0 of row 1 is channel 2's on/off box, so unchecking it disables Series2 and
            ' leaves Series1 shown.
            sixth.DataGridViewStatistics.Item(0, 1).Value = False
            Assert.False(sixth.Chart1.Series("Series2").Enabled)
            Assert.True(sixth.Chart1.Series("Series1").Enabled)
            sixth.DataGridViewStatistics.Item(0, 1).Value = True
            Assert.True(sixth.Chart1.Series("Series2").Enabled)
        Finally
            form.Close()
            Directory.Delete(folder, True)
        End Try
    End Sub

End Class
