' Shows twelve statistics charts read from a Shift_JIS text log and lays them out in one or two
' columns. Statistics_Load sets each chart's title and axis captions, restores chart visibility
' and the column count from My.Settings, then runs the layout. StatisticsForm_Resize works out a
' row count from the visible charts and FormColumns and sizes every chart; it runs on load, on
' every form resize, after the settings dialog closes and after either column menu item. ReadSr
' parses only the log lines it has not yet consumed, then passes the shared shot-number and
' timestamp arrays, plus each chart's own series, to its chart. Option Compare Text makes the
' string comparisons and the Like test in this file case-insensitive.
Option Compare Text

Partial Public Class Statistics
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Order matters here: settings are reloaded before any stored value is read, and FormColumns
    ''' is restored before StatisticsForm_Resize, because the layout branches on it.
    ''' </summary>
    Private Sub Statistics_Load(sender As Object, e As EventArgs) Handles MyBase.Load

#Region "データグリッドビューのカラムを非表示にする"
        ' Only the grid inside chart control 12 has its first two columns hidden; the other eleven
        ' grids keep theirs.
        StatisticsChartControl12.DataGridViewStatistics.Columns(0).Visible = False '(条件よ真ならTrue,偽ならFalse)
        StatisticsChartControl12.DataGridViewStatistics.Columns(1).Visible = False '(条件よ真ならTrue,偽ならFalse)
#End Region

        ' Reload replaces the in-memory settings with the persisted ones, so the CheckBox and
        ' FormColumn values read below are those last saved.
        My.Settings.Reload()

#Region "チャート毎タイトル表示"
        '-----------------------------------------------
        With StatisticsChartControl1.Chart1
            ' Every chart block follows one pattern: the title comes from a resource string, Y
            ' gets the unit and X gets "shot". Titles(0) and ChartAreas(0) must already exist on
            ' each chart, or the indexing fails.
            .Titles(0).Text = My.Resources.積分値
            With .ChartAreas(0).AxisY
                .Title = "MPa・s"
                .TitleAlignment = StringAlignment.Center
            End With
            With .ChartAreas(0).AxisX
                .Title = "shot"
                .TitleAlignment = StringAlignment.Center
            End With
        End With

        With StatisticsChartControl2.Chart1
            .Titles(0).Text = My.Resources.ピーク値
            With .ChartAreas(0).AxisY
                .Title = "MPa"
                .TitleAlignment = StringAlignment.Center
            End With
            With .ChartAreas(0).AxisX
                .Title = "shot"
                .TitleAlignment = StringAlignment.Center
            End With
        End With

        With StatisticsChartControl3.Chart1
            .Titles(0).Text = My.Resources.ピーク到達積分値
            With .ChartAreas(0).AxisY
                .Title = "MPa・s"
                .TitleAlignment = StringAlignment.Center
            End With
            With .ChartAreas(0).AxisX
                .Title = "shot"
                .TitleAlignment = StringAlignment.Center
            End With
        End With

        With StatisticsChartControl4.Chart1
            .Titles(0).Text = My.Resources.ピーク到達時間
            With .ChartAreas(0).AxisY
                .Title = "s"
                .TitleAlignment = StringAlignment.Center
            End With
            With .ChartAreas(0).AxisX
                .Title = "shot"
                .TitleAlignment = StringAlignment.Center
            End With
        End With

        With StatisticsChartControl5.Chart1
            .Titles(0).Text = My.Resources.区間平均値
            With .ChartAreas(0).AxisY
                .Title = "MPa・s"
                .TitleAlignment = StringAlignment.Center
            End With
            With .ChartAreas(0).AxisX
                .Title = "shot"
                .TitleAlignment = StringAlignment.Center
            End With
        End With

        With StatisticsChartControl6.Chart1
            .Titles(0).Text = My.Resources.区間積分値1
            With .ChartAreas(0).AxisY
                .Title = "MPa・s"
                .TitleAlignment = StringAlignment.Center
            End With
            With .ChartAreas(0).AxisX
                .Title = "shot"
                .TitleAlignment = StringAlignment.Center
            End With
        End With

        With StatisticsChartControl7.Chart1
            .Titles(0).Text = My.Resources.区間積分値2
            With .ChartAreas(0).AxisY
                .Title = "MPa・s"
                .TitleAlignment = StringAlignment.Center
            End With
            With .ChartAreas(0).AxisX
                .Title = "shot"
                .TitleAlignment = StringAlignment.Center
            End With
        End With

        With StatisticsChartControl8.Chart1
            .Titles(0).Text = My.Resources.t秒後圧力値
            With .ChartAreas(0).AxisY
                .Title = "MPa"
                .TitleAlignment = StringAlignment.Center
            End With
            With .ChartAreas(0).AxisX
                .Title = "shot"
                .TitleAlignment = StringAlignment.Center
            End With
        End With

        With StatisticsChartControl9.Chart1
            .Titles(0).Text = My.Resources.突き出し圧力値
            With .ChartAreas(0).AxisY
                .Title = "MPa"
                .TitleAlignment = StringAlignment.Center
            End With
            With .ChartAreas(0).AxisX
                .Title = "shot"
                .TitleAlignment = StringAlignment.Center
            End With
        End With

        With StatisticsChartControl10.Chart1
            .Titles(0).Text = My.Resources.上昇時間
            With .ChartAreas(0).AxisY
                .Title = "s"
                .TitleAlignment = StringAlignment.Center
            End With
            With .ChartAreas(0).AxisX
                .Title = "shot"
                .TitleAlignment = StringAlignment.Center
            End With
        End With

        With StatisticsChartControl11.Chart1
            .Titles(0).Text = My.Resources.下降時間
            With .ChartAreas(0).AxisY
                .Title = "s"
                .TitleAlignment = StringAlignment.Center
            End With
            With .ChartAreas(0).AxisX
                .Title = "shot"
                .TitleAlignment = StringAlignment.Center
            End With
        End With

        With StatisticsChartControl12.Chart1
            .Titles(0).Text = My.Resources.トリガ間隔
            With .ChartAreas(0).AxisY
                .Title = "s"
                .TitleAlignment = StringAlignment.Center
            End With
            With .ChartAreas(0).AxisX
                .Title = "shot"
                .TitleAlignment = StringAlignment.Center
            End With
        End With
