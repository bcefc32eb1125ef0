Imports TrendViewerForMPS08B
Imports Res = TrendViewerForMPS08B.My.Resources.Resources

''' <summary>The flow speeds of the newest shot, in the statistics window and the waveform window.</summary>
Public Class FlowSpeedTests

    ' CH1 passes 5 at 0.25 s and CH2 at 0.75 s: distance 100 gives 200. At 50 % of a peak of 10
    ' the same; at 50 % of a peak of 2 (threshold 1) CH2 passes at 0.5 s and gives 400.
    Private Shared ReadOnly WaveA As String() = {"0,0,0,", "0.25,6,0,", "0.5,8,1,", "0.75,9,7,", "1,4,9,"}
    ' Peaks 4 and 4: at 50 % CH1 passes 2 at 0.25 s and CH2 at 0.5 s, which gives 400.
    Private Shared ReadOnly WaveB As String() = {"0,0,0,", "0.25,3,0,", "0.5,4,3,", "0.75,2,4,", "1,0,1,"}
    ' Pair 1 (CH1/CH2 past 5, 100 apart) passes at 0.25 s and 0.5 s: 400. Pair 2 (CH3/CH4 past 4, 60
    ' apart): CH3 passes at 0.5 s in the same row as CH2, CH4 at 1 s: 120.
    Private Shared ReadOnly WaveC As String() = {"0,0,0,0,0,", "0.25,6,0,0,0,", "0.5,8,7,5,0,", "0.75,9,9,6,1,", "1,4,9,7,5,"}
    ' As WaveC, but CH1 and CH2 stay under 5: pair 1 never passes.
    Private Shared ReadOnly WaveD As String() = {"0,0,0,0,0,", "0.25,3,0,0,0,", "0.5,4,4,5,0,", "0.75,4,4,6,1,", "1,4,4,7,5,"}
    Private Shared ReadOnly Pair2 As String() = {"CH3", "CH4", "4", "4", "60"}

    <Fact>
    Public Sub MeasurementTickShowsTheNewestShotsSpeedAndLogsIt()
        Dim folder = NewFolder()
        Dim log = WriteLog(folder, {10, 10, 10})
        WriteWave(WaveName(log, 3), WaveC)
        WriteFlowIni(False, 5, pair2:=Pair2)
        Dim form = ShowNewStatistics()
        Try
            form.FlowParameterSetting()
            LoadLog(form, log)
            form.計測ToolStripMenuItem.PerformClick()
            Dim expected = Res.流速計算結果 & "400"
            PumpUntil(Function() form.ToolStripStatusLabel11.Text = expected AndAlso File.Exists(form.FlowSpeedcsvfile), 10)
            PumpUntil(Function() False, 1.2) ' two more ticks on the same shot
            Assert.Equal(expected, form.ToolStripStatusLabel11.Text)
            Assert.Equal(Res.流速計算結果 & "120", form.ToolStripStatusLabel12.Text)
            Assert.Equal({"3,400,120"}, File.ReadAllLines(form.FlowSpeedcsvfile))

            ' The next shot's pair 1 never passes: 0 for it, not shot 3's 400.
            WriteWave(WaveName(log, 4), WaveD)
            File.AppendAllLines(log, {LogLine(ShotTime(4), 1, 4, "OK", 2, Function(type, ch) 10)})
            PumpUntil(Function() File.ReadAllLines(form.FlowSpeedcsvfile).Length = 2, 10)
            Assert.Equal({"3,400,120", "4,0,120"}, File.ReadAllLines(form.FlowSpeedcsvfile))
            Assert.Equal(Res.流速計算結果 & "0", form.ToolStripStatusLabel11.Text)
        Finally
            form.統計ToolStripMenuItem.PerformClick()
            form.Close()
            If form.FlowSpeedcsvfile IsNot Nothing Then File.Delete(form.FlowSpeedcsvfile)
            File.Delete(Dialog1.Flowinifile)
            Directory.Delete(folder, True)
        End Try
    End Sub

    <Fact>
    Public Sub WaveWindowShowsTheSameSpeedForThatFile()
        Dim folder = NewFolder()
        Dim wave = Path.Combine(folder, "C.csv")
        WriteWave(wave, WaveC)
        WriteWave(Path.Combine(folder, "D.csv"), WaveD)
        WriteFlowIni(False, 5, pair2:=Pair2)
        Dim form = ShowNewStatistics()
        Dim window As WaveForm = Nothing
        Try
            form.FlowParameterSetting()
            form.波形ToolStripMenuItem.PerformClick()
            window = Application.OpenForms.OfType(Of WaveForm)().Last()
            window.ReadWaveForm(wave)
            Assert.Equal(Res.流速センサ1 & "CH1 5", window.波形流速センサ1.Text)
            Assert.Equal(Res.流速計算結果 & "400", window.波形流速結果1.Text)
            Assert.Equal(Res.流速計算結果 & "120", window.波形流速結果2.Text)
            window.ReadWaveForm(Path.Combine(folder, "D.csv"))
            Assert.Equal("", window.波形流速結果1.Text)
            Assert.Equal(Res.流速計算結果 & "120", window.波形流速結果2.Text)
        Finally
            If window IsNot Nothing Then window.Dispose()
            form.Close()
            File.Delete(Dialog1.Flowinifile)
            Directory.Delete(folder, True)
        End Try
    End Sub

    <Fact>
    Public Sub PercentModeTakesTheThresholdFromTheNewestShotsPeak()
        Dim folder = NewFolder()
        Dim log = WriteLog(folder, {2, 2, 10})
        WriteWave(WaveName(log, 3), WaveA)
        WriteFlowIni(True, 50)
        Dim form = ShowNewStatistics()
        Try
            form.FlowParameterSetting()
            LoadLog(form, log)
            form.FlowWaveDataRead(WaveName(log, 3))
            Assert.Equal(Res.流速計算結果 & "200", form.ToolStripStatusLabel11.Text)
        Finally
            form.Close()
            File.Delete(Dialog1.Flowinifile)
            Directory.Delete(folder, True)
        End Try
    End Sub

    <Fact>
    Public Sub WaveWindowInPercentModeTakesEachFilesOwnPeak()
        Dim folder = NewFolder()
        WriteWave(Path.Combine(folder, "A.csv"), WaveA)
        WriteWave(Path.Combine(folder, "B.csv"), WaveB)
        WriteFlowIni(True, 50, pair2:={"CH1", "CH2", "50", "50", "60"}) ' pair 2 on the same channels, 60 apart
        Dim form = ShowNewStatistics()
        Dim window As New WaveForm
        Try
            form.FlowParameterSetting()
            window.Show()
            window.ReadWaveForm(Path.Combine(folder, "A.csv"))
            Assert.Equal(Res.流速計算結果 & "200", window.波形流速結果1.Text)
            Assert.Equal(Res.流速計算結果 & "120", window.波形流速結果2.Text)
            window.ReadWaveForm(Path.Combine(folder, "B.csv"))
            Assert.Equal(Res.流速計算結果 & "400", window.波形流速結果1.Text)
            Assert.Equal(Res.流速計算結果 & "240", window.波形流速結果2.Text)
        Finally
            window.Dispose()
            form.Close()
            File.Delete(Dialog1.Flowinifile)
            Directory.Delete(folder, True)
        End Try
    End Sub

    <Fact>
    Public Sub WaveWindowInPercentModeReadsAFileWithSensorOneUnused()
        Dim folder = NewFolder()
        WriteWave(Path.Combine(folder, "A.csv"), WaveA)
        WriteFlowIni(True, 50, "-")
        Dim form = ShowNewStatistics()
        Dim window As New WaveForm
        Try
            form.FlowParameterSetting()
            window.Show()
            window.ReadWaveForm(Path.Combine(folder, "A.csv"))
            Assert.Equal("A", window.Text)
            Assert.False(window.波形流速結果1.Available)
        Finally
            window.Dispose()
            form.Close()
            File.Delete(Dialog1.Flowinifile)
            Directory.Delete(folder, True)
        End Try
    End Sub

    ''' <summary>Sensors sensor1 and CH2 at 100 apart, the second pair as given (sensors, thresholds, distance) or unused, no noise range.</summary>
    Private Shared Sub WriteFlowIni(percent As Boolean, threshold As Double, Optional sensor1 As String = "CH1", Optional pair2 As String() = Nothing)
        Directory.CreateDirectory(Dialog1.Flowinipath)
        File.WriteAllLines(Dialog1.Flowinifile, {sensor1, "CH2", threshold.ToString(), threshold.ToString(), "100"}.
            Concat(If(pair2, {"-", "-", "0", "0", "0"})).Concat({percent.ToString(), "0", "0"}))
    End Sub

    ''' <summary>A two-channel log whose shot n (from 1) has peak peaks(n - 1) on both channels.</summary>
    Private Shared Function WriteLog(folder As String, peaks As Double()) As String
        Dim log = Path.Combine(folder, "FS" & Guid.NewGuid().ToString("N").Substring(0, 8) & "_180101.csv")
        Dim lines As New List(Of String) From {LogHeader(2)}
        For shot = 1 To peaks.Length
            Dim peak = peaks(shot - 1)
            lines.Add(LogLine(ShotTime(shot), 1, shot, "OK", 2, Function(type, ch) If(type = 1, peak, ch)))
        Next
        File.WriteAllLines(log, lines)
        Return log
    End Function

    Private Shared Function ShotTime(shot As Integer) As Date
        Return New Date(2018, 1, 1, 12, 0, shot)
    End Function

    ''' <summary>The waveform file of a shot: the log's name, _HHmmss, _shot in six digits.</summary>
    Private Shared Function WaveName(log As String, shot As Integer) As String
        Return Path.Combine(Path.GetDirectoryName(log), Path.GetFileNameWithoutExtension(log) & "_" &
            ShotTime(shot).ToString("HHmmss") & "_" & shot.ToString("000000") & ".csv")
    End Function

    ''' <summary>A 250 ms waveform of CH1 to CHn: title, period, channel and unit lines, then time,CH1,...,CHn, rows.</summary>
    Private Shared Sub WriteWave(file As String, rows As String())
        Dim channels = Enumerable.Range(1, rows(0).Split(","c).Length - 2)
        IO.File.WriteAllText(file, String.Join(vbCrLf, {"WAVE", "Period,250,", "Time," & String.Concat(channels.Select(Function(c) "CH" & c & ",")),
            "s," & String.Concat(channels.Select(Function(c) "MPa,"))}.Concat(rows)) & vbCrLf)
    End Sub

End Class
