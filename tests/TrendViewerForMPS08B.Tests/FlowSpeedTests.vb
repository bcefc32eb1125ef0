Imports TrendViewerForMPS08B
Imports Res = TrendViewerForMPS08B.My.Resources.Resources

''' <summary>Issue 12: the flow speed of the newest shot, in the statistics window and the waveform window.</summary>
Public Class FlowSpeedTests

    ' CH1 passes 5 at 0.25 s and CH2 at 0.75 s: distance 100 gives 200. At 50 % of a peak of 10
    ' the same; at 50 % of a peak of 2 (threshold 1) CH2 passes at 0.5 s and gives 400.
    Private Shared ReadOnly WaveA As String() = {"0,0,0,", "0.25,6,0,", "0.5,8,1,", "0.75,9,7,", "1,4,9,"}
    ' Peaks 4 and 4: at 50 % CH1 passes 2 at 0.25 s and CH2 at 0.5 s, which gives 400.
    Private Shared ReadOnly WaveB As String() = {"0,0,0,", "0.25,3,0,", "0.5,4,3,", "0.75,2,4,", "1,0,1,"}

    <Fact>
    Public Sub MeasurementTickShowsTheNewestShotsSpeedAndLogsIt()
        Dim folder = NewFolder()
        Dim log = WriteLog(folder, {10, 10, 10})
        WriteWave(WaveName(log, 3), WaveA)
        WriteFlowIni(False, 5)
        Dim form = ShowNewStatistics()
        Try
            form.FlowParameterSetting()
            LoadLog(form, log)
            form.計測ToolStripMenuItem.PerformClick()
            Dim expected = Res.流速計算結果 & "200"
            PumpUntil(Function() form.ToolStripStatusLabel11.Text = expected AndAlso File.Exists(form.FlowSpeedcsvfile), 10)
            PumpUntil(Function() False, 1.2) ' two more ticks on the same shot
            Assert.Equal(expected, form.ToolStripStatusLabel11.Text)
            Assert.Equal({"3,200,0"}, File.ReadAllLines(form.FlowSpeedcsvfile))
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
        Dim wave = Path.Combine(folder, "A.csv")
        WriteWave(wave, WaveA)
        WriteFlowIni(False, 5)
        Dim form = ShowNewStatistics()
        Dim window As WaveForm = Nothing
        Try
            form.FlowParameterSetting()
            form.波形ToolStripMenuItem.PerformClick()
            window = Application.OpenForms.OfType(Of WaveForm)().Last()
            window.ReadWaveForm(wave)
            Assert.Equal(Res.流速センサ1 & "CH1 5", window.波形流速センサ1.Text)
            Assert.Equal(Res.流速計算結果 & "200", window.波形流速結果1.Text)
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
            form.FlowWaveDateRead(WaveName(log, 3))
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
        WriteFlowIni(True, 50)
        Dim form = ShowNewStatistics()
        Dim window As New WaveForm
        Try
            form.FlowParameterSetting()
            window.Show()
            window.ReadWaveForm(Path.Combine(folder, "A.csv"))
            Assert.Equal(Res.流速計算結果 & "200", window.波形流速結果1.Text)
            window.ReadWaveForm(Path.Combine(folder, "B.csv"))
            Assert.Equal(Res.流速計算結果 & "400", window.波形流速結果1.Text)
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

    ''' <summary>Sensors sensor1 and CH2 at 100 apart, the second pair unused, no noise range.</summary>
    Private Shared Sub WriteFlowIni(percent As Boolean, threshold As Double, Optional sensor1 As String = "CH1")
        Directory.CreateDirectory(Dialog1.Flowinipath)
        File.WriteAllLines(Dialog1.Flowinifile, {sensor1, "CH2", threshold.ToString(), threshold.ToString(), "100",
            "-", "-", "0", "0", "0", percent.ToString(), "0", "0"})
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

    ''' <summary>A 250 ms waveform of CH1 and CH2: title, period, channel and unit lines, then time,CH1,CH2, rows.</summary>
    Private Shared Sub WriteWave(file As String, rows As String())
        IO.File.WriteAllText(file, String.Join(vbCrLf, {"WAVE", "Period,250,", "Time,CH1,CH2,", "s,MPa,MPa,"}.Concat(rows)) & vbCrLf)
    End Sub

End Class
