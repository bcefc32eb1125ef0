Imports TrendViewerForMPS08B

''' <summary>
''' The settings, limit-line and axis dialogs, driven through their OK button. The dialogs are
''' shown modeless (a modal one would block) after Prepare, which is what their ShowDialog(owner)
''' does before it shows them.
''' </summary>
Public Class DialogTests

    ''' <summary>
    ''' The shared default settings instance: every test here writes through it and saves, so each
    ''' one puts back what it changed in its Finally block, or later tests would start from the
    ''' changed values.
    ''' </summary>
    Private ReadOnly Settings As Global.TrendViewerForMPS08B.My.MySettings = Global.TrendViewerForMPS08B.My.MySettings.Default

    <Fact>
    Public Sub SettingsDialogOkHidesChartAndShowsTheSensorsWrittenToTheIni()
        ' The flow ini file is kept as raw bytes, or as Nothing if it does not exist yet, so the
        ' Finally block can restore it exactly or delete the file the dialog created.
        Dim saved As Byte() = If(File.Exists(Dialog1.Flowinifile), File.ReadAllBytes(Dialog1.Flowinifile), Nothing)
        ' All twelve chart check boxes are switched on and saved before the window is created, so
        ' the hidden fifth chart can only come from the dialog.
        For i = 1 To 12
            Settings("CheckBox" & i) = True
        Next
        Settings.Save()
        Dim form = ShowNewStatistics()
        Try
            Dim dialog As New Dialog1()
            dialog.Prepare(form)
            ' Index 4 is the fifth box, which is why the assertions look at
            ' StatisticsChartControl5 and CheckBox5.
            dialog.ChartCheckBoxes(4).Checked = False
            dialog.SensorComboBoxes(0).SelectedItem = "CH3"
            dialog.SensorComboBoxes(1).SelectedItem = "CH7"
            dialog.ThresholdNumericUpDowns(0).Value = 40
            dialog.ThresholdNumericUpDowns(1).Value = 60
            ' With percent mode on, each threshold is expected in the status bar with a percent
            ' sign, as in "CH3 40%".
            dialog.PercentCheckBox.Checked = True
            dialog.Show()
            dialog.OK_Button.PerformClick()

            Assert.False(form.StatisticsChartControl5.Visible)
            Assert.True(form.StatisticsChartControl4.Visible)
            Assert.False(Settings.CheckBox5)
            ' 13 lines is the ini layout that FlowSpeedTests writes by hand: five fields per
            ' sensor pair for two pairs, then the three closing fields.
            Assert.Equal(13, File.ReadAllLines(Dialog1.Flowinifile).Length)
            Assert.Equal(Global.TrendViewerForMPS08B.My.Resources.流速センサ1 & "CH3 40%", form.ToolStripStatusLabel7.Text)
            Assert.Equal(Global.TrendViewerForMPS08B.My.Resources.流速センサ2 & "CH7 60%", form.ToolStripStatusLabel8.Text)
            ' Sensors 3 and 4 were never chosen, so their status label is expected to be hidden
            ' rather than show an empty pair.
            Assert.False(form.ToolStripStatusLabel9.Visible) ' sensors 3 and 4 left at "-"
        Finally
            form.Close()
            For i = 1 To 12
                Settings("CheckBox" & i) = True
            Next
            Settings.Save()
            If saved Is Nothing Then File.Delete(Dialog1.Flowinifile) Else File.WriteAllBytes(Dialog1.Flowinifile, saved)
        End Try
    End Sub

    <Fact>
    Public Sub LimitLineDialogOkRedrawsTheLimitsOfThatChart()
        ' Chart 3's stored limits are zeroed first, so an upper limit of 25.5 afterwards can only
        ' have come from the dialog.
        Settings.memoryupline3 = 0
        Settings.memorydownline3 = 0
        Settings.Save()
        Dim folder = NewFolder()
        Dim log = Path.Combine(folder, "LINE_261201.csv")
        ' One-channel log with three shots a second apart; every cell of shot n holds n, so the
        ' limit lines have three x positions.
        File.WriteAllLines(log, {LogHeader(1)}.Concat(Enumerable.Range(1, 3).Select(
            Function(n) LogLine(New Date(2026, 12, 1, 10, 0, n), 30, n, "OK", 1, Function(t, ch) n))))
        Dim form = ShowNewStatistics()
        Try
            LoadLog(form, log)
            Dim dialog As New MarkerLineSettings()
            dialog.Prepare(form.StatisticsChartControl3)
            ' Index 2 of the dialog's arrays is the third chart, the one passed to Prepare, which
            ' maps to memoryupline3 and memorydownline3.
            dialog.UpperNumericUpDowns(2).Value = 25.5D
            dialog.LowerNumericUpDowns(2).Value = 12D
            dialog.Show()
            dialog.OK_Button.PerformClick()

            Dim series = form.StatisticsChartControl3.Chart1.Series
            ' Series33 and Series34 are expected to carry one point per shot, each at the limit
            ' value: three points for the three shots.
            Assert.Equal({25.5, 25.5, 25.5}, series("Series33").Points.Select(Function(p) p.YValues(0)))
            Assert.Equal({12.0, 12.0, 12.0}, series("Series34").Points.Select(Function(p) p.YValues(0)))
            Assert.Equal(25.5, Settings.memoryupline3)
        Finally
            form.Close()
            Settings.memoryupline3 = 0
            Settings.memorydownline3 = 0
            Settings.Save()
            Directory.Delete(folder, True)
        End Try
    End Sub

    <Fact>
    Public Sub AxisDialogOkSetsTheRangeOfThatChart()
        ' A bare control with no window around it; Using disposes it, so no Finally block is
        ' needed.
        Using control As New StatisticsChartControl()
            Dim dialog As New StatisticsChartControlDialog()
            dialog.Prepare(control)
            ' The auto boxes are cleared first; otherwise the minimum, maximum and view size typed
            ' below would not be expected to reach the axes.
            dialog.YAutoCheckBox.Checked = False
            dialog.YMinimumNumericUpDown.Value = 10
            dialog.YMaximumNumericUpDown.Value = 50
            dialog.XAutoCheckBox.Checked = False
            dialog.XSizeNumericUpDown.Value = 20
            dialog.Show()
            dialog.OK_Button.PerformClick()

            With control.Chart1.ChartAreas(0)
                Assert.Equal(10.0, .AxisY.Minimum)
                Assert.Equal(50.0, .AxisY.Maximum)
                Assert.Equal(20.0, .AxisX.ScaleView.Size)
            End With
        End Using
    End Sub

End Class