#End Region

        ProcessOperationmode = True
        Me.Text = My.Resources.MMS統計データ
        ' LastSelection starts on the first chart, so it refers to a control before the user picks
        ' one.
        LastSelection = StatisticsChartControl1

        ' The version is read from the version resource of the running assembly's file.
        Dim ver As FileVersionInfo =
            FileVersionInfo.GetVersionInfo(
                System.Reflection.Assembly.GetExecutingAssembly().Location)

        ' ProductVersion is joined straight after "Version" with no space between them.
        ToolStripStatusLabel6.Text = "Version" + ver.ProductVersion

        ' Charts are looked up by name. If a control is renamed, the lookup returns Nothing and
        ' setting Visible throws.
        FlowLayoutPanel1.Controls("StatisticsChartControl1").Visible = My.Settings.CheckBox1
        FlowLayoutPanel1.Controls("StatisticsChartControl2").Visible = My.Settings.CheckBox2
        FlowLayoutPanel1.Controls("StatisticsChartControl3").Visible = My.Settings.CheckBox3
        FlowLayoutPanel1.Controls("StatisticsChartControl4").Visible = My.Settings.CheckBox4
        FlowLayoutPanel1.Controls("StatisticsChartControl5").Visible = My.Settings.CheckBox5
        FlowLayoutPanel1.Controls("StatisticsChartControl6").Visible = My.Settings.CheckBox6
        FlowLayoutPanel1.Controls("StatisticsChartControl7").Visible = My.Settings.CheckBox7
        FlowLayoutPanel1.Controls("StatisticsChartControl8").Visible = My.Settings.CheckBox8
        FlowLayoutPanel1.Controls("StatisticsChartControl9").Visible = My.Settings.CheckBox9
        FlowLayoutPanel1.Controls("StatisticsChartControl10").Visible = My.Settings.CheckBox10
        FlowLayoutPanel1.Controls("StatisticsChartControl11").Visible = My.Settings.CheckBox11
        FlowLayoutPanel1.Controls("StatisticsChartControl12").Visible = My.Settings.CheckBox12
        ' The saved column count is restored and laid out at once.
        FormColumns = My.Settings.FormColumn
        StatisticsForm_Resize()
        ' FlowParameterSetting is called only after the charts have been sized.
        FlowParameterSetting()

    End Sub

    Private Sub 設定ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 設定ToolStripMenuItem.Click
        Dialog.ShowDialog(Me)

        ' The layout is recomputed once the modal dialog has closed, so whatever it changed is
        ' applied straight away.
        StatisticsForm_Resize()

    End Sub

    ''' <summary>
    ''' Switches to one column and saves the choice, so the next Load restores it. The console line
    ''' only echoes the stored value.
    ''' </summary>
    Private Sub 列表示ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 列表示ToolStripMenuItem.Click
        FormColumns = 1

        My.Settings.FormColumn = FormColumns

        Console.WriteLine(My.Settings.FormColumn)
        My.Settings.Save()

        StatisticsForm_Resize()

    End Sub

    ''' <summary>
    ''' Same as the one-column item, but for two columns.
    ''' </summary>
    Private Sub 列表示ToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 列表示ToolStripMenuItem1.Click
        FormColumns = 2
        My.Settings.FormColumn = FormColumns
        Console.WriteLine(My.Settings.FormColumn)
        My.Settings.Save()
        StatisticsForm_Resize()

    End Sub

    ''' <summary>
    ''' Works in two stages. First it decides how many rows the visible charts need, then it shrinks
    ''' that count to fit the form height, and last it sizes every chart, including hidden ones.
    ''' </summary>
    Private Sub StatisticsForm_Resize()

        Dim MaxRows As Integer = 0  'コントロールの最大表示行数
        Dim MaxCount As Integer = 0 '実際にコントロールを表示している回数

        '----------------------------------------------------------------------------
        '表示すると決めたコントロール数をコントロールの最大表示行数とする
        '----------------------------------------------------------------------------
        Select Case FormColumns
            ' Every chart gets a flow break, hidden or not, so each visible chart sits on its own
            ' row. MaxRows and MaxCount both end up equal to the number of visible charts.
            Case 1
                '--------------------------------------------------------------------
                'FlowLayoutPanelに追加されているコントロール数分繰り返す
                '--------------------------------------------------------------------
                For i As Integer = 1 To 12

                    Dim sc As StatisticsChartControl =
                    DirectCast(FlowLayoutPanel1.Controls("StatisticsChartControl" & i), StatisticsChartControl)

                    '============================================================================================
                    'コントロールが表示になっていればコントロールの最大表示行数を＋１する
                    '============================================================================================
                    FlowLayoutPanel1.SetFlowBreak(sc, True)
                    If sc.Visible = True Then
                        MaxRows += 1
                        MaxCount += 1
                    End If
                Next

            ' Only visible charts are counted here, and the break falls after each even-numbered
            ' visible chart. Hidden charts keep whatever flow break they already had.
            Case 2
                '--------------------------------------------------------------------
                'FlowLayoutPanelに追加されているコントロール数分繰り返す
                '--------------------------------------------------------------------
                For i As Integer = 1 To 12

                    Dim sc As StatisticsChartControl =
                    DirectCast(FlowLayoutPanel1.Controls("StatisticsChartControl" & i), StatisticsChartControl)

                    '============================================================================================
                    'コントロールが表示になっていればコントロールの最大表示回数を＋１する
                    '============================================================================================
                    If sc.Visible = True Then

                        MaxCount += 1

                        ' A flow break follows every second visible control, so MaxRows counts
                        ' only full pairs. For example, 5 visible controls give MaxCount 5 and
                        ' MaxRows 2 here, and the check below raises MaxRows to 3.
                        If MaxCount Mod 2 = 0 And MaxCount > 0 Then
                            'コントロールの最大表示行数を＋１する
                            MaxRows += 1
                            FlowLayoutPanel1.SetFlowBreak(sc, True)
                        Else
                            FlowLayoutPanel1.SetFlowBreak(sc, False)

                        End If
                    End If
                Next

        End Select

        'コントロールの表示できる最大行数が０行ならば１行とする
        If MaxRows = 0 Then
            ' With no chart visible MaxRows would stay 0; forcing 1 keeps the divisions by MaxRows
            ' below from dividing by zero.
            MaxRows = 1
        End If

        '行数×列数にコントロールの最大表示回数が収まらない場合、
        'コントロールを表示するために行を追加する
        If MaxCount > MaxRows * FormColumns Then
            ' Only the two-column case can reach this line with an odd count. In one column,
            ' MaxCount never exceeds MaxRows.
            MaxRows = MaxRows + 1

        End If

        '現在表示している回数分繰り返す
        For i As Integer = 1 To MaxRows - 1
            'コントロール1個の高さ「FlowLayoutPanelの高さ/表示回数」が
            'コントロールの最低必要高さを下回った場合の処理
            If (Me.Height / MaxRows) < MinimumHeight Then
                'FlowLayoutPanelの高さに対して１行あたりの高さが
                'コントロールの最低必要高さを下回ったので行を一つ減らす
                MaxRows = MaxRows - 1

            Else

                'コントロール1個の高さがコントロールの最低必要高さを上回っているので
                'ループ終了
                Exit For

            End If

        Next

        'フォームの列数を１から表示する
        For i As Integer = 1 To 12
            ' FormColumns is checked for each chart. A value other than 1 or 2 leaves every size
            ' unchanged, and in that case the Select above counted nothing, so MaxRows is 1 and
            ' MaxCount is 0.
            If FormColumns = 1 Then
                Dim sc As StatisticsChartControl =
                DirectCast(FlowLayoutPanel1.Controls("StatisticsChartControl" & i), StatisticsChartControl)
                ' The title font is 9 pt in one column and 7 pt in two, since the charts are
                ' narrower there.
                sc.Chart1.Titles(0).Font = New System.Drawing.Font("Microsoft YaHei UI", 9, FontStyle.Regular)
                ' In one column every chart takes the full form width and the full panel height,
                ' and MaxRows is not used in this branch.
                sc.Width = Me.Width
                sc.Height = FlowLayoutPanel1.Height   '指定の行数でコントロールが表示できるようにコントロールの高さを計算

            ElseIf FormColumns = 2 Then
                Dim sc As StatisticsChartControl =
                DirectCast(FlowLayoutPanel1.Controls("StatisticsChartControl" & i), StatisticsChartControl)
                sc.Chart1.Titles(0).Font = New System.Drawing.Font("Microsoft YaHei UI", 7, FontStyle.Regular)
                ' The Double quotient is rounded when it is stored in Width. For example, a form
                ' 1000 wide gives 1000 / 2 - 20 = 480 per chart.
                sc.Width = Me.Width / FormColumns - 20    '指定の列数=２でコントロールが表示できるように計算
                ' MaxRows is the value left by the shrink loop above. That loop removes a row
                ' while Me.Height / MaxRows is below MinimumHeight, at most MaxRows - 1 times, so
                ' it never goes below 1. For example, with height 600, a minimum of 200 and 5
                ' rows: 120 drops it to 4, 150 drops it to 3, 200 stops it. A panel 900 high with
                ' 3 rows then gives 300 - 9 = 291 per chart.
                sc.Height = FlowLayoutPanel1.Height / MaxRows - 9   '指定の行数でコントロールが表示できるようにコントロールの高さを計算

            End If
        Next
    End Sub


    Private Sub Statistics_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize

        ' If this runs while FormColumns holds neither 1 nor 2, only the row count is worked out
        ' and no chart is resized.
        StatisticsForm_Resize()

    End Sub


    '---------------------
    'ファイルから読み込んで表示する処理を記述
    '--------------------
    Private Sub ReadSr()

        'タイマーが動作中のときは停止
        Dim Status As Boolean = Timer1.Enabled
        ' The timer's current state is saved and restored at the end, so a running timer resumes
        ' and a stopped one stays stopped.
        Timer1.Enabled = False

        ' FileShare.ReadWrite lets the log be opened while another process still has it open for
        ' writing.
        fs = New System.IO.FileStream(
            FileName,
            System.IO.FileMode.Open,
            System.IO.FileAccess.Read,
            System.IO.FileShare.ReadWrite) '読込専用、書き込みと削除は許可
        sr = New System.IO.StreamReader(
            fs,
            System.Text.Encoding.GetEncoding("Shift_JIS"))  'ファイルを開く用にシフトJIS
        ' i counts physical lines from the top on every call, while LineCount persists between
        ' calls as the number of lines already consumed.
        Dim i As Integer = 0
        Dim s As String = String.Empty  'データの一行分を格納するための変数
        '処理時間のモニタ
        Dim stopWatch As New Stopwatch()
        '計測開始
        stopWatch.Start()

        While 0 <= sr.Peek
            '行数がLineCountに到達していたら
            If LineCount = i Then


                'データを読み込み配列に格納する
                s = sr.ReadLine

                'データラインならば
                '-------------------------------------------
                If FileName <> "" Then
                    'データ行の確認
                    '（ヘッダー行にデータがすることもある）
                    If (s Like "*DateTime*") Then
                        ' A line containing DateTime, in any letter case, is treated as a header.
                        ' All the per-channel counters are zeroed before DataLineRead receives
                        ' that same line.
                        CH_errorcount = 0
                        CH_integralcount = 0
                        CH_peakcount = 0
                        CH_peak_integralcount = 0
                        CH_peak_timecount = 0
                        CH_section_averagecount = 0
                        CH_section_integral1count = 0
                        CH_section_integral2count = 0
                        CH_pointMonitorcount = 0
                        CH_eject_Monitorcount = 0
                        CH_RisingTimecount = 0
                        CH_FallingTimecount = 0
                        CH_maxcount = 0
                    End If
                    'データ行の読込と変数への格納
                    DataLineRead(s)
                End If
                ' LineCount grows only on parsed lines, which keeps it equal to i for the rest of
                ' the loop and leaves it at the file's line count when the loop ends.
                LineCount += 1
                '終了行が現在の行より上なら
            Else
                '行を飛ばす
                sr.ReadLine()
            End If
            i += 1
        End While
        '計測終了
        stopWatch.Stop()

#Region "積分値"
        ' Each of the twelve blocks gives its chart the same ShotNo and DateTime arrays and the
        ' file name, plus one series of its own, with one X step per shot.
        With StatisticsChartControl1
            .IntervalX = 1
            .Filename = FileName
            .SetShotNo(ShotNo)
            .SetDateTime(DateTime)
            .SetChartData(IntegDat)
        End With
#End Region

        '-------------------------
#Region "ピーク値"
        With StatisticsChartControl2
            .IntervalX = 1
            .Filename = FileName
            .SetShotNo(ShotNo)
            .SetDateTime(DateTime)
            .SetChartData(PkPrs)
        End With
#End Region

        '-------------------------
#Region "ピーク到達積分値"
        With StatisticsChartControl3
            .IntervalX = 1
            .Filename = FileName
            .SetShotNo(ShotNo)
            .SetDateTime(DateTime)
            .SetChartData(IntegPkDat)
        End With
#End Region

        '-------------------------
#Region "ピーク到達時間"
        With StatisticsChartControl4
            .IntervalX = 1
            .Filename = FileName
            .SetShotNo(ShotNo)
            .SetDateTime(DateTime)
            .SetChartData(PkTime)
        End With
#End Region

        '-------------------------
#Region "区間平均値"
        With StatisticsChartControl5
            .IntervalX = 1
            .Filename = FileName
            .SetShotNo(ShotNo)
            .SetDateTime(DateTime)
            .SetChartData(SectionAve)
        End With
#End Region

        '-------------------------
#Region "区間積分１"
        With StatisticsChartControl6
            .IntervalX = 1
            .Filename = FileName
            .SetShotNo(ShotNo)
            .SetDateTime(DateTime)
            .SetChartData(SectionInteg1)
        End With
#End Region


        '-------------------------
#Region "区間積分２"
        With StatisticsChartControl7
            .IntervalX = 1
            .Filename = FileName
            .SetShotNo(ShotNo)
            .SetDateTime(DateTime)
            .SetChartData(SectionInteg2)
        End With
#End Region


        '-------------------------
#Region "t秒後時圧力値"
        With StatisticsChartControl8
            .IntervalX = 1
            .Filename = FileName
            .SetShotNo(ShotNo)
            .SetDateTime(DateTime)
            .SetChartData(PointMoni)
        End With
#End Region


        '-------------------------
#Region "突き出し圧力値"
        With StatisticsChartControl9
            .IntervalX = 1
            .Filename = FileName
            .SetShotNo(ShotNo)
            .SetDateTime(DateTime)
            .SetChartData(EjctDat)
        End With
#End Region


        '-------------------------
#Region "上昇時間"
        With StatisticsChartControl10
            .IntervalX = 1
            .Filename = FileName
            .SetShotNo(ShotNo)
            .SetDateTime(DateTime)
            .SetChartData(RiseTime)
        End With
#End Region

        '-------------------------
#Region "下降時間"
        With StatisticsChartControl11
            .IntervalX = 1
            .Filename = FileName
            .SetShotNo(ShotNo)
            .SetDateTime(DateTime)
            .SetChartData(Falltime)
        End With
#End Region

        '-------------------------
#Region "トリガ間隔"
        With StatisticsChartControl12
            .IntervalX = 1
            .Filename = FileName
            .SetShotNo(ShotNo)
            .SetDateTime(DateTime)
            .SetChartData(Interval)
        End With
#End Region

        ' Writes the time the read loop took, without a newline, to the console.
        Console.Write(stopWatch.Elapsed.ToString)


        'タイマーの再設定
        sr.Close()
        ' Closing the reader also closes the underlying stream, so this second close has no
        ' further effect. If an exception is thrown earlier, these lines are skipped and Timer1
        ' stays disabled.
        fs.Close()
        ' The timer is restored only after the charts have their new data.
        Timer1.Enabled = Status

    End Sub

    '------------------------
    '____データの保存場所をファイル名から取得して日付表示に変換
    '------------------------
    Public Function FileNameDate(ByVal Logfilename As String) As String
        '
        Dim Logfiledate As Array
        ' Turns the last underscore-separated part of a file name, laid out as YYMMDD, into the
        ' text 20YY/MM/DD.
        Dim Year As String
        Dim Month As String
        Dim Day As String
        '
        Logfiledate = System.IO.Path.GetFileNameWithoutExtension(Logfilename).Split("_"c)


        ' The last token is used, so any extra underscores earlier in the name are ignored. With
        ' no underscore at all, the whole name without its extension becomes the token.
        Day = Logfiledate(Logfiledate.Length - 1)

        ' Mid is 1-based: characters 1 and 2 are the year, 3 and 4 the month, and 5 and 6 the day.
        ' A token shorter than six characters yields short or empty parts rather than an error.
        Year = Mid(Day, 1, 2)
        Month = Mid(Day, 3, 2)
        Day = Mid(Day, 5, 2)

        ' The century is always taken as 20.
        Year = "20" & Year
        ' Assigning to the function name sets the value the function returns.
        FileNameDate = Year & "/" & Month & "/" & Day
    End Function


End Class
