' The Statistics form switches between live measurement mode, where Timer1 periodically rereads
' the open data file, and statistics mode, where reading stops. It loads a data file into per-shot
' lists, shows cursor values in the status bar, and computes flow speed for up to two sensor
' pairs. FlowParameterSetting loads the sensor setup first. Then on each tick FlowSpeedReadsr
' takes the newest shot and names its waveform file through FlowWaveFileName. FlowWaveDataRead
' finds each sensor's first threshold crossing and the speeds, and FlowSpeedLogSave appends them
' to a log. Option Compare Text makes string "=" and Like case-insensitive here.
Option Compare Text

Imports System.IO
Imports System
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Drawing.Imaging
Imports System.Windows
Imports System.Windows.Forms.DataVisualization.Charting


Partial Public Class Statistics
    Inherits System.Windows.Forms.Form

#Region "メニュー処理"

    ''' <summary>
    ''' Measurement mode starts Timer1 so each tick rereads the open file. The title shows the full
    ''' path of FileName, while statistics mode shows only the base name.
    ''' </summary>
    Private Sub 計測ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 計測ToolStripMenuItem.Click
        Timer1.Enabled = True
        Me.Text = My.Resources.MMS計測データ & " " & FileName
        計測ToolStripMenuItem.Checked = True
        統計ToolStripMenuItem.Checked = False
        ProcessOperationmode = False

    End Sub

    Private Sub 統計ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 統計ToolStripMenuItem.Click
        ' Stopping the timer freezes the charts on whatever data was last read.
        Timer1.Enabled = False
        Me.Text = My.Resources.MMS統計データ & " " & System.IO.Path.GetFileNameWithoutExtension(FileName)
        統計ToolStripMenuItem.Checked = True
        計測ToolStripMenuItem.Checked = False
        ProcessOperationmode = True
        ' Clearing the flag lets the missing-waveform message appear once more after the next
        ' return to measurement mode.
        Flowerrormessage_Flag = False


    End Sub
#End Region

#Region "0.5秒更新処理"
    ''' <summary>
    ''' Each tick does nothing until a file is open. Otherwise it rereads the data and then redraws
    ''' both chart kinds, so the charts reflect the rows just read.
    ''' </summary>
    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        If FileName = "" Then Exit Sub
        ReadSr()
        ChartUpdate()
        ChartUpdateLine()
        ' While a flow sensor pair is set, the newest shot's speed goes to the status bar and the
        ' speed log.
        If DateTime.Count > 0 And FlowSenserStatisticsName1 <> "" And (FlowSenserStatisticsNumber1 <> "-" And FlowSenserStatisticsNumber2 <> "-" Or FlowSenserStatisticsNumber3 <> "-" And FlowSenserStatisticsNumber4 <> "-") Then FlowSpeedReadsr()

    End Sub

#End Region

#Region "状態表示"
    Private Sub ChartValueStatusUpdate(ByRef sender As StatisticsChartControl)
        Dim myChart As StatisticsChartControl = sender
        ' The chart must have at least one title, since index 0 is read.
        ToolStripStatusLabel1.Text = myChart.Chart1.Titles(0).Text

        Dim tempstr As String
        Dim tempary() As Double
        tempary = myChart.Value
        tempstr = ""
        ' Entries 1 through 32 of Value are joined with "/" and index 0 is skipped, so Value needs
        ' at least 33 entries. A slash is left out only after the element at Length - 1, so with
        ' exactly 33 entries the text has no trailing slash.
        For Ynum = 1 To 32
            tempstr = tempstr & tempary(Ynum).ToString()
            If Ynum <> tempary.Length - 1 Then
                tempstr = tempstr & "/"
            End If

        Next
        ToolStripStatusLabel2.Text = tempstr
        With myChart
            ' CursorPositon is 1-based while DateTime and ShotNo are 0-based, so position 1 shows
            ' the first shot and a position of 0 would raise an index error.
            ToolStripStatusLabel3.Text = DateTime(.CursorPositon - 1)
            ToolStripStatusLabel4.Text = ShotNo(.CursorPositon - 1)
        End With

    End Sub


