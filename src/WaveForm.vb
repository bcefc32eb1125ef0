' Loads a comma-separated waveform file, plots each channel on the chart control and hands the
' columns to the control's table of integral values. It can also compute up to two flow speeds,
' each from a pair of sensor channels, using the time at which each sensor first reaches its
' threshold. FlowParameterWaveSetting copies the sensor settings from the Statistics form before
' each read. In normal mode the thresholds are absolute levels tested while rows are read. In log
' mode they are percentages of each sensor's peak, tested in a second pass. Files come from the
' menu or a drag and drop, and arrow keys drive the selection on the Statistics or ProcessForm
' windows.
Option Compare Text

Imports System.IO
Imports System.Text
Imports System.Windows.Forms

Public Class WaveForm

    ''' <summary>
    ''' Created in Load and attached as the chart area's X cursor; ReadWaveForm sets its step to one
    ''' sampling interval.
    ''' </summary>
    Private FCursor As System.Windows.Forms.DataVisualization.Charting.Cursor
    ''' <summary>
    ''' Row numbers of the data rows, starting at 1, rebuilt on every read and passed to the chart
    ''' control.
    ''' </summary>
    Private ShotNo As ArrayList
    ''' <summary>
    ''' Fields of the data row being read, reused for each row; blank fields are replaced with "0"
    ''' before conversion.
    ''' </summary>
    Dim chdata As Array
    Dim waveProcessForm As New ProcessForm

    ''' <summary>
    ''' 流速センサ関連
    ''' </summary>
    ''' <remarks></remarks>
    Dim WaveData(32) As ArrayList
    Dim WaveChartValue(32) As Double
    ''' <summary>
    ''' Channel numbers as text with "CH" removed; "-" means the sensor is not set, which disables
    ''' its pair (sensors 1 and 2 form pair 1, sensors 3 and 4 form pair 2).
    ''' </summary>
    Dim FlowSenserNumber1 As String 'CH何番 
    Dim FlowSenserNumber2 As String 'CH何番 
    Dim FlowSenserNumber3 As String 'CH何番 
    Dim FlowSenserNumber4 As String 'CH何番 


    'Flow閾値
    Dim FlowSenserWaveThreshold1 As Double
    ''' <summary>
    ''' In normal mode these are absolute signal levels; in log mode they are percentages of the
    ''' sensor's peak.
    ''' </summary>
    Dim FlowSenserWaveThreshold2 As Double
    Dim FlowSenserWaveThreshold3 As Double
    Dim FlowSenserWaveThreshold4 As Double

    ''' <summary>
    ''' Absolute levels used in log mode, derived as peak × threshold / 100 after all rows are read.
    ''' </summary>
    Dim FlowSenserWaveMathThreshold1 As Double
    Dim FlowSenserWaveMathThreshold2 As Double
    Dim FlowSenserWaveMathThreshold3 As Double
    Dim FlowSenserWaveMathThreshold4 As Double

    'Flow距離
    Dim FlowSenserWaveDistance As Double
    ''' <summary>
    ''' Divided by the crossing time difference of a pair to give its speed.
    ''' </summary>
    Dim FlowSenserWaveDistance2 As Double

    'Flowセンサノイズレンジ
    Dim FlowSensorNoiseRange1 As Double
    ''' <summary>
    ''' A crossing counts only at times greater than this; range 1 applies to pair 1 and range 2 to
    ''' pair 2.
    ''' </summary>
    Dim FlowSensorNoiseRange2 As Double

    'Flow閾値制御フラグ
    Dim FlowThreshold1_Flag As Boolean = False
    ''' <summary>
    ''' Set at a sensor's first crossing so only the earliest time is kept; in log mode a set flag
    ''' also stops peak tracking. All four are reset at the start of each read.
    ''' </summary>
    Dim FlowThreshold2_Flag As Boolean = False
    Dim FlowThreshold3_Flag As Boolean = False
    Dim FlowThreshold4_Flag As Boolean = False


    'Flow閾値時間
    Dim FlowThresholdTime1 As Double
    ''' <summary>
    ''' Value of the time column in the row where the sensor first crossed.
    ''' </summary>
    Dim FlowThresholdTime2 As Double
    Dim FlowThresholdTime3 As Double
    Dim FlowThresholdTime4 As Double

    'Flow時間差
    Dim FlowΔtime As Double
    ''' <summary>
    ''' Sensor 2 time minus sensor 1 time (sensor 4 minus sensor 3 for pair 2); e.g. 0.015 − 0.010 =
    ''' 0.005, and a distance of 100 then gives a speed of 20000.
    ''' </summary>
    Dim FlowΔtime2 As Double

    '速度
    Dim FlowSpeed As Double
    Dim FlowSpeed2 As Double

    'Peakレベル
    Dim FlowSensorPeak1 As Double
    ''' <summary>
    ''' Largest value seen after the noise range in log mode, reset to 0 on each read.
    ''' </summary>
    Dim FlowSensorPeak2 As Double
    Dim FlowSensorPeak3 As Double
    Dim FlowSensorPeak4 As Double

    ''' <summary>
    ''' Channel label of the column being read, compared against the sensor numbers.
    ''' </summary>
    Dim WaveReadCHtitle As String

    Dim WaveDataCount As Integer 'Datacount
    ''' <summary>
    ''' Copied from the Statistics form; True selects percent-of-peak thresholds.
    ''' </summary>
    Dim FlowSensorWaveModelog As Boolean 'Log

    ''' <summary>
    ''' Sets up the chart cursor, hides the statistics columns this window does not use, and adds
    ''' the peak and integral columns.
    ''' </summary>
    Private Sub WaveForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FCursor = New System.Windows.Forms.DataVisualization.Charting.Cursor
        FCursor.LineColor = Color.Red
        FCursor.IsUserEnabled = True
        FCursor.IsUserSelectionEnabled = True
        ' User interaction on the area cursors is switched off after the cursor is attached, so
        ' the cursor is moved through CursorPositon in code.
        With StatisticsChartControl1.Chart1.ChartAreas("ChartArea1")
            .CursorX = FCursor
            .CursorX.IsUserEnabled = False
            .CursorY.IsUserEnabled = False
        End With
        Me.Text = My.Resources.波形

        '仮想ボタン非表示
        StatisticsChartControl1.DataGridViewStatistics.Columns("Min").Visible = False
        StatisticsChartControl1.DataGridViewStatistics.Columns("Max").Visible = False
        StatisticsChartControl1.DataGridViewStatistics.Columns("Avg").Visible = False
        StatisticsChartControl1.DataGridViewStatistics.Columns("Sigma").Visible = False
        StatisticsChartControl1.WaveButton.Visible = False

        ' Each column is looked up again by its resource name, so Name and HeaderText share the
        ' same resource string; peak shows one decimal, the integral none.
        Dim col As New DataGridViewTextBoxColumn
        With StatisticsChartControl1.DataGridViewStatistics.Columns
            col.Name = My.Resources.ピーク
            col.HeaderText = My.Resources.ピーク
            .Add(col)
            .Item(My.Resources.ピーク).Width = 70
            .Item(My.Resources.ピーク).SortMode = DataGridViewColumnSortMode.Automatic
            With .Item(My.Resources.ピーク).DefaultCellStyle
                .Format = "N1"
                .Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
        End With

        col = New DataGridViewTextBoxColumn
        With StatisticsChartControl1.DataGridViewStatistics.Columns
            col.Name = My.Resources.積分値
            col.HeaderText = My.Resources.積分値
            .Add(col)
            .Item(My.Resources.積分値).Width = 70
            .Item(My.Resources.積分値).SortMode = DataGridViewColumnSortMode.Automatic
            With .Item(My.Resources.積分値).DefaultCellStyle
                .Format = "N0"
                .Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
        End With

        ' The grid is fixed at 210 pixels wide and the chart takes the rest of the control's
        ' width.
        With StatisticsChartControl1
            .DataGridViewStatistics.Width = 210
            .Chart1.Width = .Width - .DataGridViewStatistics.Width
        End With

    End Sub

    ''' <summary>
    ''' Closing is cancelled and the form is hidden, so the same instance and its loaded data are
    ''' reused the next time it is shown.
    ''' </summary>
    Private Sub WaveForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        e.Cancel = True
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Reads the whole file, takes the sampling interval and channel titles from the first lines,
    ''' plots every data row, and then derives the flow speeds from the recorded crossing times.
    ''' </summary>
    Public Sub ReadWaveForm(filename As String)
        ' When the flow ini file is missing, the sensor settings from the previous read stay in
        ' effect.
        If File.Exists(Dialog1.Flowinifile) Then FlowParameterWaveSetting() ' the sensors set in 設定, as the statistics window reads them
        Dim fs As New System.IO.FileStream(filename, _
                                           System.IO.FileMode.Open, _
                                           System.IO.FileAccess.Read, _
                                           System.IO.FileShare.ReadWrite)

        ' FileShare.ReadWrite lets the file be opened while another process still has it open for
        ' writing; the text is read in one go and split on CRLF.
        Dim sr As New System.IO.StreamReader(fs, System.Text.Encoding.GetEncoding("Shift_JIS"))

        '閾値のチェックフラグ
        FlowThreshold1_Flag = False
        FlowThreshold2_Flag = False
        FlowThreshold3_Flag = False
        FlowThreshold4_Flag = False
        FlowSensorPeak1 = 0
        FlowSensorPeak2 = 0
        FlowSensorPeak3 = 0
        FlowSensorPeak4 = 0
        波形流速結果1.Text = "" ' a pair that does not cross in this file shows no speed
        波形流速結果2.Text = ""

        Dim header As Array = Split(sr.ReadToEnd(), vbCrLf)
        sr.Close()
        fs.Close()
        ' o(0) collects the time column and o(ch) the values of column ch, so a channel number can
        ' be used directly as an index.
        Dim o(32) As ArrayList
        Dim chdataname As Array
        Dim tmp As String
        Dim Chnamelisttemp As New List(Of String)

        ShotNo = New ArrayList
        Dim t As Integer
        Dim samplinginterval As Double

        Dim startsamplingtime As Integer = 0
        Dim ch As Integer
        Dim col As Integer

        For col = 0 To 32
            o(col) = New ArrayList
        Next

        'ヘッダ行(1行目)からサンプリング周期を取得
        If header(1) Like "*,*" Then
            ' Two header forms are accepted: with a comma, the second field is the interval in ms;
            ' otherwise it is the third colon-separated field, cut at the first "m" (e.g. a field
            ' "5ms" gives 5).
            t = header(1).Split(",")(1)
        Else
            t = header(1).Split(":")(2).Split("m")(0)
        End If

        ' Milliseconds to seconds, e.g. 5 → 0.005; this becomes the X step for the integrals, the
        ' cursor and scrolling.
        samplinginterval = t / 1000
        StatisticsChartControl1.IntervalX = samplinginterval

        '取得したグラフのデータ最小単位をカーソルのタブ移動最小単位にする
        With StatisticsChartControl1.Chart1.ChartAreas(0)
            .CursorX.Interval = samplinginterval
            .AxisX.ScaleView.SmallScrollSize = samplinginterval
            .AxisX.ScaleView.SmallScrollMinSize = samplinginterval
        End With

        'ヘッダーを除くデータの開始行を取得
        startsamplingtime = 4

        'モジュール数を取得(少なくとも1モジュール)
        Statistics.ModuleNumber = 1

        'タイトル取得(9チャンネル目以降はモジュール列を含む)121216add
        chdataname = Split(header(2), ",")
        'タイトル列数を取得
        Dim titlecount As Integer
        ' The first field (time) and the last field are not channel titles, matching the data
        ' loop, which also stops at Length − 2.
        titlecount = chdataname.Length - 2

        'モジュール数を取得
        If titlecount <= 16 And titlecount > 8 And Statistics.ModuleNumber <= 1 Then
            Statistics.ModuleNumber = 2
        ElseIf titlecount <= 24 And titlecount > 16 And Statistics.ModuleNumber <= 2 Then
            Statistics.ModuleNumber = 3
        ElseIf titlecount <= 32 And titlecount > 24 And Statistics.ModuleNumber <= 3 Then
            Statistics.ModuleNumber = 4
        End If

        ' A placeholder at index 0 keeps Chnamelisttemp(ch) aligned with data column ch.
        Chnamelisttemp.Add("0")

        For idx As Integer = 1 To titlecount
            tmp = chdataname(idx)
            ' "CH" is removed and one leading half- or full-width zero is dropped, e.g. "CH05" →
            ' "05" → "5", so the labels compare with sensor numbers that also had "CH" removed.
            tmp = Replace(tmp, "CH", "")
            If tmp.Substring(0, 1) = "0" Or tmp.Substring(0, 1) = "０" Then
                tmp = Mid(tmp, 2)
            End If
            Chnamelisttemp.Add(tmp)
        Next

        ' All 32 series are cleared so channels absent from this file show nothing from the
        ' previous one.
        For ch = 1 To 32
            StatisticsChartControl1.Chart1.Series("Series" & ch).Points.Clear()    'グラフクリア
        Next

        'データ読み込み部
        For row As Integer = startsamplingtime To header.Length - 1
            ' Splitting on CRLF leaves an empty last element when the file ends with a line break;
            ' it is skipped here.
            If header(row) = "" Then Continue For ' the end of the last line
            chdata = Split(header(row), ",")
            ' The time column goes to o(0), which the percent-mode search reads as the time.
            o(0).Add(chdata(0))

            ' The last field of each row is excluded, as it was for the titles.
            For ch = 1 To chdata.Length - 2
                If row = startsamplingtime Then
                    StatisticsChartControl1.Chart1.Series("Series" & ch).Points.Clear()    'グラフクリア
                End If
                If chdata(ch) = " " Or chdata(ch) = "" Then
                    chdata(ch) = "0"        'データなしの場合0を未入力
                End If
                Dim d As Double = chdata(ch)
                ' X is the row's time value and Y is the channel value.
                StatisticsChartControl1.Chart1.Series("Series" & ch).Points.AddXY(CDbl(chdata(0)), d)  'グラフプロット
                o(ch).Add(d)                         ' 配列

                WaveReadCHtitle = Chnamelisttemp(ch)


                '流速計算に使われるセンサー(ノイズレベルを超えてから実施)
                If (FlowSenserNumber1 <> "-" And FlowSenserNumber2 <> "-") And FlowSensorNoiseRange1 < chdata(0) Then
                    'Flow閾値超え
                    If WaveReadCHtitle = FlowSenserNumber1 And chdata(ch) >= FlowSenserWaveThreshold1 And FlowThreshold1_Flag = False And FlowSensorWaveModelog = False Then
                        FlowThresholdTime1 = chdata(0)
                        FlowThreshold1_Flag = True         'Flow閾値検知したよ
                    ElseIf WaveReadCHtitle = FlowSenserNumber2 And chdata(ch) >= FlowSenserWaveThreshold2 And FlowThreshold2_Flag = False And FlowSensorWaveModelog = False Then
                        FlowThresholdTime2 = chdata(0)
                        FlowThreshold2_Flag = True         'Flow閾値検知したよ

                    ElseIf WaveReadCHtitle = FlowSenserNumber1 And FlowThreshold1_Flag = False And FlowSensorWaveModelog = True Then
                        If FlowSensorPeak1 < chdata(ch) Then
                            FlowSensorPeak1 = chdata(ch)
                        End If
                    ElseIf WaveReadCHtitle = FlowSenserNumber2 And FlowThreshold2_Flag = False And FlowSensorWaveModelog = True Then
                        If FlowSensorPeak2 < chdata(ch) Then
                            FlowSensorPeak2 = chdata(ch)
                        End If
                    End If

                End If
                ' Same handling for pair 2, using the second noise range.
                If (FlowSenserNumber3 <> "-" And FlowSenserNumber4 <> "-") And FlowSensorNoiseRange2 < chdata(0) Then
                    If WaveReadCHtitle = FlowSenserNumber3 And chdata(ch) >= FlowSenserWaveThreshold3 And FlowThreshold3_Flag = False And FlowSensorWaveModelog = False Then
                        FlowThresholdTime3 = chdata(0)
                        FlowThreshold3_Flag = True
                    ElseIf WaveReadCHtitle = FlowSenserNumber4 And chdata(ch) >= FlowSenserWaveThreshold4 And FlowThreshold4_Flag = False And FlowSensorWaveModelog = False Then
                        FlowThresholdTime4 = chdata(0)
                        FlowThreshold4_Flag = True
                    ElseIf WaveReadCHtitle = FlowSenserNumber3 And FlowThreshold3_Flag = False And FlowSensorWaveModelog = True Then
                        If FlowSensorPeak3 < chdata(ch) Then
                            FlowSensorPeak3 = chdata(ch)
                        End If
                    ElseIf WaveReadCHtitle = FlowSenserNumber4 And FlowThreshold4_Flag = False And FlowSensorWaveModelog = True Then
                        If FlowSensorPeak4 < chdata(ch) Then
                            FlowSensorPeak4 = chdata(ch)
                        End If
                    End If
                End If

            Next
            ' The first data row (index 4) becomes shot 1.
            ShotNo.Add(row - 3)

        Next

        ' The view is scrolled back to the start of the X axis.
        With StatisticsChartControl1.Chart1.ChartAreas(0)
            .AxisX.ScaleView.Position = 0
            .AxisX.Minimum = 0           '必須
            .AxisX.IsMarginVisible = True
        End With

        ' Receives all columns together with the interval in seconds used as the X step.
        StatisticsChartControl1.TableUpdateInteg(o, samplinginterval) 'グラフのy軸の積分値をとり、表にする

        ' The file name and the shot numbers are handed to the chart control.
        StatisticsChartControl1.Filename = filename
        StatisticsChartControl1.SetShotNo(ShotNo)


        'Log波形処理
        'Peak実行後、流速計算実施
        If FlowSensorWaveModelog = True Then

            ' Levels are computed only for complete pairs; otherwise the previous values stay.
            If FlowSenserNumber1 <> "-" And FlowSenserNumber2 <> "-" Then
                'スレッショールド数値を代入
                FlowSenserWaveMathThreshold1 = FlowSensorPeak1 * (FlowSenserWaveThreshold1 / 100)
                FlowSenserWaveMathThreshold2 = FlowSensorPeak2 * (FlowSenserWaveThreshold2 / 100)

            End If

            If FlowSenserNumber3 <> "-" And FlowSenserNumber4 <> "-" Then
                'スレッショールド数値を代入
                FlowSenserWaveMathThreshold3 = FlowSensorPeak3 * (FlowSenserWaveThreshold3 / 100)
                FlowSenserWaveMathThreshold4 = FlowSensorPeak4 * (FlowSenserWaveThreshold4 / 100)

            End If


            '閾値を超えたときの時間を検知
            For i As Integer = 0 To o(0).Count - 1

                ' The channel number text is converted to an index into o; o(0) supplies the row's
                ' time for the noise-range test and the recorded time.
                If FlowSenserNumber1 <> "-" AndAlso o(FlowSenserNumber1)(LBound(o) + i) >= FlowSenserWaveMathThreshold1 And FlowThreshold1_Flag = False And FlowSensorNoiseRange1 < o(0)(LBound(o) + i) Then

                    FlowThresholdTime1 = o(0)(LBound(o) + i)
                    FlowThreshold1_Flag = True

                End If


                If FlowSenserNumber2 <> "-" And FlowThreshold2_Flag = False Then

                    If o(FlowSenserNumber2)(LBound(o) + i) >= FlowSenserWaveMathThreshold2 And FlowSensorNoiseRange1 < o(0)(LBound(o) + i) Then

                        FlowThresholdTime2 = o(0)(LBound(o) + i)
                        FlowThreshold2_Flag = True

                    End If

                End If

                If FlowSenserNumber3 <> "-" And FlowThreshold3_Flag = False Then

                    If o(FlowSenserNumber3)(LBound(o) + i) >= FlowSenserWaveMathThreshold3 And FlowSensorNoiseRange2 < o(0)(LBound(o) + i) Then
                        FlowThresholdTime3 = o(0)(LBound(o) + i)
                        FlowThreshold3_Flag = True

                    End If

                End If

                If FlowSenserNumber4 <> "-" And FlowThreshold4_Flag = False Then

                    If o(FlowSenserNumber4)(LBound(o) + i) >= FlowSenserWaveMathThreshold4 And FlowSensorNoiseRange2 < o(0)(LBound(o) + i) Then
                        FlowThresholdTime4 = o(0)(LBound(o) + i)
                        FlowThreshold4_Flag = True
                    End If

                End If

            Next

        End If

        ' A speed is shown only when both sensors of the pair crossed. It is rounded to one
        ' decimal, and it comes out negative when the second sensor crossed first.
        If FlowThreshold1_Flag = True And FlowThreshold2_Flag = True Then
            FlowΔtime = FlowThresholdTime2 - FlowThresholdTime1
            FlowSpeed = FlowSenserWaveDistance / FlowΔtime
            波形流速結果1.Text = My.Resources.流速計算結果 & Math.Round(FlowSpeed, 1)
        End If

        If FlowThreshold3_Flag = True And FlowThreshold4_Flag = True Then
            FlowΔtime2 = FlowThresholdTime4 - FlowThresholdTime3
            FlowSpeed2 = FlowSenserWaveDistance2 / FlowΔtime2
            波形流速結果2.Text = My.Resources.流速計算結果 & Math.Round(FlowSpeed2, 1)
        End If

        ' The window title becomes the file name without its extension, replacing the resource
        ' title set in Load.
        Me.Text = Path.GetFileNameWithoutExtension(filename)

    End Sub

    ''' <summary>
    ''' When the dialog is cancelled FileName stays "", so nothing is loaded.
    ''' </summary>
    Private Sub 開くToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 開くToolStripMenuItem.Click
        Dim ofd As OpenFileDialog = New OpenFileDialog()
        ofd.FileName = ""
        ofd.InitialDirectory = Environment.GetEnvironmentVariable("USERPROFILE") & "\MMS_DATA"
        ofd.Filter = My.Resources.String5
        ofd.FilterIndex = 1
        ofd.Title = My.Resources.String6
        ofd.RestoreDirectory = True
        ofd.CheckFileExists = True '実在するファイルの名前
        ofd.CheckPathExists = True

        If ofd.ShowDialog() = DialogResult.OK Then
            Console.WriteLine(ofd.FileName)
        End If

        Dim filename As String = ofd.FileName
        If filename <> "" Then
            ReadWaveForm(filename)
        End If
    End Sub


    ''' <summary>
    ''' 流速計算用のパラメータを統計値測定より取得する。
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FlowParameterWaveSetting()
        ' Settings are copied from the Statistics form only when the flow ini directory exists.
        If My.Computer.FileSystem.DirectoryExists(Dialog1.Flowinipath) = True Then

            FlowSenserWaveThreshold1 = Statistics.FlowSenserStatisticsThreshold1
            FlowSenserWaveThreshold2 = Statistics.FlowSenserStatisticsThreshold2
            FlowSenserWaveThreshold3 = Statistics.FlowSenserStatisticsThreshold3
            FlowSenserWaveThreshold4 = Statistics.FlowSenserStatisticsThreshold4

            FlowSensorWaveModelog = Statistics.FlowSensorStatisticsModelog
            'Modelogタイトル
            If FlowSensorWaveModelog = False Then

                波形流速センサ1.Text = My.Resources.流速センサ1 & Statistics.FlowSenserStatisticsName1 & " " & FlowSenserWaveThreshold1
                波形流速センサ2.Text = My.Resources.流速センサ2 & Statistics.FlowSenserStatisticsName2 & " " & FlowSenserWaveThreshold2
                波形流速センサ3.Text = My.Resources.流速センサ3 & Statistics.FlowSenserStatisticsName3 & " " & FlowSenserWaveThreshold3
                波形流速センサ4.Text = My.Resources.流速センサ4 & Statistics.FlowSenserStatisticsName4 & " " & FlowSenserWaveThreshold4

            ElseIf FlowSensorWaveModelog = True Then

                波形流速センサ1.Text = My.Resources.流速センサ1 & Statistics.FlowSenserStatisticsName1 & " " & FlowSenserWaveThreshold1 & "%"
                波形流速センサ2.Text = My.Resources.流速センサ2 & Statistics.FlowSenserStatisticsName2 & " " & FlowSenserWaveThreshold2 & "%"
                波形流速センサ3.Text = My.Resources.流速センサ3 & Statistics.FlowSenserStatisticsName3 & " " & FlowSenserWaveThreshold3 & "%"
                波形流速センサ4.Text = My.Resources.流速センサ4 & Statistics.FlowSenserStatisticsName4 & " " & FlowSenserWaveThreshold4 & "%"

            End If

            ' "CH" is removed so the numbers match the cleaned titles and can serve as indexes
            ' into the column lists.
            FlowSenserNumber1 = Replace(Statistics.FlowSenserStatisticsName1, "CH", "")
            FlowSenserNumber2 = Replace(Statistics.FlowSenserStatisticsName2, "CH", "")
            FlowSenserNumber3 = Replace(Statistics.FlowSenserStatisticsName3, "CH", "")
            FlowSenserNumber4 = Replace(Statistics.FlowSenserStatisticsName4, "CH", "")
            FlowSenserWaveDistance = Statistics.FlowSenserStatisticsDistance
            FlowSenserWaveDistance2 = Statistics.FlowSenserStatisticsDistance2

            FlowSensorNoiseRange1 = Statistics.FlowSensorStatisticsNoiseRange1
            FlowSensorNoiseRange2 = Statistics.FlowSensorStatisticsNoiseRange2

        End If

        ' A pair's labels are hidden when either of its sensors is "-". This also runs when the
        ' directory is missing, using whatever values are already held.
        If FlowSenserNumber1 = "-" Or FlowSenserNumber2 = "-" Then
            波形流速センサ1.Visible = False
            波形流速センサ2.Visible = False
            波形流速結果1.Visible = False
        Else
            波形流速センサ1.Visible = True
            波形流速センサ2.Visible = True
            波形流速結果1.Visible = True
        End If

        If FlowSenserNumber3 = "-" Or FlowSenserNumber4 = "-" Then
            波形流速センサ3.Visible = False
            波形流速センサ4.Visible = False
            波形流速結果2.Visible = False
        Else
            波形流速センサ3.Visible = True
            波形流速センサ4.Visible = True
            波形流速結果2.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Moves the chart cursor back by one sampling interval.
    ''' </summary>
    Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        With StatisticsChartControl1
            .CursorPositon -= .IntervalX
        End With
    End Sub

    ''' <summary>
    ''' Moves the chart cursor forward by one sampling interval.
    ''' </summary>
    Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        With StatisticsChartControl1
            .CursorPositon += .IntervalX
        End With

    End Sub

    ''' <summary>
    ''' Left, Up, Right and Down arrows step the selection on the Statistics
    ''' form, or for left and right on ProcessForm when Statistics has none. KeyPreview makes the
    ''' form see keys first.
    ''' </summary>
    Private Sub WaveForm_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Up and Down always go to the Statistics form. SuppressKeyPress after the Select applies
        ' to every key, not only the arrows.
        Console.Write(e.KeyValue)
        Select Case e.KeyValue
            Case Keys.Left
                If Statistics.LastSelection IsNot Nothing Then
                    Statistics.Button1_Click(Statistics.LastSelection, e) 'すべて強制統計するため
                    Statistics.StatisticsChartControl1.WaveButton_Click()
                ElseIf ProcessForm.ProcessLastSelection IsNot Nothing Then
                    ProcessForm.Button1_Click(waveProcessForm.ProcessLastSelection, e) 'すべて強制統計するため
                    ProcessForm.StatisticsChartControl1.ProcessWaveButton()
                End If

            Case Keys.Right
                If Statistics.LastSelection IsNot Nothing Then
                    Statistics.Button2_Click(Statistics.LastSelection, e) 'すべて強制統計するため
                    Statistics.StatisticsChartControl1.WaveButton_Click()
                ElseIf ProcessForm.ProcessLastSelection IsNot Nothing Then
                    ProcessForm.Button2_Click(waveProcessForm.ProcessLastSelection, e) 'すべて強制統計するため
                    ProcessForm.StatisticsChartControl1.ProcessWaveButton()
                End If

            Case Keys.Down
                Statistics.Button3_Click(Statistics.LastSelection, e) 'すべて強制統計するため
                Statistics.StatisticsChartControl1.WaveButton_Click()
            Case Keys.Up
                Statistics.Button4_Click(Statistics.LastSelection, e) 'すべて強制統計するため
                Statistics.StatisticsChartControl1.WaveButton_Click()

        End Select
        e.SuppressKeyPress = True
    End Sub


    ''' <summary>
    ''' Only the first of the dropped files is loaded.
    ''' </summary>
    Private Sub WaveForm_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop
        Dim fname As String
        fname = e.Data.GetData(DataFormats.FileDrop)(0)
        If fname <> "" Then
            ReadWaveForm(fname)
        End If

    End Sub

    ''' <summary>
    ''' Copy is offered only for file drops; for anything else the effect stays None and no drop
    ''' follows.
    ''' </summary>
    Private Sub WaveForm_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub


    ''' <summary>
    ''' Joins Value from index 1 onward with "/", skipping index 0, e.g. {t, 1.5, 2, 3} → "1.5/2/3",
    ''' and shows the result in the status bar.
    ''' </summary>
    Private Sub ChartValueStatusUpdate(ByRef sender As StatisticsChartControl)
        Dim buff As Double()
        buff = sender.Value
        Dim buffer As String = ""
        For i As Integer = 1 To buff.Length - 1
            buffer += buff(i).ToString
            If i <> buff.Length - 1 Then
                buffer += "/"
            End If
        Next
        ToolStripStatusLabel1.Text = buffer
    End Sub

    ''' <summary>
    ''' Handles CursorPositionChanged and writes the new cursor position to the console.
    ''' </summary>
    Private Sub StatisticsChartControl1_AxisViewChanged(sender As Object, e As EventArgs) Handles StatisticsChartControl1.CursorPositionChanged
        Console.WriteLine(StatisticsChartControl1.CursorPositon)
    End Sub

    ''' <summary>
    ''' Shows a print preview of the form's client area only.
    ''' </summary>
    Private Sub 印刷ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 印刷ToolStripMenuItem.Click

        With PrintForm1
            .PrintAction = System.Drawing.Printing.PrintAction.PrintToPreview
            .Print(Me, Microsoft.VisualBasic.PowerPacks.Printing.PrintForm.PrintOption.ClientAreaOnly)
        End With
    End Sub

End Class
