Imports System.Collections
Imports System.Reflection
Imports TV = TrendViewerForMPS08B

''' <summary>
''' The process view: a log handed over from the statistics window with its settings XML, measurement
''' mode following the growing log, the way back, the arrow keys, and the unplaced ProcessChartControl.
''' </summary>
Public Class ProcessTests

    ''' <summary>
    ''' Default channel count for Shot and MakeLog; the wide-log test passes nine instead.
    ''' </summary>
    Private Const Channels As Integer = 2
    ' The third shot falls in the next month, which the operating rate must count across.
    Private Shared ReadOnly FirstShot As New Date(2024, 1, 31, 23, 58, 0)

    ' Shots are a minute apart. Integral cells hold 100 + 10 × shot + channel, peak cells 200 + 10 × shot + channel.
    Private Shared Function Shot(number As Integer, judge As String, Optional channels As Integer = ProcessTests.Channels) As String
        ' Type 0 is the integral and type 1 the peak, so shot 3 gives 131 on channel 1 and 232 on
        ' channel 2.
        Return LogLine(FirstShot.AddMinutes(number - 1), 60, number, judge, channels,
                       Function(t, ch) (t + 1) * 100 + 10 * number + ch)
    End Function

    ''' <summary>
    ''' Writes root\MMS_DATA\LINE1\20240115\LINE1_240115.csv with the given verdicts and the
    ''' settings file the process view pairs with it, root\Settings\LINE1.xml (30 s cycle, 10 planned).
    ''' </summary>
    Private Shared Function MakeLog(root As String, ParamArray judges As String()) As String
        ' The ParamArray overload only adds the default two channels.
        Return MakeLog(root, Channels, judges)
    End Function

    Private Shared Function MakeLog(root As String, channels As Integer, judges As String()) As String
        Dim folder = Path.Combine(root, "MMS_DATA", "LINE1", "20240115")
        Directory.CreateDirectory(folder)
        Dim log = Path.Combine(folder, "LINE1_240115.csv")
        ' Select's index turns judges(i) into shot i + 1, written after a single header line.
        File.WriteAllLines(log, {LogHeader(channels)}.Concat(judges.Select(Function(j, i) Shot(i + 1, j, channels))))
        Directory.CreateDirectory(Path.Combine(root, "Settings"))
        ' measuringTime is in milliseconds: 30000 is shown as a 30 s cycle, and 60000 in LINE2.xml
        ' as 60.
        WriteSettings(Path.Combine(root, "Settings", "LINE1.xml"), 30000, 10)
        Return log
    End Function

    Private Shared Sub WriteSettings(file As String, measuringTime As Integer, count As Integer)
        IO.File.WriteAllLines(file, {
            "<?xml version=""1.0"" encoding=""utf-8""?>",
            "<setting>",
            "  <measuringTime>" & measuringTime & "</measuringTime>",
            "  <product_schedule_count>" & count & "</product_schedule_count>",
            "</setting>"})
    End Sub

    ''' <summary>Loads the log into a new statistics window and switches to the process view from its menu.</summary>
    Private Shared Function OpenProcessView(log As String, Optional measuring As Boolean = False) As TV.ProcessForm
        Dim statistics = ShowNewStatistics()
        LoadLog(statistics, log)
        ' Starting measurement before the switch is what makes the process view follow the growing
        ' log.
        If measuring Then statistics.計測ToolStripMenuItem.PerformClick()
        statistics.プロセスToolStripMenuItem.PerformClick()
        Application.DoEvents()
        ' Single throws unless exactly one process window is open, so every test has to close all
        ' windows through CloseAll.
        Return Application.OpenForms.OfType(Of TV.ProcessForm)().Single()
    End Function

    Private Shared Sub CloseAll(root As String)
        ' ToList copies the list first, because closing a form removes it from OpenForms while the
        ' loop runs.
        For Each form In Application.OpenForms.OfType(Of Form)().ToList()
            form.Close()
        Next
        Forms.ProcessForm = Nothing
        ' Both default instances are cleared so the next test builds new windows instead of
        ' reusing closed ones.
        Forms.Statistics = Nothing
        Directory.Delete(root, True)
    End Sub

    Private Shared Function Values(chart As TV.StatisticsChartControl, series As Integer) As Double()
        Return chart.Chart1.Series("Series" & series).Points.Select(Function(p) p.YValues(0)).ToArray()
    End Function

    <Fact>
    Public Sub ProcessViewDrawsTheHandedLogAndItsSettings()
        Dim root = NewFolder()
        Try
            Dim log = MakeLog(root, "OK", "OK", "NG", "OK")
            Dim view = OpenProcessView(log)

            ' The integral chart is StatisticsChartControl2 and the peak chart
            ' StatisticsChartControl1: channel 1's integrals run 111 to 141, and channel 2's peaks
            ' 212 to 242.
            Assert.Equal({111.0, 121, 131, 141}, Values(view.StatisticsChartControl2, 1))
            Assert.Equal({212.0, 222, 232, 242}, Values(view.StatisticsChartControl1, 2))
            ' Points(2) is shot 3, the NG shot, so its marker is expected in Crimson.
            Assert.Equal(Color.Crimson, view.StatisticsChartControl2.Chart1.Series("Series1").Points(2).MarkerColor)
            Assert.Equal(TV.My.Resources.設定ファイル & ":LINE1", view.SettingFileNameLabel.Text)
            Assert.Equal(TV.My.Resources.String101 & "10", view.ProductionCountLabel.Text)
            Assert.Equal(TV.My.Resources.String102 & "30", view.CycleTimeLabel.Text)
            ' Progress 3 OK of 10 planned; operating 30 s × 5 lines over 180 s; defects 1 of 4;
            ' completion 30 s × 7 missing / 0.75 = 280 s, 0 h and 5 min.
            Assert.Equal({30.0, 70}, view.Chart2.Series(0).Points.Select(Function(p) p.YValues(0)))
            Assert.Equal({83.0, 17}, view.Chart3.Series(0).Points.Select(Function(p) p.YValues(0)))
            Assert.Equal({25.0, 75}, view.Chart4.Series(0).Points.Select(Function(p) p.YValues(0)))
            ' The labels show whole percentages: 150 s of 180 s is 83.3 %, shown as 83%.
            Assert.Equal({"30%", "83%", "25%"}, {view.Label5.Text, view.Label8.Text, view.Label10.Text})
            ' 280 s is 4 min 40 s but is expected as 5 minutes, so the minutes are not truncated.
            Assert.Equal(TV.My.Resources.String103 & "0" & TV.My.Resources.String104 & "5" & TV.My.Resources.String105, view.Label11.Text)

            ' 更新 with another settings file names it and takes its numbers; after a cancelled 更新,
            ' the next load takes its own settings file again.
            Dim other = Path.Combine(root, "Settings", "LINE2.xml")
            WriteSettings(other, 60000, 20)
            ' Given a path, AnsweringDialogs picks LINE2.xml in the 更新 dialog; the second call
            ' below gives no path, and the existing comment calls that 更新 cancelled.
            AnsweringDialogs(Sub() view.UpdateButton.PerformClick(), other)
            Assert.Equal(TV.My.Resources.設定ファイル & ":LINE2", view.SettingFileNameLabel.Text)
            Assert.Equal({TV.My.Resources.String101 & "20", TV.My.Resources.String102 & "60"}, {view.ProductionCountLabel.Text, view.CycleTimeLabel.Text})
            AnsweringDialogs(Sub() view.UpdateButton.PerformClick())
            view.ProcessStatisticsOpenFileName = log
            ' Setting the file name and calling StatisticsfileExist reloads the log directly; it
            ' must go back to LINE1.xml, so the cancelled 更新 has not kept LINE2.
            view.StatisticsfileExist()
            Assert.Equal(TV.My.Resources.設定ファイル & ":LINE1", view.SettingFileNameLabel.Text)
            Assert.Equal(TV.My.Resources.String101 & "10", view.ProductionCountLabel.Text)
            ' 30/70 again means the planned count is back to LINE1's 10.
            Assert.Equal({30.0, 70}, view.Chart2.Series(0).Points.Select(Function(p) p.YValues(0)))
        Finally
            CloseAll(root)
        End Try
    End Sub

    <Fact>
    Public Sub ProcessViewTablesEveryChannelOfAWideLog()
        Dim root = NewFolder()
        Try
            Dim view = OpenProcessView(MakeLog(root, 9, {"OK", "OK"}))

            Assert.Equal(16, view.StatisticsChartControl2.DataGridViewStatistics.Rows.Count)
            ' Row 8 is channel 9 and cell 2 its mean: peaks 219 and 229 for shots 1 and 2 average
            ' 224.
            Assert.Equal(224.0, view.StatisticsChartControl1.DataGridViewStatistics.Rows(8).Cells(2).Value) ' peak 200 + 10 × shot + 9, shots 1 and 2
        Finally
            CloseAll(root)
        End Try
    End Sub

    <Fact>
    Public Sub MeasurementTickAppendsNewShotsAndAlertsWhileTheNewestIsNG()
        Dim root = NewFolder()
        Try
            Dim log = MakeLog(root, "OK", "OK", "NG", "OK")
            Dim view = OpenProcessView(log)
            view.計測ToolStripMenuItem.PerformClick()

            ' Shot 6 is NG, which drives the marker colour and the Coral background checked below.
            File.AppendAllLines(log, {Shot(5, "OK"), Shot(6, "NG")})
            ' PumpUntil keeps the message loop running so the measurement timer can fire and read
            ' the new lines.
            PumpUntil(Function() view.StatisticsChartControl2.Chart1.Series("Series1").Points.Count >= 6)

            Assert.Equal({111.0, 121, 131, 141, 151, 161}, Values(view.StatisticsChartControl2, 1))
            Assert.Equal({212.0, 222, 232, 242, 252, 262}, Values(view.StatisticsChartControl1, 2))
            Assert.Equal(Color.Crimson, view.StatisticsChartControl1.Chart1.Series("Series2").Points(5).MarkerColor)
            Assert.Equal(Color.Coral, view.BackColor)
            ' 4 OK of 10 planned gives 40%; 30 s × 7 lines over the 300 s from shot 1 to shot 6
            ' gives 70%; 2 NG of 6 gives 33.3, formatted with ToString so the decimal separator
            ' follows the current culture.
            Assert.Equal({"40%", "70%", (33.3).ToString() & "%"}, {view.Label5.Text, view.Label8.Text, view.Label10.Text})

            ' A header line on a tick of its own adds no shot, and the next shot still follows.
            File.AppendAllLines(log, {LogHeader(Channels)})
            ' A full second of pumping lets at least one tick see only the header line.
            PumpUntil(Function() False, 1)
            File.AppendAllLines(log, {Shot(7, "OK")})
            PumpUntil(Function() view.StatisticsChartControl2.Chart1.Series("Series1").Points.Count >= 7)

            Assert.Equal(7, view.StatisticsChartControl2.Chart1.Series("Series1").Points.Count)
            ' Shot 7 is OK, so the alert colour goes back to LightGray.
            Assert.Equal(Color.LightGray, view.BackColor)
        Finally
            CloseAll(root)
        End Try
    End Sub

    <Fact>
    Public Sub MeasuringStatisticsWindowHandsAFollowingProcessView()
        Dim root = NewFolder()
        Try
            Dim log = MakeLog(root, "OK", "OK")
            Dim view = OpenProcessView(log, measuring:=True)
            ' The title is expected to be the resource text plus the log name without its
            ' extension.
            Assert.Equal(TV.My.Resources.MMS計測データ & " LINE1_240115", view.Text)

            File.AppendAllLines(log, {Shot(3, "NG")})
            PumpUntil(Function() view.StatisticsChartControl2.Chart1.Series("Series1").Points.Count >= 3)

            Assert.Equal({111.0, 121, 131}, Values(view.StatisticsChartControl2, 1))
            Assert.Equal(Color.Coral, view.BackColor)
        Finally
            CloseAll(root)
        End Try
    End Sub

    <Fact>
    Public Sub ArrowKeysMoveBothCursorsAndShowTheShot()
        Dim root = NewFolder()
        Try
            Dim view = OpenProcessView(MakeLog(root, "OK", "OK", "NG", "OK"))

            PressKey(view, Keys.Right)
            PressKey(view, Keys.Right)
            ' Right, Right, Left leaves shot 2, and both chart controls are expected to move
            ' together.
            PressKey(view, Keys.Left)

            Assert.Equal(2, view.StatisticsChartControl1.CursorPositon)
            Assert.Equal(2, view.StatisticsChartControl2.CursorPositon)
            Assert.Equal("2", view.ToolStripStatusLabel4.Text)
            ' Label3 shows the time of shot 2, one minute after the first shot, formatted by CStr
            ' in the current culture.
            Assert.Equal(CStr(FirstShot.AddMinutes(1)), view.ToolStripStatusLabel3.Text)
        Finally
            CloseAll(root)
        End Try
    End Sub

    <Fact>
    Public Sub UpAndDownBeforeAnyCursorStepFromTheFirstShot()
        Dim root = NewFolder()
        Try
            Dim view = OpenProcessView(MakeLog(root, "OK", "OK", "NG", "OK"))
            Dim grid = view.StatisticsChartControl2.DataGridViewStatistics
            Dim row = grid.GetRowDisplayRectangle(0, False)
            ' A click at x = 5, halfway down row 0, lands in the row header; that makes channel 1
            ' the series whose mean and sigma the Up and Down keys use.
            Input(grid, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 5, row.Y + row.Height \ 2, 0))

            ' Channel 1's integrals 111, 121, 131, 141: average 126 ± σ 11.2. Down finds nothing
            ' before the first shot; Up goes to the first later shot outside, 4.
            PressKey(view, Keys.Down)
            Assert.Equal(1, view.StatisticsChartControl2.CursorPositon)
            PressKey(view, Keys.Up)
            Assert.Equal(4, view.StatisticsChartControl2.CursorPositon)
            Assert.Equal("4", view.ToolStripStatusLabel4.Text)
        Finally
            CloseAll(root)
        End Try
    End Sub

    <Fact>
    Public Sub ALogOfOneShotGivesTheNoDataMessageAndTheViewGoesOn()
        Dim root = NewFolder()
        Try
            Dim log = MakeLog(root, "OK")
            Dim view As New TV.ProcessForm
            view.Show()
            ' Loaded through the view's own menu with no statistics window behind it; one dialog
            ' is expected to be answered before the view goes on.
            Assert.Equal(1, AnsweringDialogs(Sub() view.読込ToolStripMenuItem.PerformClick(), log))
            Assert.False(view.IsDisposed)
            ' A single shot gives no table rows at all.
            Assert.Equal(0, view.StatisticsChartControl2.DataGridViewStatistics.Rows.Count)

            ' 更新 after the message reads its settings file and leaves the progress of no log alone.
            AnsweringDialogs(Sub() view.UpdateButton.PerformClick(), Path.Combine(root, "Settings", "LINE1.xml"))
            Assert.Equal(TV.My.Resources.設定ファイル & ":LINE1", view.SettingFileNameLabel.Text)
            Assert.False(view.IsDisposed)
        Finally
            CloseAll(root)
        End Try
    End Sub

    <Fact>
    Public Sub NormalViewSwitchReopensTheLogInStatistics()
        Dim root = NewFolder()
        Try
            Dim log = MakeLog(root, "OK", "NG", "OK")
            Dim view = OpenProcessView(log)

            view.通常画面切替ToolStripMenuItem.PerformClick()
            Application.DoEvents()

            ' Switching back disposes the process view and hands its log to the statistics
            ' window's default instance, read below through Forms.Statistics.
            Assert.True(view.IsDisposed)
            Dim statistics = Forms.Statistics
            Assert.True(statistics.Visible)
            Assert.Equal(log, statistics.StatisticsOpenFileName)
            Assert.Equal(3, statistics.StatisticsChartControl1.Chart1.Series("Series1").Points.Count)
        Finally
            CloseAll(root)
        End Try
    End Sub

    <Fact>
    Public Sub ProcessChartControlTablesChannelsAndStepsItsCursor()
        Forms.Statistics = Nothing ' a fresh default instance: ModuleNumber 1, eight rows
        Dim host As New Form
        Dim control As New TV.ProcessChartControl
        host.Controls.Add(control)
        Try
            host.Show()
            Application.DoEvents()
            ' One list per channel index, 0 to 34; only channels 1 and 2 get values, and the rest
            ' stay empty.
            Dim data(34) As ArrayList
            For ch = 0 To 34
                data(ch) = New ArrayList
            Next
            ' Channel 1: mean 80 / 5 = 16, maximum 40, minimum 10, population sigma √(4 × 36 +
            ' 576) / 5) = 12.
            data(1).AddRange({10.0, 10, 10, 40, 10})
            data(2).AddRange({1.0, 2, 3, 4, 5})
            For ch = 1 To 2
                For Each v As Double In data(ch)
                    control.Chart1.Series("Series" & ch).Points.Add(v)
                Next
            Next
            control.Filename = Path.Combine(Path.GetTempPath(), "LINE1_240115.csv")
            control.SetShotNo(New ArrayList From {1, 2, 3, 4, 5})
            control.SetDateTime(New ArrayList(Enumerable.Range(0, 5).Select(Function(i) FirstShot.AddMinutes(i)).ToArray()))
            control.IntervalX = 1

            control.TableUpdateDBL(data)

            Dim grid = control.DataGridViewStatistics
            Assert.Equal(8, grid.Rows.Count)
            ' Row 0 is expected to read: check box True, channel 1, then mean 16, maximum 40,
            ' minimum 10 and sigma 12, as worked out above.
            Assert.Equal({True, 1, 16.0, 40.0, 10.0, 12.0}, Enumerable.Range(0, 6).Select(Function(c) grid.Rows(0).Cells(c).Value))
            ' The colour cell of each row is expected to match its series, here channel 2 on row
            ' 1.
            Assert.Equal(control.Chart1.Series("Series2").Color, grid.Rows(1).Cells(1).Style.BackColor)

            control.CursorPositon = 2
            Assert.Equal(2.0, control.Value(2))
            control.CursorPositon = 99
            ' A position past the end is expected to clamp to the last shot, 5.
            Assert.Equal(5, control.CursorPositon)
            control.CursorPositon = 1

            ' A row header click makes channel 1 the current series with its mean and sigma, and
            ' NextValue jumps to the first later shot outside them.
            Dim row = grid.GetRowDisplayRectangle(0, False)
            Input(grid, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 5, row.Y + row.Height \ 2, 0))
            ' Standard and Tolerance come from the header click: 16 ± 12 spans 4 to 28, so shots 2
            ' and 3 (value 10) stay inside and shot 4 (value 40) is the first one outside.
            control.NextValue(control.Standard, control.Tolerance)
            Assert.Equal(4, control.CursorPositon)
            Assert.Equal(40.0, control.Value(1))
        Finally
            host.Close()
            ' The default statistics instance this test used is cleared again for the tests that
            ' follow.
            Forms.Statistics = Nothing
        End Try
    End Sub

End Class
