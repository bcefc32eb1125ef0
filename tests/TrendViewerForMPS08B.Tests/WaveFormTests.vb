Imports TrendViewerForMPS08B

''' <summary>The 波形 button and the waveform window.</summary>
Public Class WaveFormTests

    ''' <summary>
    ''' Each row holds the time in seconds, then CH1 and CH2, at 0.25 s steps. CH1 peaks at 9 and
    ''' sums to 27, so 27 × 0.25 = 6.75. CH2 peaks at 9 and sums to 17, giving 4.25.
    ''' </summary>
    Private Shared ReadOnly Rows As String() = {"0,0,0,", "0.25,6,0,", "0.5,8,1,", "0.75,9,7,", "1,4,9,"}

    <Fact>
    Public Sub WaveButtonOpensTheFileOfTheShotAtTheCursor()
        Dim folder = NewFolder()
        Dim log = WriteLog(folder, 3)
        ' Shot 2's file has no prefix and shot 3's has ALL_, so both names are expected to be
        ' found.
        WriteWave(WaveName(log, 2, ""), Rows)
        WriteWave(WaveName(log, 3, "ALL_"), Rows)
        Dim form = ShowNewStatistics()
        Dim chart = form.StatisticsChartControl1
        Try
            LoadLog(form, log)
            chart.CursorPositon = 2
            chart.WaveButton.Visible = True ' as a click on the chart shows it at the cursor
            chart.WaveButton.PerformClick()
            Dim window = ShownWaveWindow()
            ' The window's title is the waveform file's name without extension, and Series1 holds
            ' CH1.
            Assert.Equal(Path.GetFileNameWithoutExtension(WaveName(log, 2, "")), window.Text)
            Assert.Equal({0.0, 6, 8, 9, 4}, window.StatisticsChartControl1.Chart1.Series("Series1").Points.Select(Function(p) p.YValues(0)))
            chart.CursorPositon = 3
            chart.WaveButton.PerformClick()
            ' The same window object is reused for the next shot and takes shot 3's ALL_ file.
            Assert.Equal(Path.GetFileNameWithoutExtension(WaveName(log, 3, "ALL_")), window.Text)
        Finally
            HideWaveWindows()
            form.Close()
            ' Setting the default instance to Nothing makes the next access to ProcessForm create
            ' a new one.
            Forms.ProcessForm = Nothing
            Directory.Delete(folder, True)
        End Try
    End Sub

    <Fact>
    Public Sub WaveWindowDrawsAFileAndFillsPeakAndIntegral()
        Dim folder = NewFolder()
        Dim wave = Path.Combine(folder, "W_120000_000001.csv")
        WriteWave(wave, Rows)
        Dim form = ShowNewStatistics()
        Dim window As WaveForm = Nothing
        Try
            form.波形ToolStripMenuItem.PerformClick()
            ' Last takes the waveform window the menu item has just opened.
            window = Application.OpenForms.OfType(Of WaveForm)().Last()
            window.ReadWaveForm(wave)
            Dim series2 = window.StatisticsChartControl1.Chart1.Series("Series2").Points
            Assert.Equal({0.0, 0.25, 0.5, 0.75, 1}, series2.Select(Function(p) p.XValue))
            Assert.Equal({0.0, 0, 1, 7, 9}, series2.Select(Function(p) p.YValues(0)))
            Dim grid = window.StatisticsChartControl1.DataGridViewStatistics
            Dim peak = Global.TrendViewerForMPS08B.My.Resources.ピーク
            Dim integral = Global.TrendViewerForMPS08B.My.Resources.積分値
            ' Peak is the largest sample, integral the sum of samples times 0.25 s.
            Assert.Equal({9.0, 6.75}, {CDbl(grid.Rows(0).Cells(peak).Value), CDbl(grid.Rows(0).Cells(integral).Value)})
            Assert.Equal({9.0, 4.25}, {CDbl(grid.Rows(1).Cells(peak).Value), CDbl(grid.Rows(1).Cells(integral).Value)})
        Finally
            ' Dispose releases this window outright rather than just closing it.
            If window IsNot Nothing Then window.Dispose()
            form.Close()
            Directory.Delete(folder, True)
        End Try
    End Sub

    <Fact>
    Public Sub ArrowKeysInTheWaveWindowStepTheShotsBehindIt()
        Dim folder = NewFolder()
        Dim log = WriteLog(folder, 3)
        For shot = 1 To 3
            WriteWave(WaveName(log, shot, ""), Rows)
        Next
        Dim form = ShowNewStatistics()
        Try
            LoadLog(form, log)
            form.StatisticsChartControl1.CursorPositon = 2
            ' The click handler is called directly, without the button having been shown.
            form.StatisticsChartControl1.WaveButton_Click()
            Dim window = ShownWaveWindow()
            ' Right and Left in the waveform window step to the next and previous shots of the
            ' loaded log.
            PressKey(window, Keys.Right)
            Assert.Equal(Path.GetFileNameWithoutExtension(WaveName(log, 3, "")), window.Text)
            PressKey(window, Keys.Left)
            PressKey(window, Keys.Left)
            Assert.Equal(Path.GetFileNameWithoutExtension(WaveName(log, 1, "")), window.Text)
        Finally
            HideWaveWindows()
            form.Close()
            Directory.Delete(folder, True)
        End Try
    End Sub

    Private Shared Function WriteLog(folder As String, shots As Integer) As String
        Dim log = Path.Combine(folder, "WB_180101.csv")
        Dim lines As New List(Of String) From {LogHeader(2)}
        For shot = 1 To shots
            ' Every value equals its channel number, every interval is 1 and every shot is OK.
            lines.Add(LogLine(ShotTime(shot), 1, shot, "OK", 2, Function(type, ch) ch))
        Next
        File.WriteAllLines(log, lines)
        Return log
    End Function

    ''' <summary>
    ''' The seconds equal the shot number, so shot 2 is at 12:00:02.
    ''' </summary>
    Private Shared Function ShotTime(shot As Integer) As Date
        Return New Date(2018, 1, 1, 12, 0, shot)
    End Function

    ''' <summary>The waveform file of a shot beside the log: [ALL_]log name_HHmmss_shot in six digits.</summary>
    Private Shared Function WaveName(log As String, shot As Integer, prefix As String) As String
        ' For the log WB_180101.csv, shot 2 with no prefix gives WB_180101_120002_000002.csv in
        ' the same folder.
        Return Path.Combine(Path.GetDirectoryName(log), prefix & Path.GetFileNameWithoutExtension(log) & "_" &
            ShotTime(shot).ToString("HHmmss") & "_" & shot.ToString("000000") & ".csv")
    End Function

    ''' <summary>A 250 ms waveform of CH1 and CH2: title, period, channel and unit lines, then time,CH1,CH2, rows.</summary>
    Private Shared Sub WriteWave(file As String, rows As String())
        IO.File.WriteAllText(file, String.Join(vbCrLf, {"WAVE", "Period,250,", "Time,CH1,CH2,", "s,MPa,MPa,"}.Concat(rows)) & vbCrLf)
    End Sub

    ''' <summary>The waveform window the 波形 button shows (one for all charts).</summary>
    Private Shared Function ShownWaveWindow() As WaveForm
        Application.DoEvents()
        ' Single fails unless exactly one waveform window is visible.
        Return Application.OpenForms.OfType(Of WaveForm)().Single(Function(w) w.Visible)
    End Function

    ''' <summary>Closing the button's waveform window only hides it.</summary>
    Private Shared Sub HideWaveWindows()
        ' ToList takes a copy first, so the loop does not walk OpenForms while Close acts on its
        ' forms.
        For Each window In Application.OpenForms.OfType(Of WaveForm)().ToList()
            window.Close()
        Next
    End Sub

End Class