#End Region
#Region "流速検索"
    ''' <summary>
    ''' Loads the flow sensor setup from a line-based settings file and updates the status bar. If
    ''' the file is absent, only its folder is created and all settings keep their values.
    ''' </summary>
    Public Sub FlowParameterSetting()
        If Not My.Computer.FileSystem.DirectoryExists(Dialog1.Flowinipath) Then
            System.IO.Directory.CreateDirectory(Dialog1.Flowinipath)
        End If
        If My.Computer.FileSystem.FileExists(Dialog1.Flowinifile) Then
            Dim SR As New StreamReader(Dialog1.Flowinifile)

            ' Lines must come in this order: two sensor names, their two thresholds and the
            ' distance, the same five items for the second pair, then the mode flag and two noise
            ' ranges. A missing or non-numeric numeric line makes Double.Parse throw.
            FlowSenserStatisticsName1 = SR.ReadLine()
            FlowSenserStatisticsName2 = SR.ReadLine()
            FlowSenserStatisticsThreshold1 = Double.Parse(SR.ReadLine())
            FlowSenserStatisticsThreshold2 = Double.Parse(SR.ReadLine())
            FlowSenserStatisticsDistance = Double.Parse(SR.ReadLine)

            FlowSenserStatisticsName3 = SR.ReadLine
            FlowSenserStatisticsName4 = SR.ReadLine()
            FlowSenserStatisticsThreshold3 = Double.Parse(SR.ReadLine())
            FlowSenserStatisticsThreshold4 = Double.Parse(SR.ReadLine())
            FlowSenserStatisticsDistance2 = Double.Parse(SR.ReadLine)

            FlowSensorStatisticsModelog = SR.ReadLine
            FlowSensorStatisticsNoiseRange1 = Double.Parse(SR.ReadLine)
            FlowSensorStatisticsNoiseRange2 = Double.Parse(SR.ReadLine)

            ' Raw thresholds are the working thresholds by default. In percentage mode
            ' FlowWaveDataRead recomputes them for each shot.
            FlowSenserMathThreshold1 = FlowSenserStatisticsThreshold1
            FlowSenserMathThreshold2 = FlowSenserStatisticsThreshold2
            FlowSenserMathThreshold3 = FlowSenserStatisticsThreshold3
            FlowSenserMathThreshold4 = FlowSenserStatisticsThreshold4

            ' Channel numbers are the names with "CH" removed, so "CH05" gives "05". A name of "-"
            ' stays "-", which throughout means that sensor is unused.
            FlowSenserStatisticsNumber1 = Replace(FlowSenserStatisticsName1, "CH", "")
            FlowSenserStatisticsNumber2 = Replace(FlowSenserStatisticsName2, "CH", "")
            FlowSenserStatisticsNumber3 = Replace(FlowSenserStatisticsName3, "CH", "")
            FlowSenserStatisticsNumber4 = Replace(FlowSenserStatisticsName4, "CH", "")


            ' In percentage mode the thresholds are shown with a "%" sign.
            If FlowSensorStatisticsModelog = True Then
                ToolStripStatusLabel7.Text = My.Resources.流速センサ1 & FlowSenserStatisticsName1 & " " & FlowSenserStatisticsThreshold1 & "%"
                ToolStripStatusLabel8.Text = My.Resources.流速センサ2 & FlowSenserStatisticsName2 & " " & FlowSenserStatisticsThreshold2 & "%"
                ToolStripStatusLabel9.Text = My.Resources.流速センサ3 & FlowSenserStatisticsName3 & " " & FlowSenserStatisticsThreshold3 & "%"
                ToolStripStatusLabel10.Text = My.Resources.流速センサ4 & FlowSenserStatisticsName4 & " " & FlowSenserStatisticsThreshold4 & "%"
            ElseIf FlowSensorStatisticsModelog = False Then
                ToolStripStatusLabel7.Text = My.Resources.流速センサ1 & FlowSenserStatisticsName1 & " " & FlowSenserStatisticsThreshold1
                ToolStripStatusLabel8.Text = My.Resources.流速センサ2 & FlowSenserStatisticsName2 & " " & FlowSenserStatisticsThreshold2
                ToolStripStatusLabel9.Text = My.Resources.流速センサ3 & FlowSenserStatisticsName3 & " " & FlowSenserStatisticsThreshold3
                ToolStripStatusLabel10.Text = My.Resources.流速センサ4 & FlowSenserStatisticsName4 & " " & FlowSenserStatisticsThreshold4
            End If


            ' A pair's labels, including its speed result label, are hidden when either sensor is
            ' "-". This matches the condition under which that pair's crossings are searched.
            If FlowSenserStatisticsNumber1 = "-" Or FlowSenserStatisticsNumber2 = "-" Then
                ToolStripStatusLabel7.Visible = False
                ToolStripStatusLabel8.Visible = False
                ToolStripStatusLabel11.Visible = False
            Else
                ToolStripStatusLabel7.Visible = True
                ToolStripStatusLabel8.Visible = True
                ToolStripStatusLabel11.Visible = True
            End If
            If FlowSenserStatisticsNumber3 = "-" Or FlowSenserStatisticsNumber4 = "-" Then
                ToolStripStatusLabel9.Visible = False
                ToolStripStatusLabel10.Visible = False
                ToolStripStatusLabel12.Visible = False
            Else
                ToolStripStatusLabel9.Visible = True
                ToolStripStatusLabel10.Visible = True
                ToolStripStatusLabel12.Visible = True
            End If
            ' New settings re-enable the one-time missing-file message.
            Flowerrormessage_Flag = False

            SR.Close()
        End If
    End Sub
    Private Sub FlowSpeedReadsr()
        ' Only the newest shot is used; its time and number name the waveform file and are kept
        ' for the log.
        FlowLastshotDateTime = DateTime(DateTime.Count - 1)
        FlowLastshotNo = ShotNo(ShotNo.Count - 1)
        Dim flowlistcount As Integer = -2
        Flowtempfilename = FlowWaveFileName(flowlistcount)
        If File.Exists(Flowtempfilename) = True Then
            FlowWaveDataRead(Flowtempfilename)
            FlowSpeedLogSave()
        Else
            ' The message is shown once and then suppressed until the flag is cleared, so repeated
            ' timer ticks do not stack message boxes.
            If Flowerrormessage_Flag = False Then
                Flowerrormessage_Flag = True
                MsgBox(My.Resources.String10)
            End If
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Builds the waveform path for the newest shot by inserting its time and number before ".csv".
    ''' For example, FileName "C:\d\L1_M2_X.csv" with shot 42 at 13:05:09 gives
    ''' "C:\d\L1_M2_X_130509_000042.csv". The path is also stored in FlowLogfilename.
    ''' </summary>
    Public Function FlowWaveFileName(ByVal AddSeconds As Integer)

        ''計算したファイル名の時刻変換
        FlowtempFile = System.IO.Path.GetFileNameWithoutExtension(FileName)
        ''日付とシリアル以外のファイル名の部分
        ''ファイル名の分割処理

        FlowtempArray = FlowtempFile.Split("_"c)
        ' The base name needs at least one underscore, or index 1 does not exist. Flowfname joins
        ' the parts between the first and the last, so "L1_M2_X_Y" gives "M2_X".
        Flowfname = FlowtempArray(1)
        For i As Integer = 2 To FlowtempArray.Length - 2
            Flowfname &= "_" & FlowtempArray(i)
        Next
        ''シリアル部分の変換処理
        Dim tShotNo As String
        ''タイムを頭ゼロの数字に変換（ファイル選択の場合も共通処理となるように、日付とシリアル部分を独立して作成する。）
        tShotNo = String.Format("{0:000000}", FlowLastshotNo)
        ''時刻を頭ゼロの数字に変換（ファイル選択の場合も共通処理となるように、日付とシリアル部分を独立して作成する。）
        Dim th As String
        ' When the stored time is a DateTime, HHmmss gives 24-hour digits, so 1:05:09 PM becomes
        ' 130509.
        th = String.Format("{0:HHmmss}", FlowLastshotDateTime)
        Dim tempFlowLogfilename As String
        tempFlowLogfilename = FlowtempFile & "_" & th & "_" & tShotNo & ".csv"
        ' String.Replace is case-sensitive whatever Option Compare says, so only the exact text
        ' "<base>.csv" is swapped. With a ".CSV" extension the path comes back unchanged.
        FlowWaveFileName = FileName.Replace(FlowtempFile & ".csv", tempFlowLogfilename)
        FlowLogfilename = FlowWaveFileName


        ' Rebuilding from the directory and file name yields the same path that was just built.
        Return IO.Path.GetDirectoryName(FlowLogfilename) & "\" & Path.GetFileName(FlowLogfilename)
    End Function

    ''' <summary>
    ''' Reads one waveform CSV and records, for each configured pair, the time column value at which
    ''' each sensor first reaches its threshold. It then turns those times into the speeds shown in
    ''' the status bar.
    ''' </summary>
    Sub FlowWaveDataRead(ByVal Flowtempfilename As String)

        ' FileShare.ReadWrite lets the file be read while another process still holds it open for
        ' writing.
        Dim fs As New System.IO.FileStream( _
 Flowtempfilename, _
 System.IO.FileMode.Open, _
 System.IO.FileAccess.Read, _
System.IO.FileShare.ReadWrite)
        Dim SR As System.IO.StreamReader = New System.IO.StreamReader(fs, System.Text.Encoding.GetEncoding("Shift_JIS"))
        ' Flags and speeds are reset for each file, so a pair that never crosses in this shot
        ' reports 0 instead of the previous shot's value.
        FlowThreshold1_Flag = False
        FlowThreshold2_Flag = False
        FlowThreshold3_Flag = False
        FlowThreshold4_Flag = False
        FlowSpeed = 0 ' each file's speeds start from 0
        FlowSpeed2 = 0

        Dim tempstr As String = SR.ReadToEnd() '読み込み
        SR.Close()
        fs.Close()
        ' Lines are split on CRLF only. Row 1 gives PointCount, row 2 holds the channel headers,
        ' and data rows start at index 4.
        FlowtempArray = Split(tempstr, vbCrLf)
        Dim chdata(32) As ArrayList
        Dim chtitle As New List(Of String)
        FlowShotNo = New ArrayList

        For i As Integer = 0 To 32
            chdata(i) = New ArrayList
        Next
        'XY記録タイプかどうかのチェック
        Dim PointCount As Integer
        ' There are two header layouts. With a comma, PointCount is the second field; otherwise it
        ' is the text after the second colon up to the first "m", so "a:b:500ms" gives 500.
        If FlowtempArray(1) Like "*,*" Then 'MRGタイプ
            PointCount = FlowtempArray(1).Split(",")(1)
        Else
            PointCount = FlowtempArray(1).Split(":")(2).Split("m")(0)
        End If
        'ユニットの真数を求める。
        If FlowSensorStatisticsModelog = True Then
            ' In percentage mode the threshold is the latest shot's peak for that channel times
            ' percent/100, so a peak of 80 at 25% gives 20. The number string is converted to the
            ' PkPrs index, so "05" uses slot 5.
            If FlowSenserStatisticsNumber1 <> "-" Then
                FlowSenserMathThreshold1 = PkPrs(FlowSenserStatisticsNumber1)(ShotNo.Count - 1) * (FlowSenserStatisticsThreshold1 / 100)
            End If
            If FlowSenserStatisticsNumber2 <> "-" Then
                FlowSenserMathThreshold2 = PkPrs(FlowSenserStatisticsNumber2)(ShotNo.Count - 1) * (FlowSenserStatisticsThreshold2 / 100)
            End If
            If FlowSenserStatisticsNumber3 <> "-" Then
                FlowSenserMathThreshold3 = PkPrs(FlowSenserStatisticsNumber3)(ShotNo.Count - 1) * (FlowSenserStatisticsThreshold3 / 100)
            End If
            If FlowSenserStatisticsNumber4 <> "-" Then
                FlowSenserMathThreshold4 = PkPrs(FlowSenserStatisticsNumber4)(ShotNo.Count - 1) * (FlowSenserStatisticsThreshold4 / 100)
            End If
        End If

        Dim Xnum2 As Integer = 4 'Xバージョンは4行目から始まる。
        ModuleNumber = 1
        Dim tempary() As String
        tempary = Split(FlowtempArray(2), ",")
        Dim tChnum As Integer
        ' Both the time column and the last field after the trailing comma are excluded. For
        ' example, "Time,CH01,...,CH12," splits into 14 fields, giving 12 channels and
        ' ModuleNumber 2. Counts of 8 or fewer, or above 32, keep ModuleNumber at 1.
        tChnum = tempary.Length - 2
        If tChnum <= 16 And tChnum > 8 And ModuleNumber <= 1 Then
            ModuleNumber = 2
        ElseIf tChnum <= 24 And tChnum > 16 And ModuleNumber <= 2 Then
            ModuleNumber = 3
        ElseIf tChnum <= 32 And tChnum > 24 And ModuleNumber <= 3 Then
            ModuleNumber = 4
        End If

        ' The placeholder at index 0 stands for the time column, so chtitle indexes line up with
        ' row columns.
        chtitle.Add("0")
        Dim tempStr_Statistics As String
        For Ynum = 1 To tempary.Length - 2


            tempStr_Statistics = tempary(Ynum)
            tempStr_Statistics = Replace(tempStr_Statistics, "CH", "")
            ' One leading zero, half- or full-width, is dropped, so "CH05" becomes "5". An empty
            ' header field makes Substring throw.
            If tempStr_Statistics.Substring(0, 1) = "0" Or tempStr_Statistics.Substring(0, 1) = "０" Then
                tempStr_Statistics = Mid(tempStr_Statistics, 2)
            End If
            chtitle.Add(tempStr_Statistics)
        Next Ynum

        'チャンネルデータの抽出

        For BinNO As Integer = Xnum2 To FlowtempArray.Length - 1
            Flowchdata = Split(FlowtempArray(BinNO), ",")

            ' The last field of each row is skipped. chdata has 33 slots, so a row longer than 34
            ' fields would overrun it.
            For Ynum = 0 To Flowchdata.Length - 2
                ' Blank cells count as 0 so the numeric conversion below succeeds.
                If Flowchdata(Ynum) = " " Or Flowchdata(Ynum) = "" Then
                    Flowchdata(Ynum) = "0"
                End If
                Dim Datavalue As Double
                Datavalue = Flowchdata(Ynum)
                chdata(Ynum).Add(Datavalue)
                ReadCHtitle = chtitle(Ynum)
                ' Column 0 is time, and samples at or before the noise range are ignored. Only the
                ' first sample at or above a threshold sets a crossing time, and the flag blocks
                ' later overwrites. Because of ElseIf, if both sensors name the same channel, only
                ' sensor 1 is detected.
                If FlowSenserStatisticsNumber1 <> "-" And FlowSenserStatisticsNumber2 <> "-" And FlowSensorStatisticsNoiseRange1 < Flowchdata(0) Then
                    If ReadCHtitle = FlowSenserStatisticsNumber1 And Flowchdata(Ynum) >= FlowSenserMathThreshold1 And FlowThreshold1_Flag = False Then
                        FlowThresholdTime1 = Flowchdata(0)
                        FlowThreshold1_Flag = True
                    ElseIf ReadCHtitle = FlowSenserStatisticsNumber2 And Flowchdata(Ynum) >= FlowSenserMathThreshold2 And FlowThreshold2_Flag = False Then
                        FlowThresholdTime2 = Flowchdata(0)
                        FlowThreshold2_Flag = True
                    End If

                End If
                ' The second pair follows the same rules but uses its own noise range.
                If FlowSenserStatisticsNumber3 <> "-" And FlowSenserStatisticsNumber4 <> "-" And FlowSensorStatisticsNoiseRange2 < Flowchdata(0) Then
                    If ReadCHtitle = FlowSenserStatisticsNumber3 And Flowchdata(Ynum) >= FlowSenserMathThreshold3 And FlowThreshold3_Flag = False Then
                        FlowThresholdTime3 = Flowchdata(0)
                        FlowThreshold3_Flag = True
                    ElseIf ReadCHtitle = FlowSenserStatisticsNumber4 And Flowchdata(Ynum) >= FlowSenserMathThreshold4 And FlowThreshold4_Flag = False Then
                        FlowThresholdTime4 = Flowchdata(0)
                        FlowThreshold4_Flag = True
                    End If
                End If

            Next Ynum
            ' FlowShotNo numbers data rows from 1, so row index 4 gives 1.
            FlowShotNo.Add(BinNO - 3)

        Next BinNO

        ' Speed is sensor distance divided by the time between the two first crossings. For
        ' example, distance 100 with t1 = 2.0 and t2 = 2.5 gives 100 / 0.5 = 200. If sensor 2
        ' crossed first, the result is negative. Equal times give Infinity rather than an
        ' exception. If either flag stays False, that pair's speed stays 0 for this file.
        If FlowThreshold1_Flag = True And FlowThreshold2_Flag = True Then
            FlowΔtime = FlowThresholdTime2 - FlowThresholdTime1
            FlowSpeed = FlowSenserStatisticsDistance / FlowΔtime
        End If
        If FlowThreshold3_Flag = True And FlowThreshold4_Flag = True Then
            FlowΔtime2 = FlowThresholdTime4 - FlowThresholdTime3
            FlowSpeed2 = FlowSenserStatisticsDistance2 / FlowΔtime2
        End If

        ' Speeds are shown rounded to one decimal; a pair with no result shows 0.
        ToolStripStatusLabel11.Text = My.Resources.流速計算結果 & Math.Round(FlowSpeed, 1)
        ToolStripStatusLabel12.Text = My.Resources.流速計算結果 & Math.Round(FlowSpeed2, 1)

    End Sub
    Private Sub FlowSpeedLogSave()
        If FlowSaveFile_Flag = False Then
            ' The log path is fixed on the first call: the flow settings folder, a fixed prefix
            ' and the data file's base name. The file is created empty if absent, and since the
            ' flag is not cleared here, later calls keep that path.
            FlowSpeedcsvfile = Dialog1.Flowinipath & "\TrendViewerForMVS" & System.IO.Path.GetFileNameWithoutExtension(FileName) & ".csv"

            If Not File.Exists(FlowSpeedcsvfile) Then
                File.Create(FlowSpeedcsvfile).Close()
            End If
            FlowSaveFile_Flag = True
        End If
        FlowSpeedfileno = FreeFile()
        ' The writer opens in append mode on every call and is closed before returning, so no
        ' handle stays open between ticks.
        Dim FlowSensorSW As New StreamWriter(FlowSpeedcsvfile, True)
        ' A shot is written once, as "shot,speed1,speed2", even though ticks repeat while the
        ' newest shot is unchanged.
        If FlowSaveFile_Flag = True And FlowSpeedLastShotNo <> FlowLastshotNo Then
            FlowSensorSW.WriteLine(FlowLastshotNo & "," & FlowSpeed & "," & FlowSpeed2)
            FlowSpeedLastShotNo = FlowLastshotNo
            FlowSpeedLastLog1 = FlowSpeed
            FlowSpeedLastLog2 = FlowSpeed2
        End If
        FlowSensorSW.Close()
    End Sub

#End Region




#Region "通常処理"
    ''' <summary>
    ''' Reloads StatisticsOpenFileName from scratch and draws it.
    ''' </summary>
    Public Sub ProcessfileExist()
        Dim ii As Integer
        ' All lists are replaced even when no file is chosen, so earlier data is always discarded
        ' first.
        DateTime = New ArrayList
        Interval = New ArrayList
        ShotNo = New ArrayList
        ShotNGJudge = New ArrayList
        '2014/12/25 アレイリストの初期かを追加
        ProcessDateTime = New ArrayList
        ProcessInterval = New ArrayList
        ProcessShotNo = New ArrayList
        '2014/12/25 アレイリストの初期かを追加終わり
        For ii = 0 To 34
            PkPrs(ii) = New ArrayList
            PkTime(ii) = New ArrayList
            TsecDat(ii) = New ArrayList
            EjctDat(ii) = New ArrayList
            IntegDat(ii) = New ArrayList
            IntegPkDat(ii) = New ArrayList
            SectionAve(ii) = New ArrayList
            SectionInteg1(ii) = New ArrayList
            SectionInteg2(ii) = New ArrayList
            PointMoni(ii) = New ArrayList
            EjectMoni(ii) = New ArrayList
            RiseTime(ii) = New ArrayList
            Falltime(ii) = New ArrayList


            ProcessPkPrs(ii) = New ArrayList
            ProcessIntegDat(ii) = New ArrayList

        Next

        FileName = StatisticsOpenFileName

        If FileName = "" Then Exit Sub


        temphh = 0
        tempMM = 0

        msgboxvisible = True
        ' The form-level stream is opened with ReadWrite sharing, so a file still being written
        ' can be read.
        fs = New System.IO.FileStream(FileName, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.ReadWrite)

        ' Counters are zeroed before the ReadSr and chart updates that follow, so this load does
        ' not carry counts from a previous file.
        LineCount = 0
        LineUpdateCount = 0
        ChartCount = 0
        Me.Cursor = Cursors.WaitCursor
        ReadSr()
        ChartUpdate()
        ChartUpdateLine()

        Me.Text = My.Resources.MMS統計データ & " " & System.IO.Path.GetFileNameWithoutExtension(FileName)
        Me.Cursor = Cursors.Default
        ProcessFilename = Path.GetFileNameWithoutExtension(FileName)
    End Sub
#End Region

    ''' <summary>
    ''' Moves the selected chart's cursor back by its IntervalX. When Connection is set, charts 1 to
    ''' 12 move to the same position. ChartValueStatusUpdate then needs that position to be at least
    ''' 1.
    ''' </summary>
    Public Sub Button1_Click(sender As System.Object, e As System.EventArgs)
        If FileName = "" Then Exit Sub
        With LastSelection
            .CursorPositon = .CursorPositon - LastSelection.IntervalX
        End With
        If Connection Then
            For ii As Integer = 1 To 12
                Dim myChart As StatisticsChartControl
                ' Charts are looked up by name in FlowLayoutPanel1, so all twelve names must exist
                ' there.
                myChart = FlowLayoutPanel1.Controls("StatisticsChartControl" & ii)

                If myChart.CursorPositon = 0 Then
                    myChart.CursorPositon = 1
                End If

                myChart.CursorPositon = LastSelection.CursorPositon

            Next
        End If

        ChartValueStatusUpdate(LastSelection)

    End Sub

End Class
