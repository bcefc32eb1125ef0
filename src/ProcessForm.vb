' Shows a shot log from a molding process as two trend charts, per-channel integral values and
' peak values, plus three pie charts for production progress, operating rate and defect ratio and
' an estimated time to finish. A log is opened from the menu or handed over through
' StatisticsfileExist. ProcessReadSr then parses its comma-separated Shift_JIS lines through
' ProcessDataLineRead into the shared ArrayLists. ChartUpdate and ChartUpdateLine draw those
' lists, and ProcessSettingAnalysis reads the planned count and measuring time from a settings XML
' path derived from the log's folder. In measurement mode Timer1 repeats the read, draw and
' progress steps on each tick, so only lines appended since the last pass are parsed.
' ProcessLineCount, ProcessLineUpdateCount and ChartCount record how far each stage has got, and
' the order read, then draw, then settings, then progress must be kept.
Option Compare Text
Imports System
Imports System.IO
Imports System.Windows.Forms.DataVisualization.Charting

Public Class ProcessForm

    ''' <summary>
    ''' Shared by ProcessReadSr, SettingFileRead and ProcessSettingAnalysis; each of them opens a
    ''' new stream here and closes it before returning.
    ''' </summary>
    Private pfs As FileStream  'transration file system
    Private psr As StreamReader  'streamreader 
    Private ProcessOFD As New OpenFileDialog() 'filer
    ''' <summary>
    ''' Number of log lines already consumed, header included. ProcessReadSr discards this many
    ''' lines before parsing, so a timer pass only parses lines appended since the previous pass.
    ''' </summary>
    Private ProcessLineCount As Integer
    ''' <summary>
    ''' Chart control that the arrow keys and the left/right cursor buttons act on; the
    ''' cursor-changed handler replaces it with whichever chart the user clicked.
    ''' </summary>
    Public ProcessLastSelection As StatisticsChartControl '' 前回の選択したグラフ表示コントロール
    'グラフの位置を連動させるかどうか
    Private Connection As Boolean = True
    ''' <summary>
    ''' True after a settings file has been read or found, False after the user cancels the settings
    ''' dialog; ProcessSettingProgresbarUpdata runs only while it is True.
    ''' </summary>
    Private SettingFileVisible As Boolean = True
    ''' <summary>
    ''' Set when a log is loaded and cleared by ChartUpdate when the log has fewer than two shots;
    ''' gates the progress pies together with SettingFileVisible.
    ''' </summary>
    Private TrendLoaded As Boolean = False

    Public ProcessON As Boolean = False
    Public ProcessStatisticsOpenFileName As String
    ''' <summary>
    ''' The settings readers read a line only when this equals their local count, which they never
    ''' advance, so with the default 0 every line of the settings file is read.
    ''' </summary>
    Public ProcessSettingLineCount As Integer = 0
    ''' <summary>
    ''' Raw text between the product_schedule_count tags of the settings file; it is shown in
    ''' ProductshotCount and read back from there as the planned shot count.
    ''' </summary>
    Public productschedulecount As String = "0" '認識している生産個数
    ''' <summary>
    ''' Raw text between the measuringTime tags; it is parsed, divided by 1000 and shown in
    ''' Cycletime, which the progress code reads as the per-shot time.
    ''' </summary>
    Public productmeasuringtime As String = "0" '認識している計測時間
    Private SettingfileProgresName As String = "" 'プロセスログファイル名
    Private SettingFileDirectry As String = "" 'プロセスセッティングファイル名
    Public DoubleProductschedulecount As Double 'double処理する生産個数
    Public DoubleProductmeasuringtime As Double 'double処理する計測時間
    ''' <summary>
    ''' Fraction of judged shots that are not NG, used as the divisor that stretches the remaining
    ''' production time; it is forced to 1 when no shot is NG and when every shot is NG.
    ''' </summary>
    Private NGShotRatio As Double = 0 'double処理する不良率逆数
    ''' <summary>
    ''' Folder and file that hold the UI culture name, read in the constructor and written by
    ''' ProcessFormWriteCulture.
    ''' </summary>
    Private processinipath As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\Sydazo\TrendViewer"
    Private processinifile As String = processinipath & "\" & "TrendViewer.ini"


    ''' <summary>
    ''' Largest number of header columns of any single value kind, such as integral or peak. It
    ''' decides ModuleNumber and is reset only when a log is loaded, not when a later header line
    ''' appears.
    ''' </summary>
    Public CH_processMaxcountLog As Integer = 0 '最大数(上部表示数)
    ''' <summary>
    ''' Hour and minute carried between rows when the date column holds only a time; a drop in
    ''' minutes from one row to the next advances temphh by one.
    ''' </summary>
    Private temphh As Integer = 0 'ログに時間付加
    Private tempMM As Integer = 0 'ログに時間付加
    ''' <summary>
    ''' Lets ProcessDataLineRead ask only once per file whether undated rows may be given a date
    ''' from the file name.
    ''' </summary>
    Private msgboxvisible As Boolean = True 'メッセージボックス表示判定
    Private progresbarupdate As Boolean = False

    ''' <summary>
    ''' Lower bound that ProcessForm_Resize compares against the form height divided by the column
    ''' count.
    ''' </summary>
    Private MinimumHeight As Integer = 50 ' チャートのデフォルト高さ

    ''' <summary>
    ''' Value of ProcessLineCount at the end of the last ChartUpdate; ChartUpdate draws only when
    ''' ProcessLineCount has grown past it.
    ''' </summary>
    Private ProcessLineUpdateCount As Integer = 0 ' 更新中の終わりのライン数（読み込み行数が更新時前後のどちらかで変わったか
    ''' <summary>
    ''' Number of shot points already plotted. ChartUpdate starts adding at this index, and
    ''' ChartUpdateLine makes the reference lines this long.
    ''' </summary>
    Public ChartCount As Integer = 0 'チャートを表示するときのカウント数、データ数を記録
    ' ログファイルパスと設定ファイルパス・表示させた設定ファイルのパス
    Private FileName As String = "" 'ログファイル
    ''' <summary>
    ''' Button1_Click and Button2_Click test this field on the default ProcessForm instance, so the
    ''' load paths copy the path there too.
    ''' </summary>
    Friend ProcessFileName As String = "" ' ログファイルパス
    Private SettingFileName As String = "" 'セッティングファイル
    Private SettingFileLabelName As String = "" 'セッティングファイル名ラベル

    ''' <summary>
    ''' Number of groups of eight channels to plot: 1 for up to 8 columns of a kind, up to 4 for 32.
    ''' ProcessDataLineRead only raises it while a file is being parsed.
    ''' </summary>
    Public ModuleNumber As Integer = 1
    Public ProcessDateTime As ArrayList  ' 時間のアレイリスト
    Public ShotNo As ArrayList ' ショットNoのアレイリスト
    ''' <summary>
    ''' Set to 1 when the last point added in ChartUpdate's integral loop belongs to an NG shot and
    ''' to 0 otherwise; ProcessFormColorChange turns the background coral on 1.
    ''' </summary>
    Private ShotOKNGmemory As Integer 'OK,NGでフォームの色を変えるための記載判定位置
    ' 各成形機の進捗度数
    Private ShotOKCount As Integer
    Private ShotNGCount As Integer
    ' 各成形機の稼働時間
    Private INTOperatingTime As Integer
    Private TotalTime As Integer

    ' 各成形機の稼働割合
    Private Operatingrate As Integer
    Private ProductionCompTime As Integer
    ' 各成形機の完成時間
    Private lastshotcount As Integer 'データログの最後のショット数
    Private IntProductshotcount As Integer
    ' 各成形機の進捗度数
    Private shotprogress As Double
    Private shotrest As Double
    Private Operatingraterest As Double
    ' 各成形機の不良率
    Private Defectratio As Double
    Private Defectratiorest As Double

    Public ProcessFormVisible As Boolean = True

    ' 統計データから引き継いだArrayList用
    Public FirstTrendCount As Boolean = False '一度印が表示されたか否か
    Private CH_errorcount As Integer 'エラー
    Private CH_integralcount As Integer '積分値
    Private CH_peakcount As Integer 'ピーク値
    Private CH_maxcount As Integer ''一時的に格納
    Public ProcessModuleNumber As Integer = 1
    Private CH_peak_integralcount As Integer 'ピーク値時間積分
    Private CH_peak_timecount As Integer 'ピーク値時間
    Private CH_section_averagecount As Integer '区間平均値
    Private CH_section_integral1count As Integer '区間積分値1
    Private CH_section_integral2count As Integer '区間積分値2
    Private CH_pointMonitorcount As Integer '点モニター
    Private CH_eject_Monitorcount As Integer '吐出モニー
    Private CH_RisingTimecount As Integer '立ち上がり時間
    Private CH_FallingTimecount As Integer '立ち下がり時間
    Private CHindexcount As Integer 'チャートの登録数
    Private underbercount As Integer
    ''' <summary>
    ''' Values at the cursor of the selected chart, copied from its Value property by
    ''' ProcessChartValueStatusUpdate.
    ''' </summary>
    Public Processvalue() As Double '一つの表にするため

    ' 各成形機の完成時間
    Private ProductionComphour As Double
    Private ProductionCompminute As Double
    Private ProductionCompsecond As Double
    ' 各成形機の進捗度数
    Private ProcessProgressArray(2) As ArrayList 'プロセス進捗度数
    ' 各成形機の稼働割合
    Private ProcessOperatonrateArray(2) As ArrayList 'プロセス稼働割合
    ' 各成形機の不良率
    Private ProcessDefectratioArray(2) As ArrayList 'プロセス不良率
    ''' <summary>
    ''' Integer copy of Cycletime.Text. The implicit conversion rounds, so a displayed 12.6 becomes
    ''' 13 s in the operating-time and completion-time arithmetic.
    ''' </summary>
    Private INTShotCycleTime As Integer 'ショットサイクル読み込み用
    ''' <summary>
    ''' Fourth log column of each data row, normally "OK" or "NG", with one entry per shot and the
    ''' same index as ShotNo and the channel lists.
    ''' </summary>
    Public ShotNGJudge As ArrayList
    Private Interval As ArrayList
    ''' <summary>
    ''' Peak values per channel. Indexes 1 to 32 are filled, in header order, by ProcessDataLineRead
    ''' and plotted as Series1 to Series32 of StatisticsChartControl1.
    ''' </summary>
    Private ProcessPkPrs(34) As ArrayList
    ''' <summary>
    ''' Integral values per channel, filled and indexed like ProcessPkPrs, and plotted on
    ''' StatisticsChartControl2.
    ''' </summary>
    Private ProcessIntegDat(34) As ArrayList
    ''' <summary>
    ''' Rebuilt by ChartUpdateLine on each redraw; only indexes 0, 1, 2, 7 and 8 receive values, the
    ''' reference levels repeated once per shot.
    ''' </summary>
    Public MemoryLine(34) As ArrayList


    ''' <summary>
    ''' Declared with WithEvents but not used by any code in this form.
    ''' </summary>
    Friend WithEvents Chart1 As DataVisualization.Charting.Chart


    '****************************
    'キー操作
    '****************************
    Private Sub ProcessForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Writes the raw key code to the console on every key press, before the arrow-key cases
        ' below are checked.
        Console.Write(e.KeyValue)

        ' KeyPreview is on, so these keys reach the form before the focused control, and
        ' SuppressKeyPress stops that control from also handling them. ProcessLastSelection starts
        ' as the top chart (Load) and follows each cursor change.
        Select Case e.KeyValue
            Case Keys.Left  'カーソル位置移動
                Button1_Click(ProcessLastSelection, e)
                e.SuppressKeyPress = True
            Case Keys.Right
                Button2_Click(ProcessLastSelection, e)
                e.SuppressKeyPress = True
            Case Keys.Down 'X軸左一ずらし
                Button3_Click(ProcessLastSelection, e)
                e.SuppressKeyPress = True
            Case Keys.Up 'X軸右一ずらし
                Button4_Click(ProcessLastSelection, e)
                e.SuppressKeyPress = True
        End Select
    End Sub
    Private Sub ProcessForm_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' Timer1's state is saved here and written back at the end, so form setup leaves the timer
        ' as the designer or the caller set it.
        Dim tempcount As Boolean = Timer1.Enabled '一度タイマーを取得

        ' 最初にモードを表示させる
        If Statistics.ProcessOperationmode = True Then
            OperationModeLabel.Text = "モード：統計"
            ProcessFormVisible = True
        ElseIf Statistics.ProcessOperationmode = False Then
            OperationModeLabel.Text = "モード:計測"
            ProcessFormVisible = False

        End If

        Label11.Text = My.Resources.String103 '文字割り当て
        FirstTrendCount = False '印表示化判定
        ProcessLastSelection = StatisticsChartControl2 ' the top chart is selected until a cursor is chosen, so the arrow keys have one
        ' 表示の言語設定


        With Me.StatisticsChartControl2.Chart1 'タイトルと軸の単位および表題を更新
            .Titles.Item(0).Text = My.Resources.積分値
            With .ChartAreas.Item(0).AxisY
                .Title = "MPa・s"
                .TitleAlignment = StringAlignment.Center
            End With
            With .ChartAreas.Item(0).AxisX
                .Title = "shot"
                .TitleAlignment = StringAlignment.Center
            End With
        End With

        With Me.StatisticsChartControl1.Chart1
            .Titles.Item(0).Text = My.Resources.ピーク値
            With .ChartAreas.Item(0).AxisY
                .Title = "MPa"
                .TitleAlignment = StringAlignment.Center
            End With
            With .ChartAreas.Item(0).AxisX
                .Title = "shot"
                .TitleAlignment = StringAlignment.Center
            End With
        End With
        ' ここから下は言語設定———————————————
        With Chart2
            .Titles.Item(0).Text = My.Resources.String107
            .Titles.Item(0).Visible = False
        End With
        'プロセスOK／NG各円グラフ作成
        With Chart3
            .Titles.Item(0).Text = My.Resources.String108
            .Titles.Item(0).Visible = False
        End With
        'プロセスOK／NG各円グラフ作成
        With Chart4
            .Titles.Item(0).Text = My.Resources.String109
            .Titles.Item(0).Visible = False
        End With
        ' 各プロセス名作成
        Me.Text = My.Resources.プロセスタイトル


        Timer1.Enabled = tempcount 'タイマー取得したのを装填
        ' Sizes the two chart controls once at start, before any Resize event has fired.
        ProcessForm_Resize()

    End Sub

    '**************************************
    ' プロセスチャートログファイルの読み込み
    '**************************************
    Private Sub 読込ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 読込ToolStripMenuItem.Click

        ' Each new log starts from empty lists, so nothing from a previously opened file is mixed
        ' into the charts.
        ProcessDateTime = New ArrayList() ' ↓$$※複数開くときのために初期化※$$
        Interval = New ArrayList()
        ShotNo = New ArrayList()
        ShotNGJudge = New ArrayList()

        ' The timer is stopped so a tick cannot read the previous file while the dialog is open
        ' and the lists are being rebuilt.
        Timer1.Enabled = False 'タイマーを止める
        ModuleNumber = 1
        CH_processMaxcountLog = 0 '最大数(上部表示数)

        Dim logOFD As New OpenFileDialog() 'ファイル参照パスや種類等々設定
        logOFD.FileName = ""
        ' The first open starts in the MMS_DATA folder under the user profile; later opens start
        ' from the previous log path.
        If FileName = "" Then
            logOFD.InitialDirectory = Environment.GetEnvironmentVariable("USERPROFILE") & "\MMS_DATA" 'ユーザープロファイルから読み込み
        Else
            logOFD.InitialDirectory = System.IO.Path.GetFullPath(FileName)
        End If
        logOFD.Filter = My.Resources.String5
        logOFD.FilterIndex = 1
        logOFD.Title = My.Resources.String6
        logOFD.RestoreDirectory = True
        logOFD.CheckFileExists = True
        logOFD.CheckPathExists = True
        If logOFD.ShowDialog() = Windows.Forms.DialogResult.OK Then


            TrendLoaded = True

            Chart2.Titles.Item(0).Visible = True
            Chart3.Titles.Item(0).Visible = True
            Chart4.Titles.Item(0).Visible = True

            'ファイル選択ダイアログが開き選択されればファイルパスを保存
            If OperationModeLabel.Text = "モード:計測" Then
                OperationModeLabel.Text = "モード：統計"
                ProcessFormVisible = True
                Timer1.Enabled = False 'タイマーを止める
                If BackColor = Color.Coral Then
                    BackColor = Color.LightGray ''アラート消去
                End If
            End If
            Console.WriteLine(logOFD.FileName)
            ' Settings path derived from the log folder: "D:\MMS_DATA\moldA_abcdefgh" becomes
            ' "D:\Settings\moldA_abcdefgh", then loses its last nine characters and gains ".xml",
            ' giving "D:\Settings\moldA.xml". String.Replace is case-sensitive even under Option
            ' Compare Text, and a folder path shorter than nine characters makes Substring throw.
            SettingfileProgresName = logOFD.FileName
            SettingFileDirectry = Path.GetDirectoryName(SettingfileProgresName) 'セッティングファイルのディレクトリー取得
            SettingFileDirectry = SettingFileDirectry.Replace("MMS_DATA", "Settings") 'フォルダ名変換
            SettingFileDirectry = SettingFileDirectry.Substring(0, SettingFileDirectry.Length - 9) & ".xml" 'xml置き換え

            'ファイル名から照会リスト作成
            For cnt As Integer = 0 To 34
                ProcessPkPrs(cnt) = New ArrayList
                ProcessIntegDat(cnt) = New ArrayList
            Next cnt
            FileName = logOFD.FileName
            ProcessFileName = FileName
            ' Copies the path to the default form instance, which the cursor buttons check before
            ' moving.
            My.Forms.ProcessForm.ProcessFileName = ProcessFileName

            'ファイル名が空欄でないなら
            If FileName <> "" Then
                temphh = 0 'ログに時間付加
                tempMM = 0 'ログに時間付加
                msgboxvisible = True 'ログに時間付加
                Me.pfs = New FileStream(FileName, FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)

                ' Zeroing these counters makes ProcessReadSr parse from the first line and
                ' ChartUpdate plot from shot 0.
                ProcessLineCount = 0 '行数をセット
                ProcessLineUpdateCount = 0 '読み込み済み行数リセット
                ChartCount = 0 ' データ数をセット
                ShotNGCount = 0
                ' The order matters: ProcessReadSr fills the lists, ChartUpdate plots them and
                ' sets ChartCount, and ChartUpdateLine uses ChartCount as the length of the
                ' reference lines.
                ProcessReadSr() ' ログファイルをデータモデルに読み込む(View/Modelのタイミングとしては微妙だが
                ChartUpdate() 'チャートのUpdate
                ChartUpdateLine()
                ' FileName is also empty here when the user declined the date prompt in
                ' ProcessDataLineRead; ProcessReadSr then consumes the rest of the file without
                ' parsing it.
                If FileName = "" Then Exit Sub ' fewer than two shots: ChartUpdate has said so

                ' Settings must come first, because the progress update reads the planned count
                ' and cycle time back from the labels that ProcessSettingAnalysis fills.
                ProcessSettingAnalysis() 'セッティングファイルの読み込み
                ProcessSettingProgresbarUpdata() 'プログレスバーの更新
                Cursor = Cursors.Default ' マウスカーソルをarrowに
                ProcessON = True 'プロセスがONになった事を知らせる
                Me.Text = My.Resources.MMS統計データ & " " & IO.Path.GetFileNameWithoutExtension(FileName) 'フォーム名更新
            End If
        End If

    End Sub
    'プロセスのチャートとテーブルをセット
    Public Sub ProcessTableUpdate()
        Statistics.ModuleNumber = ModuleNumber ' the tables size themselves by Statistics.ModuleNumber, as in the waveform window
        ' Passes all 35 lists of each kind; the chart control receives the ModuleNumber set above
        ' through the Statistics form.
        StatisticsChartControl2.TableUpdateDBL(ProcessIntegDat)
        StatisticsChartControl1.TableUpdateDBL(ProcessPkPrs)
    End Sub

    '***************************************
    ' セッティングが変わった時に呼び出す
    '***************************************
    Public Sub Settingchange()
        ChartUpdate()
        ChartUpdateLine()

        If ProcessFormVisible = False Then
            ProcessFormColorChange()
        End If


    End Sub

    '************************************
    ' アップデートボタン
    '************************************
    Private Sub UpdateButton_Click(sender As Object, e As EventArgs) Handles UpdateButton.Click
        ' Stopped while the settings dialog is open; the last line restarts it only in measurement
        ' mode.
        Timer1.Enabled = False

        ' Asks for a settings file and refreshes the planned count and cycle time, then recomputes
        ' the pies with the new values.
        SettingFileRead() 'セッティングファイルへ参照して呼び出す
        ProcessSettingProgresbarUpdata()
        Timer1.Enabled = Not ProcessFormVisible ' measurement mode goes on after the update

    End Sub
    '*************************************
    ' プロセスログLine単位で読み込み
    '*************************************
    Private Sub ProcessReadSr()
        ' Ticks are suspended during the read so a second read cannot start on the same stream;
        ' the saved state is restored at the end.
        Dim tempcount As Boolean = Timer1.Enabled
        Timer1.Enabled = False

        ' FileShare.ReadWrite lets the logging program keep appending to the file while it is read
        ' here.
        Me.pfs = New FileStream(FileName, FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite) 'ファイル共有をして書き込みを許可
        Me.psr = New StreamReader(pfs, System.Text.Encoding.GetEncoding("Shift_JIS")) ' ストリームリーダ作成

        Dim count As Integer = 0
        Dim ReadLine As String = String.Empty
        Dim Stw As New Stopwatch()
        Stw.Start() '読み込み速度測定開始
        ' Peek returns -1 at end of file, which ends the loop after the last complete line.
        While psr.Peek >= 0 'リードを進めて数値がプラスなら

            ' Lines before ProcessLineCount are discarded unparsed. From then on count and
            ' ProcessLineCount advance together, so every later line is parsed. Example: if the
            ' previous pass consumed 120 lines and the file now has 125, this pass discards 120
            ' and parses 5.
            If ProcessLineCount = count Then
                ' リードラインと同じならば
                ReadLine = psr.ReadLine ' ラインをそのまま行に読み込む
                If FileName <> "" Then
                    ' A header line restarts the per-kind column counts, so that
                    ' ProcessDataLineRead counts that header from zero.
                    If Not ReadLine Like "*DateTime*" Then
                    Else
                        CH_errorcount = 0
                        CH_integralcount = 0
                        CH_peakcount = 0
                        CH_peak_integralcount = 0
                        CH_peak_timecount = 0
                        CH_section_averagecount = 0
                        CH_section_integral1count = 0     '区間積分値1
                        CH_section_integral2count = 0     '区間積分値2
                        CH_pointMonitorcount = 0        '点モニター
                        CH_eject_Monitorcount = 0         '吐出モニー
                        CH_RisingTimecount = 0            '立ち上がり時間
                        CH_FallingTimecount = 0           '立ち下がり時間
                        CH_maxcount = 0       '一時的に格納

                    End If
                    ProcessDataLineRead(ReadLine)
                End If
                ProcessLineCount += 1

            Else
                psr.ReadLine()
            End If
            count += 1

        End While

        Stw.Stop() ' 読み込み速度測定ストップ
        ' Copies the parsed lists to the default form instance, the one that other forms read
        ' through My.Forms.
        My.Forms.ProcessForm.ProcessDateTime = ProcessDateTime
        My.Forms.ProcessForm.ShotNo = ShotNo
        My.Forms.ProcessForm.CH_processMaxcountLog = CH_processMaxcountLog 'チャートの最大数を送る

        ' Hands both chart controls the full lists; ChartUpdate repeats this before it adds the
        ' points.
        With StatisticsChartControl2
            .IntervalX = 1
            .Filename = FileName
            .SetShotNo(ShotNo)
            .SetDateTime(ProcessDateTime)
            .SetChartData(ProcessIntegDat)
        End With

        With StatisticsChartControl1
            .IntervalX = 1
            .Filename = FileName
            .SetShotNo(ShotNo)
            .SetDateTime(ProcessDateTime)
            .SetChartData(ProcessPkPrs)
        End With

        ' Prints the parse time to the console.
        Dim span As TimeSpan = Stw.Elapsed
        Console.Write(span.ToString())

        psr.Close()
        pfs.Close()
        Timer1.Enabled = tempcount
    End Sub
    '***********************************
    '　プロセスログLine単位で呼び出し
    '***********************************

    ''ログファイルから一行ずつ記憶並び替え
    '送られてきたものが"DateTime*"なら項目名ごとの数を数える
    'それ以外の行は各列の値をデータとして記録する
    Private Sub ProcessDataLineRead(ByVal line As String)
        'ローカル変数定義
        Dim v As Array = Nothing
        ' Header lines are told apart by containing "DateTime"; Option Compare Text makes this and
        ' the other Like tests case-insensitive.
        Dim headers As Array
        Dim c As Integer
        Dim column As Integer '項目数
        Dim CHindexPkPcount As Integer = 1 'ピークのグラフ
        Dim CHindexIntegcount As Integer = 1 '積分値のグラフ

        If line Like "*DateTime*" Then
            headers = Split(line, ",")
            ' Counts header columns by their suffix. The order of the tests matters:
            ' "*peak_integral" and "*section_integral" must be tried before "*integral", and
            ' "*peak_integral" and "*peak_time" before "*peak". Example: a header with
            ' CH1_integral, CH2_integral, CH1_peak and CH2_peak gives an integral count of 2, a
            ' peak count of 2 and a maximum of 2.
            For j As Integer = 0 To headers.Length - 1
                Dim word As String = headers(j)
                If Trim(word) = "" Then
                    word = "0"
                End If
                ' Cleared for each column, so an "error" column, which counts only itself, leaves
                ' the maximum unchanged.
                CH_maxcount = 0       '一時的に格納
                If word Like "*error" Then
                    CH_errorcount += 1 'CH_errorに+1
                ElseIf word Like "*peak_integral" Then
                    CH_peak_integralcount += 1
                    CH_maxcount = CH_peak_integralcount
                ElseIf word Like "*peak_time" Then
                    CH_peak_timecount += 1
                    CH_maxcount = CH_peak_timecount
                ElseIf word Like "*section_average" Then
                    CH_section_averagecount += 1
                    CH_maxcount = CH_section_averagecount
                ElseIf word Like "*section_integral" Then
                    CH_section_integral1count += 1
                    CH_maxcount = CH_section_integral1count
                ElseIf word Like "*section_integral_1" Then
                    CH_section_integral1count += 1
                    CH_maxcount = CH_section_integral1count
                ElseIf word Like "*section_integral_2" Then
                    CH_section_integral2count += 1
                    CH_maxcount = CH_section_integral2count
                ElseIf word Like "*integral" Then
                    CH_integralcount += 1
                    CH_maxcount = CH_integralcount
                ElseIf word Like "*peak" Then
                    CH_peakcount += 1
                    CH_maxcount = CH_peakcount
                ElseIf word Like "*pointMonitor" Then
                    CH_pointMonitorcount += 1        '点モニター
                    CH_maxcount = CH_pointMonitorcount
                ElseIf word Like "*eject_Monitor" Then
                    CH_eject_Monitorcount += 1        '吐出モニー
                    CH_maxcount = CH_eject_Monitorcount
                ElseIf word Like "*RisingTime" Then
                    CH_RisingTimecount += 1        '立ち上がり時間
                    CH_maxcount = CH_RisingTimecount
                ElseIf word Like "*FallingTime" Then
                    CH_FallingTimecount += 1        '立ち下がり時間
                    CH_maxcount = CH_FallingTimecount
                Else
                    ' Columns matching none of the suffixes, such as DateTime or ShotNo, are
                    ' ignored.
                    Continue For
                End If
                ' Keeps the largest count of any single kind seen so far; it decides the number of
                ' channel groups below.
                If CH_processMaxcountLog < CH_maxcount Then
                    CH_processMaxcountLog = CH_maxcount
                End If
            Next
            ' With column 0 and c still 0, the data loop below does not run for a header line.
            column = 0
        Else


            ' Cells are taken by position; empty cells become "0" below so that the numeric
            ' conversions get a number.
            v = Split(line, ",") 'ログから一行取得
            c = v.Length 'vの長さ
            column = 1


            ' ModuleNumber only moves up: 9 to 16 columns of a kind give 2, 17 to 24 give 3 and 25
            ' to 32 give 4. Example: 12 integral columns give 2, so ChartUpdate draws Series1 to
            ' Series16.
            If CH_processMaxcountLog <= 16 And CH_processMaxcountLog > 8 And ModuleNumber <= 1 Then
                ModuleNumber = 2
            ElseIf CH_processMaxcountLog <= 24 And CH_processMaxcountLog > 16 And ModuleNumber <= 2 Then
                ModuleNumber = 3
            ElseIf CH_processMaxcountLog <= 32 And CH_processMaxcountLog > 24 And ModuleNumber <= 3 Then
                ModuleNumber = 4
            End If
        End If

        'ここから下一行読込→表示までの行動———————————————
        For k As Integer = 0 To c - 1
            ' 一行ずつ記憶処理
            If column <> 0 Then 'columnには最初ゼロが入っているので
                Dim word As String = v(k) 'ひとつずつ記憶
                If Trim(word) = "" Then 'からポなら０にして継続
                    word = "0"
                End If
                ' Fixed layout: column 0 is the time stamp, 1 the interval, 2 the shot number and
                ' 3 the OK/NG judgment; columns 4 to 6 are skipped and value columns begin at 7.
                Select Case k
                    Case 0 '日時
                        Dim result As DateTime
                        ' TryParse and CDate use the current culture. A cell that does not parse
                        ' is read as minutes and seconds, with its date taken from the file name.
                        If DateTime.TryParse(word, result) Then
                            ProcessDateTime.Add(CDate(word))
                        Else
                            If msgboxvisible = True Then
                                If MsgBox(My.Resources.String1 & vbCrLf _
                                          & My.Resources.String2 & vbCrLf _
                                          & My.Resources.String3 & vbCrLf _
                                          & My.Resources.String4, MsgBoxStyle.YesNo) <> _
                                                            MsgBoxResult.Yes Then
                                    ' Declining the prompt clears FileName. ProcessReadSr then
                                    ' stops passing lines here, and the load paths stop after
                                    ' ChartUpdate.
                                    FileName = ""
                                    Return
                                Else
                                    msgboxvisible = False 'ログに時間付加
                                End If
                            End If
                            ' Rolls the hour when the minutes go back. Example: rows "58:30",
                            ' "59:50" and "00:10" get hours 0, 0 and 1, so the third row becomes
                            ' 1:00:10 on the file-name date.
                            If CInt(word.Substring(0, 2)) < tempMM Then
                                temphh += 1
                            End If
                            ProcessDateTime.Add(CDate(processFileNameDate(FileName) & " " & temphh & ":" & word))
                            tempMM = CInt(word.Substring(0, 2))
                        End If
                    Case 1        'interval
                        ' CDbl and CInt throw on text that is not a number; only blank cells are
                        ' turned into "0".
                        Interval.Add(CDbl(word))
                    Case 2 'ShotNo
                        ShotNo.Add(CInt(word))
                    Case 3
                        ShotNGJudge.Add(word)
                    Case 7 To c
                        ' Cells ending in "h", and cells that are just "-", are skipped without
                        ' using up a channel slot. The rest are assigned in order: the first
                        ' CH_integralcount cells go to ProcessIntegDat(1), (2) and so on, the next
                        ' CH_peakcount cells to ProcessPkPrs, and any further cells are dropped.
                        ' Example: with two integrals and two peaks, four numeric cells fill Integ
                        ' 1, Integ 2, Pk 1 and Pk 2.
                        If Not (word Like "*h" Or word Like "-") Then
                            If CHindexIntegcount <= CH_integralcount Then
                                CHindexcount = CHindexIntegcount
                                ProcessIntegDat(CHindexcount).Add(CDbl(word))
                                CHindexIntegcount += 1
                            ElseIf CHindexPkPcount <= CH_peakcount Then
                                CHindexcount = CHindexPkPcount
                                ProcessPkPrs(CHindexPkPcount).Add(CDbl(word))
                                CHindexPkPcount += 1
                            End If
                        End If


                End Select
            End If
        Next
    End Sub

    ' チャートのShotNoを更新する
    Private Sub ChartUpdate()
        Dim currentend As Integer = ChartCount - 1 ' nothing drawn leaves ChartCount as it is

        ' Hands both chart controls the current lists before the new points are added to the
        ' series below.
        With StatisticsChartControl2
            .IntervalX = 1
            .Filename = FileName
            .SetShotNo(ShotNo)
            .SetDateTime(ProcessDateTime)
            .SetChartData(ProcessIntegDat)
        End With

        With StatisticsChartControl1
            .IntervalX = 1
            .Filename = FileName
            .SetShotNo(ShotNo)
            .SetDateTime(ProcessDateTime)
            .SetChartData(ProcessPkPrs)
        End With
        'プロセスチャート2でNG円で囲う
        If ProcessLineCount > ProcessLineUpdateCount Then

            ' On the first draw, and on every draw in statistics mode, Series1 to Series32 are
            ' emptied before points are added from ChartCount onward. Points.Item(t) below refers
            ' to the point just added only while each series starts at shot 0.
            If FirstTrendCount = False Or ProcessFormVisible = True Then 'マークが一度も書かれたことがない場合
                '記録クリア　＊記録クリアすると点の間に結んでいた線がズレる
                For p As Integer = 1 To 32 'マークを消して、プロットサイズ設定とマーク形を設定する
                    StatisticsChartControl2.Chart1.Series("Series" & p).Points.Clear()
                    StatisticsChartControl2.Chart1.Series("Series" & p).MarkerStyle = MarkerStyle.Circle
                    StatisticsChartControl2.Chart1.Series("Series" & p).MarkerSize = 1
                Next
                FirstTrendCount = True
            End If
            'シリーズ番号登録
            For p As Integer = 1 To (ModuleNumber * 8) Step 1 'モジュール数によっての登録数変化
                'チャートに各データの登録
                For t As Integer = ChartCount To ProcessIntegDat(p).Count - 1 Step 1
                    ' Left holding the judgment of the last point added by this loop, which the
                    ' form colour check in measurement mode reads.
                    ShotOKNGmemory = 0
                    StatisticsChartControl2.Chart1.Series("Series" & p).Points.Add(ProcessIntegDat(p)(t))
                    ' ShotNGJudge holds Objects, so this comparison is late-bound and follows
                    ' Option Compare Text; "ng" also marks the point with a large crimson marker.
                    If ShotNGJudge(t) = "NG" Then 'プロセスチャート２に結果が真だったらわかるように合図を送る
                        StatisticsChartControl2.Chart1.Series("Series" & p).MarkerStyle = DataVisualization.Charting.MarkerStyle.Circle
                        StatisticsChartControl2.Chart1.Series("Series" & p).Points.Item(t).MarkerSize = 5
                        StatisticsChartControl2.Chart1.Series("Series" & p).Points.Item(t).MarkerColor = Color.Crimson
                        ShotOKNGmemory = 1
                    End If
                    ' Holds the last index added; if no point is added, it keeps its starting
                    ' value of ChartCount - 1, so ChartCount does not change.
                    currentend = t 'ループがデータの範囲内おわったことを記録
                Next
            Next
            If FirstTrendCount = False Or ProcessFormVisible = True Then 'マークが一度も書かれたことがない場合
                '記録クリア　＊記録クリアすると点の間に結んでいた線がズレる
                For p As Integer = 1 To 32 'マークを消して、プロットサイズ設定とマーク形を設定する
                    StatisticsChartControl1.Chart1.Series("Series" & p).Points.Clear()
                    StatisticsChartControl1.Chart1.Series("Series" & p).MarkerStyle = MarkerStyle.Circle
                    StatisticsChartControl1.Chart1.Series("Series" & p).MarkerSize = 1
                Next
            End If


            For p As Integer = 1 To (ModuleNumber * 8) Step 1 'モジュール数によっての登録数変化
                'チャートに各データの登録
                For t As Integer = ChartCount To ProcessPkPrs(p).Count - 1 Step 1
                    StatisticsChartControl1.Chart1.Series("Series" & p).Points.Add(ProcessPkPrs(p)(t))
                    If ShotNGJudge(t) = "NG" Then 'プロセスチャート１に結果が真だったらわかるように合図を送る
                        StatisticsChartControl1.Chart1.Series("Series" & p).MarkerStyle = DataVisualization.Charting.MarkerStyle.Circle
                        StatisticsChartControl1.Chart1.Series("Series" & p).Points.Item(t).MarkerSize = 5
                        StatisticsChartControl1.Chart1.Series("Series" & p).Points.Item(t).MarkerColor = Color.Crimson
                    End If
                    currentend = t 'ループがデータの範囲内おわったことを記録
                Next
                FirstTrendCount = True


            Next
            ' Example: ChartCount 100 and five new rows add points t = 100 to 104, so ChartCount
            ' becomes 105. The value comes from the peak loop, which runs last.
            ChartCount = currentend + 1 '一度でも行ったカウント数を記録


            ' プロセスのカーソルセットを最後にセットする
            With StatisticsChartControl2.Chart1.ChartAreas.Item(0).AxisX.ScaleView  '初期の表示範囲を決定
                ' Scrolls so that the newest point sits at the right edge: with 105 points and a
                ' view size of 50, the view starts at 55.
                .Position = ChartCount - .Size 'データ個数-範囲
            End With
            With StatisticsChartControl1.Chart1.ChartAreas.Item(0).AxisX.ScaleView  '初期の表示範囲を決定
                .Position = ChartCount - .Size 'データ個数-範囲
            End With
            ' At least two shots are needed. With fewer, a message is shown and FileName is
            ' cleared, and the load paths test for an empty FileName to stop.
            If ChartCount > 1 Then
                ProcessTableUpdate() 'テーブルの更新をかける
            Else
                MsgBox(My.Resources.String7 & FileName & My.Resources.String8 & vbCrLf & My.Resources.String9)
                FileName = "" 'データが0個以下でファイル名をリセット
                TrendLoaded = False ' no log is loaded now, so 更新 leaves the progress alone
            End If
            ' Set only in measurement mode; nothing in this form reads it.
            If Not ProcessFormVisible Then
                progresbarupdate = True
            End If

        End If
        ' Records the lines consumed, so that a call with no new lines leaves the charts as they
        ' are.
        ProcessLineUpdateCount = ProcessLineCount '最終行をラインアップデートカウントに合わせて、同一ラインの書き込みではない事を確認する

    End Sub
    '***************************************
    '折れ線グラフ描画
    '***************************************
    Public Sub ChartUpdateLine()
        '
        ' 取り込み値
        '
        Dim line1 As Double = My.Settings.memoryupline1
        ' Levels come from user settings: the first upper and lower levels are drawn on the
        ' integral chart and the second upper and lower levels on the peak chart. line3 is stored
        ' but not drawn.
        Dim line2 As Double = My.Settings.memoryupline2
        Dim line3 As Double = My.Settings.memoryupline3


        Dim DLine1 As Double = My.Settings.memorydownline1
        Dim DLine2 As Double = My.Settings.memorydownline2

        '
        ' code start
        '
        For i As Integer = 0 To 34
            ' All 35 lists are recreated on each call, so the levels always match the current
            ' settings.
            MemoryLine(i) = New ArrayList
        Next i

        ' Fills ChartCount + 1 copies of each level; the drawing loop uses the first ChartCount
        ' copies.
        For j As Integer = 0 To ChartCount
            MemoryLine(0).Add(line1)
            MemoryLine(1).Add(line2)
            MemoryLine(2).Add(line3)
            MemoryLine(7).Add(DLine1)
            MemoryLine(8).Add(DLine2)
        Next j


        ' Series33 (upper) and Series34 (lower) of both charts are rebuilt with one point per
        ' plotted shot, so each level appears as a flat line over the whole shot axis. With
        ' ChartCount 0 the loop does not run and the old lines stay.
        For i As Integer = 0 To ChartCount - 1 Step 1

            StatisticsChartControl2.Chart1.Series("Series" & 33).BorderWidth = My.Settings.memorylinewidth
            StatisticsChartControl1.Chart1.Series("Series" & 33).BorderWidth = My.Settings.memorylinewidth
            StatisticsChartControl2.Chart1.Series("Series" & 34).BorderWidth = My.Settings.memorylinewidth
            StatisticsChartControl1.Chart1.Series("Series" & 34).BorderWidth = My.Settings.memorylinewidth


            ' Colour codes from the settings: 1 is red, 2 blue and 3 black; any other value leaves
            ' the colour as it was.
            If My.Settings.memorylinecolor1 = 1 Then
                StatisticsChartControl2.Chart1.Series("Series" & 33).Color = Color.Red
                StatisticsChartControl1.Chart1.Series("Series" & 33).Color = Color.Red
            End If
            If My.Settings.memorylinecolor1 = 2 Then
                StatisticsChartControl2.Chart1.Series("Series" & 33).Color = Color.Blue
                StatisticsChartControl1.Chart1.Series("Series" & 33).Color = Color.Blue
            End If
            If My.Settings.memorylinecolor1 = 3 Then
                StatisticsChartControl2.Chart1.Series("Series" & 33).Color = Color.Black
                StatisticsChartControl1.Chart1.Series("Series" & 33).Color = Color.Black
            End If

            If My.Settings.memorylinecolor2 = 1 Then
                StatisticsChartControl2.Chart1.Series("Series" & 34).Color = Color.Red
                StatisticsChartControl1.Chart1.Series("Series" & 34).Color = Color.Red
            End If
            If My.Settings.memorylinecolor2 = 2 Then
                StatisticsChartControl2.Chart1.Series("Series" & 34).Color = Color.Blue
                StatisticsChartControl1.Chart1.Series("Series" & 34).Color = Color.Blue
            End If
            If My.Settings.memorylinecolor2 = 3 Then
                StatisticsChartControl2.Chart1.Series("Series" & 34).Color = Color.Black
                StatisticsChartControl1.Chart1.Series("Series" & 34).Color = Color.Black
            End If

            ' Clearing at the first pass keeps points from accumulating over repeated calls.
            If i = 0 Then
                StatisticsChartControl2.Chart1.Series("Series" & 33).Points.Clear()
            End If
            If i = 0 Then
                StatisticsChartControl1.Chart1.Series("Series" & 33).Points.Clear()
            End If
            If i = 0 Then
                StatisticsChartControl2.Chart1.Series("Series" & 34).Points.Clear()
            End If
            If i = 0 Then
                StatisticsChartControl1.Chart1.Series("Series" & 34).Points.Clear()
            End If

            ' A level of 0 clears its series again on every pass, so that series ends with a
            ' single zero point instead of a line.
            If MemoryLine(0).Item(i) = 0 Then StatisticsChartControl2.Chart1.Series("Series" & 33).Points.Clear()
            If MemoryLine(1).Item(i) = 0 Then StatisticsChartControl1.Chart1.Series("Series" & 33).Points.Clear()
            If MemoryLine(7).Item(i) = 0 Then StatisticsChartControl2.Chart1.Series("Series" & 34).Points.Clear()
            If MemoryLine(8).Item(i) = 0 Then StatisticsChartControl1.Chart1.Series("Series" & 34).Points.Clear()


            StatisticsChartControl2.Chart1.Series("Series" & 33).Points.Add(MemoryLine(0).Item(i))
            StatisticsChartControl1.Chart1.Series("Series" & 33).Points.Add(MemoryLine(1).Item(i))
            StatisticsChartControl2.Chart1.Series("Series" & 34).Points.Add(MemoryLine(7).Item(i))
            StatisticsChartControl1.Chart1.Series("Series" & 34).Points.Add(MemoryLine(8).Item(i))

        Next

    End Sub
    '*****************************************
    ' セッティングファイル読込み
    '*****************************************
    Public Sub SettingFileRead()
        ' Reads two values from a settings file that the user picks: it stops after two matching
        ' lines or at the end of the file. A missing tag leaves the previous value in place.
        ProcessOFD.FileName = ""
        If SettingFileName = "" Then
            ProcessOFD.InitialDirectory = Environment.GetEnvironmentVariable("USERPROFILE") & "\MMS_DATA" 'ユーザープロファイルから読み込み
        Else
            ' Later dialogs open from the last settings file chosen; the first one opens in
            ' MMS_DATA.
            ProcessOFD.InitialDirectory = System.IO.Path.GetFullPath(SettingFileName)
        End If
        ProcessOFD.Filter = My.Resources.String100
        ProcessOFD.FilterIndex = 1
        ProcessOFD.Title = My.Resources.String6
        ProcessOFD.RestoreDirectory = True
        ProcessOFD.CheckFileExists = True
        ProcessOFD.CheckPathExists = True
        If ProcessOFD.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Console.WriteLine(ProcessOFD.FileName)
            SettingFileName = ProcessOFD.FileName
            SettingFileVisible = True
            SettingFileLabelName = My.Resources.設定ファイル & ":" & System.IO.Path.GetFileNameWithoutExtension(SettingFileName)
            SettingFileNameLabel.Text = SettingFileLabelName
            Me.pfs = New FileStream(SettingFileName, FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite) 'ファイル共有をして書き込みを許可
            Me.psr = New StreamReader(pfs, System.Text.Encoding.GetEncoding("Shift_JIS")) ' ストリームリーダ作成

            Dim count As Integer = 0
            Dim ReadLine As String = String.Empty
            Dim cnt As Integer = 0
            ' Each tag must sit on one line. Replace removes both tags and TrimStart removes the
            ' indentation, so "  <measuringTime>45000</measuringTime>" yields "45000". The Like
            ' test ignores case, but Replace does not.
            While psr.Peek >= 0 And cnt < 2
                If Not ProcessSettingLineCount = count Then
                Else
                    ReadLine = psr.ReadLine ' ラインをそのまま行に読み込む
                    If ReadLine Like "*<measuringTime>*" Then 'messurement things set
                        productmeasuringtime = ReadLine
                        productmeasuringtime = productmeasuringtime.Replace("<measuringTime>", "") 'Replace
                        productmeasuringtime = productmeasuringtime.Replace("</measuringTime>", "")
                        productmeasuringtime = productmeasuringtime.TrimStart()
                        cnt += 1

                    ElseIf ReadLine Like "*<product_schedule_count>*" Then
                        productschedulecount = ReadLine
                        productschedulecount = productschedulecount.Replace("<product_schedule_count>", "") 'Replace
                        productschedulecount = productschedulecount.Replace("</product_schedule_count>", "")
                        productschedulecount = productschedulecount.TrimStart()
                        cnt += 1
                    End If

                End If
            End While
            psr.Close()
            pfs.Close()
            ' Double.Parse uses the current culture and throws if the text is not a number.
            ' Example: 45000 becomes 45, the per-shot time that the progress calculation works
            ' with in seconds.
            DoubleProductmeasuringtime = Double.Parse(productmeasuringtime)
            DoubleProductmeasuringtime = DoubleProductmeasuringtime / 1000
            ProductshotCount.Text = productschedulecount 'プロセスラベル更新
            Cycletime.Text = DoubleProductmeasuringtime.ToString 'プロセスラベル更新
        Else
            ' Cancelling turns the progress update off until a settings file is read again.
            SettingFileVisible = False
        End If

    End Sub
    '*****************************************
    ' セッティングファイルから自動読込み(読み込み済みのログにある場合のみ)
    '*****************************************
    Public Sub ProcessSettingAnalysis()
        ' Uses the path derived from the log folder when the log was opened, so no dialog is
        ' shown.
        SettingFileName = SettingFileDirectry
        SettingFileLabelName = My.Resources.設定ファイル & ":" & System.IO.Path.GetFileNameWithoutExtension(SettingFileDirectry)
        SettingFileNameLabel.Text = SettingFileLabelName
        ' When the file is missing, a message is shown and the labels keep their previous values;
        ' the progress update still runs with those values.
        If System.IO.File.Exists(SettingFileName) Then
            SettingFileVisible = True ' a cancelled 更新 left it False
            Me.pfs = New FileStream(SettingFileName, FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite) 'ファイル共有をして書き込みを許可
            Me.psr = New StreamReader(pfs, System.Text.Encoding.GetEncoding("Shift_JIS")) ' ストリームリーダ作成
        Else
            MsgBox(My.Resources.String110) '↓ファイル存在チェック
            Return
        End If

        Dim count As Integer = 0
        Dim ReadLine As String = String.Empty
        Dim cnt As Integer = 0
        While psr.Peek >= 0 And cnt < 2
            If ProcessSettingLineCount = count Then
                ReadLine = psr.ReadLine ' ラインをそのまま行に読み込む
                If ReadLine Like "*<measuringTime>*" Then 'messurement things set
                    productmeasuringtime = ReadLine
                    productmeasuringtime = productmeasuringtime.Replace("<measuringTime>", "") 'Replace
                    productmeasuringtime = productmeasuringtime.Replace("</measuringTime>", "")
                    productmeasuringtime = productmeasuringtime.TrimStart()
                    cnt += 1

                ElseIf ReadLine Like "*<product_schedule_count>*" Then
                    productschedulecount = ReadLine
                    productschedulecount = productschedulecount.Replace("<product_schedule_count>", "") 'Replace
                    productschedulecount = productschedulecount.Replace("</product_schedule_count>", "")
                    productschedulecount = productschedulecount.TrimStart()
                    cnt += 1
                End If

            End If
        End While
        psr.Close()
        pfs.Close()

        DoubleProductmeasuringtime = Double.Parse(productmeasuringtime)
        DoubleProductmeasuringtime = DoubleProductmeasuringtime / 1000
        ProductshotCount.Text = productschedulecount 'プロセスラベル更新
        Cycletime.Text = DoubleProductmeasuringtime.ToString 'プロセスラベル更新

    End Sub
    '*****************************************
    ' プログレスバーアップデート
    '*****************************************
    Public Sub ProcessSettingProgresbarUpdata()

        ' Runs only after a settings file has been chosen or assumed (SettingFileVisible) and a
        ' log has been loaded (TrendLoaded).
        If SettingFileVisible = True And TrendLoaded = True Then
            ' Builds the pies from the values that the settings readers put into the labels, so
            ' those must be filled first.
            ProductionCountLabel.Text = My.Resources.String101 & ProductshotCount.Text 'ショット数ラベル決定
            CycleTimeLabel.Text = My.Resources.String102 & Cycletime.Text '計測時間ラベル決定
            ShotOKCount = 0
            ShotNGCount = 0
            '******************************
            ' ②ここからプロセスプロセスバーのアップデート
            '******************************
            '///////////////////////////////////進捗////////////////////////////////////

            ' 今まで測定したNGデータを元にショット進捗を設定していく。
            For cnt As Integer = 0 To ShotNGJudge.Count - 1 Step 1
                If ShotNGJudge(cnt) = "OK" Then
                    ShotOKCount = ShotOKCount + 1


                ElseIf ShotNGJudge(cnt) = "NG" Then
                    ShotNGCount = ShotNGCount + 1
                End If
            Next
            ' CInt throws when the label text is empty or not a number.
            IntProductshotcount = CInt(ProductshotCount.Text) '生産可能数設定
            ' ShotNo(ChartCount - 1) needs at least one plotted shot, which the load paths ensure
            ' by stopping when fewer than two are found.
            lastshotcount = ShotNo(ChartCount - 1) 'データログの最後のショット数を記憶
            ' Example: 450 OK shots of 1000 planned give 45.0 %. A planned count of 0 gives
            ' Infinity or NaN, which the next branch turns into 0; values above 100 are capped.
            shotprogress = Math.Round(ShotOKCount / IntProductshotcount * 100, 1)
            If shotprogress > 100 And IntProductshotcount <> 0 Then
                shotprogress = 100
            ElseIf IntProductshotcount = 0 Then
                shotprogress = 0

            End If
            shotrest = 100 - shotprogress
            Chart2.Series.Item(0).Points.Clear()  '一旦消して
            Chart2.Series.Item(0).Points.Add(shotprogress) '値入れてお
            Chart2.Series.Item(0).Points.Add(shotrest)
            Label5.Visible = True
            Label5.Text = shotprogress.ToString & "%"

            '/////////////////////////////////稼働///////////////////////////////////
            ' 稼働率計算にはshotcycletimeとProcessLineCountが必要
            INTShotCycleTime = Cycletime.Text
            ' ProcessLineCount includes the header line, so the operating time counts one cycle
            ' more than there are data rows.
            INTOperatingTime = INTShotCycleTime * ProcessLineCount

            ' The seconds from the first shot to the last. For example, a first shot at 08:00:00
            ' and a last at 10:30:00 on the same day give 9000 s.
            TotalTime = DateDiff(DateInterval.Second, ProcessDateTime.Item(0), ProcessDateTime.Item(ProcessDateTime.Count - 1)) '全経過時間
            ' Operatingrate is an Integer, so the rounded rate is rounded again. Example: 200
            ' lines at 30 s over 9000 s gives 66.7, stored as 67, and 301 lines give 100.3, capped
            ' at 100. A TotalTime of 0 yields Infinity, which the Integer conversion cannot hold
            ' and throws on.
            Operatingrate = Math.Round(INTOperatingTime / TotalTime * 100, 1) '稼働率
            If Operatingrate > 100 Then
                Operatingrate = 100
            End If
            Operatingraterest = 100 - Operatingrate
            Chart3.Series.Item(0).Points.Clear() '一旦消して
            Chart3.Series.Item(0).Points.Add(Operatingrate) '値入れてお
            Chart3.Series.Item(0).Points.Add(Operatingraterest)
            Label8.Visible = True
            Label8.Text = Operatingrate.ToString & "%"

            '/////////////////////////////////不良率///////////////////////////////////
            ' 不良率計算にはNGの数とデータカウントnの比較が必要
            ' ゼロ割りをした場合エラーになるかなので要注意。
            If ShotNGCount <> 0 Then
                NGShotRatio = ShotNGCount / ShotNGJudge.Count
                NGShotRatio = 1 - NGShotRatio
                If NGShotRatio = 0 Then
                    NGShotRatio = 1
                End If
            ElseIf ShotNGCount = 0 Then
                NGShotRatio = 1

            End If
            ' Example: 20 NG shots out of 400 give 5.0 %; the rest of the pie is 95.0.
            Defectratio = Math.Round(ShotNGCount / ShotNGJudge.Count * 100, 1) 'NGカウント数/判定数
            Defectratiorest = 100 - Defectratio
            Chart4.Series.Item(0).Points.Clear() '一旦消して
            Chart4.Series.Item(0).Points.Add(Defectratio) '値入れてお
            Chart4.Series.Item(0).Points.Add(Defectratiorest)
            Label10.Visible = True
            Label10.Text = Defectratio.ToString & "%"

            '////////////////////////////////////完成時刻///////////////////////////////////
            '現在ショットの時間で計測時間に必要な時間を求めて吹き出しに表示する。

            ProductionCompTime = (INTShotCycleTime * (IntProductshotcount - ShotOKCount)) / NGShotRatio
            ProductionComphour = ProductionCompTime / 3600
            ProductionComphour = Math.Floor(ProductionComphour)
            ProductionCompminute = (ProductionCompTime - ProductionComphour * 3600) / 60
            ProductionCompminute = Math.Ceiling(ProductionCompminute)
            If ProductionCompTime > 0 Then
                Label11.Text = My.Resources.String103 &
                    ProductionComphour.ToString & My.Resources.String104 &
                    ProductionCompminute.ToString & My.Resources.String105
                Label11.BackColor = Color.WhiteSmoke
            Else
                Label11.Text = My.Resources.String103 & My.Resources.String106
                Label11.BackColor = Color.Chartreuse
            End If
        End If
    End Sub

    ''' <summary>
    ''' Timer counterpart of ProcessSettingProgresbarUpdata. It runs on every tick without that
    ''' method's SettingFileVisible/TrendLoaded check, and the two calculations should stay in step.
    ''' </summary>
    Private Sub ProcessProgressMeasurement()
        '******************************
        ' ホームプロセスプロセスバーのアップデート
        '******************************
        '///////////////////////////////////進捗////////////////////////////////////
        ShotOKCount = 0
        ' Same arithmetic as ProcessSettingProgresbarUpdata, with two differences: no label
        ' visibility is set for the operating rate, and a planned count of 0 is not mapped to 0.
        ' With OK shots it gives Infinity, capped at 100, and with none it gives NaN.
        ShotNGCount = 0
        ' 今まで測定したNGデータを元にショット進捗を設定していく。
        For cnt As Integer = 0 To ShotNGJudge.Count - 1 Step 1
            If ShotNGJudge(cnt) = "OK" Then
                ShotOKCount = ShotOKCount + 1


            ElseIf ShotNGJudge(cnt) = "NG" Then
                ShotNGCount = ShotNGCount + 1
            End If
        Next
        IntProductshotcount = CInt(ProductshotCount.Text) '生産可能数設定
        ' Runs on every tick, so ChartCount must be at least 1 and ProcessDateTime must hold at
        ' least one entry, or the indexing throws.
        lastshotcount = ShotNo(ChartCount - 1) 'データログの最後のショット数を記憶
        shotprogress = Math.Round(ShotOKCount / IntProductshotcount * 100, 1)
        If shotprogress > 100 Then
            shotprogress = 100
        End If
        shotrest = 100 - shotprogress
        Chart2.Series.Item(0).Points.Clear()  '一旦消して
        Chart2.Series.Item(0).Points.Add(shotprogress) '値入れてお
        Chart2.Series.Item(0).Points.Add(shotrest)
        Label5.Visible = True
        Label5.Text = shotprogress.ToString & "%"

        '/////////////////////////////////稼働///////////////////////////////////
        ' 稼働率計算にはshotcycletimeとProcessLineCountが必要
        INTShotCycleTime = Cycletime.Text
        INTOperatingTime = INTShotCycleTime * ProcessLineCount

        TotalTime = DateDiff(DateInterval.Second, ProcessDateTime.Item(0), ProcessDateTime.Item(ProcessDateTime.Count - 1)) '全経過時間
        Operatingrate = Math.Round(INTOperatingTime / TotalTime * 100, 1) '稼働率
        If Operatingrate > 100 Then
            Operatingrate = 100
        End If
        Operatingraterest = 100 - Operatingrate
        Chart3.Series.Item(0).Points.Clear() '一旦消して
        Chart3.Series.Item(0).Points.Add(Operatingrate) '値入れてお
        Chart3.Series.Item(0).Points.Add(Operatingraterest)
        Label8.Text = Operatingrate.ToString & "%"

        '/////////////////////////////////不良率///////////////////////////////////
        ' 不良率計算にはNGの数とデータカウントnの比較が必要
        ' ゼロ割りをした場合エラーになるかなので要注意。
        If ShotNGCount <> 0 Then
            NGShotRatio = ShotNGCount / ShotNGJudge.Count
            NGShotRatio = 1 - NGShotRatio
            If NGShotRatio = 0 Then
                NGShotRatio = 1
            End If
        ElseIf ShotNGCount = 0 Then
            NGShotRatio = 1

        End If
        Defectratio = Math.Round(ShotNGCount / ShotNGJudge.Count * 100, 1) 'NGカウント数/判定数
        Defectratiorest = 100 - Defectratio
        Chart4.Series.Item(0).Points.Clear() '一旦消して
        Chart4.Series.Item(0).Points.Add(Defectratio) '値入れてお
        Chart4.Series.Item(0).Points.Add(Defectratiorest)
        Label10.Visible = True
        Label10.Text = Defectratio.ToString & "%"

        '////////////////////////////////////完成時刻///////////////////////////////////
        '現在ショットの時間で計測時間に必要な時間を求めて吹き出しに表示する。

        ProductionCompTime = (INTShotCycleTime * (IntProductshotcount - ShotOKCount)) / NGShotRatio
        ProductionComphour = ProductionCompTime / 3600
        ProductionComphour = Math.Floor(ProductionComphour)
        ProductionCompminute = (ProductionCompTime - ProductionComphour * 3600) / 60
        ProductionCompminute = Math.Ceiling(ProductionCompminute)
        If ProductionCompTime > 0 Then
            Label11.Text = My.Resources.String103 &
                ProductionComphour.ToString & My.Resources.String104 &
                ProductionCompminute.ToString & My.Resources.String105
            Label11.BackColor = Color.WhiteSmoke
        Else
            Label11.Text = My.Resources.String103 & My.Resources.String106
            Label11.BackColor = Color.Chartreuse
        End If
    End Sub
    ''' <summary>
    ''' Toggles only between LightGray and Coral, so any other background colour is left unchanged;
    ''' Refresh repaints at once while the timer keeps the UI thread busy.
    ''' </summary>
    Public Sub ProcessFormColorChange()
        If ShotOKNGmemory = 1 And BackColor = Color.LightGray Then
            BackColor = Color.Coral
        ElseIf ShotOKNGmemory = 0 And BackColor = Color.Coral Then
            BackColor = Color.LightGray
        End If
        Refresh()
    End Sub
    '******************************
    ' リサイズイベント
    '******************************
    Private Sub ProcessForm_Resize()
        ' Counts the visible charts and adjusts a column count against MinimumHeight; the sizing
        ' below uses the full form width and half the panel height.
        Dim columns = 0
        Dim visibleCount As Integer = 0
        For index As Integer = 1 To 2
            Dim cc = CType(ProcessFlowLayoutPanel1.Controls("StatisticsChartControl" & index), StatisticsChartControl)
            ' A flow break after each chart stacks the two chart controls vertically.
            ProcessFlowLayoutPanel1.SetFlowBreak(cc, True)
            If cc.Visible Then
                columns = columns + 1
                visibleCount = visibleCount + 1
            End If
        Next

        If columns = 0 Then
            columns = 1
        End If

        If visibleCount Mod columns > 0 Then
            columns += 1
        End If

        For i = 1 To 2
            'チャートの間隔の一定化
            If Me.Height / columns < MinimumHeight Then
                columns -= 1
            Else
                Exit For
            End If
        Next

        ' Example: a panel 600 pixels high gives each chart 290 pixels.
        For index As Integer = 1 To 2 'チャート縦幅の一定化
            Dim cc = CType(ProcessFlowLayoutPanel1.Controls("StatisticsChartControl" & index), StatisticsChartControl)
            cc.Width = Me.Width
            cc.Height = CType(ProcessFlowLayoutPanel1.Height / 2 - 10, Integer)
        Next
    End Sub
    '******************************
    ' カーソルが変化した時に呼び出す
    '******************************
    Private Sub StatisticsChartControl_CursorPositionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles StatisticsChartControl2.CursorPositionChanged, StatisticsChartControl1.CursorPositionChanged
        'ファイルが選択されていない場合は実行しない
        If FileName <> "" Then
            'カーソル位置が更新された時に実行される
            Dim cc = CType(sender, StatisticsChartControl)
            ' The chart the user clicked becomes the target of the arrow keys and the cursor
            ' buttons.
            ProcessLastSelection = cc
            My.Forms.ProcessForm.ProcessLastSelection = ProcessLastSelection

            ' Copies the cursor X position to the other chart so that both charts mark the same
            ' shot.
            For index As Integer = 1 To 2
                Dim target As StatisticsChartControl = CType(ProcessFlowLayoutPanel1.Controls("StatisticsChartControl" & index), StatisticsChartControl)
                If (target IsNot cc) Then
                    target.Chart1.ChartAreas(0).CursorX.Position = cc.Chart1.ChartAreas(0).CursorX.Position
                End If
            Next

            ProcessChartValueStatusUpdate(ProcessLastSelection)
            ' 現在のカーソル位置のデータを表示する
        End If
    End Sub

    ''' <summary>
    ''' Fills the status bar from the given chart: its title, its values for channels 1 to 32, and
    ''' the time and shot number at its cursor.
    ''' </summary>
    Public Sub ProcessChartValueStatusUpdate(ByRef sender As StatisticsChartControl)
        Dim cc = sender


        Dim ws As Double()


        ToolStripStatusLabel1.Text = cc.Chart1.Titles.Item(0).Text '上部プロセスタイトル挿入
        ws = cc.Value 'データプロセスポジション
        My.Forms.ProcessForm.Processvalue = ws

        Dim valuest As String = ""

        ' Reads ws(1) to ws(32), so Value must hold at least 33 entries. A "/" follows each value
        ' except at i = ws.Length - 1; with 33 entries, the output is "v1/v2/…/v32".
        For i = 1 To 32
            valuest &= ws(i).ToString
            If i <> ws.Length - 1 Then
                valuest &= "/"
            End If
        Next

        ToolStripStatusLabel2.Text = valuest 'タイトル挿入
        With cc
            ' CursorPositon counts from 1, while the lists count from 0; a position of 0 gives
            ' index -1 and throws.
            ToolStripStatusLabel3.Text = ProcessDateTime(.CursorPositon - 1)   'datetime 位置を示す
            ToolStripStatusLabel4.Text = ShotNo(.CursorPositon - 1)  'shotno位置を示す
        End With
    End Sub

    '******************************
    ' 　新規統計フォーム（バーグラフから呼び出し）
    '******************************
    Public Sub StatisticsfileExist()
        ' Same load sequence as the menu command, but without a dialog: the path comes from
        ' ProcessStatisticsOpenFileName, which the caller sets first, and the window keeps its
        ' current mode.
        ProcessDateTime = New ArrayList() ' ↓$$※複数開くときのために初期化※$$
        Interval = New ArrayList()
        ShotNo = New ArrayList()
        ShotNGJudge = New ArrayList()

        Timer1.Enabled = False 'タイマーを止める
        ModuleNumber = 1
        CH_processMaxcountLog = 0 '最大数(上部表示数)

        TrendLoaded = True

        Chart2.Titles.Item(0).Visible = True
        Chart3.Titles.Item(0).Visible = True
        Chart4.Titles.Item(0).Visible = True

        Console.WriteLine(ProcessStatisticsOpenFileName)
        ' Same settings path derivation as in the menu load; see that code for a worked example.
        SettingfileProgresName = ProcessStatisticsOpenFileName
        SettingFileDirectry = Path.GetDirectoryName(SettingfileProgresName) 'セッティングファイルのディレクトリー取得
        SettingFileDirectry = SettingFileDirectry.Replace("MMS_DATA", "Settings") 'フォルダ名変換
        SettingFileDirectry = SettingFileDirectry.Substring(0, SettingFileDirectry.Length - 9) & ".xml" 'xml置き換え

        'ファイル名から照会リスト作成
        For cnt As Integer = 0 To 34
            ProcessPkPrs(cnt) = New ArrayList
            ProcessIntegDat(cnt) = New ArrayList
        Next cnt
        FileName = ProcessStatisticsOpenFileName
        ProcessFileName = ProcessStatisticsOpenFileName
        My.Forms.ProcessForm.ProcessFileName = ProcessFileName

        'ファイル名が空欄でないなら
        If FileName <> "" Then
            temphh = 0 'ログに時間付加
            tempMM = 0 'ログに時間付加
            msgboxvisible = True 'ログに時間付加
            Me.pfs = New FileStream(FileName, FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
            ProcessLineCount = 0 '行数をセット
            ProcessLineUpdateCount = 0 '読み込み済み行数リセット
            ChartCount = 0 ' データ数をセット
            ShotNGCount = 0
            ProcessReadSr() ' ログファイルをデータモデルに読み込む(View/Modelのタイミングとしては微妙だが
            ChartUpdate() 'チャートのUpdate
            ChartUpdateLine()
            If FileName = "" Then Exit Sub ' fewer than two shots: ChartUpdate has said so

            ProcessSettingAnalysis() 'セッティングファイルの読み込み
            ProcessSettingProgresbarUpdata() 'プログレスバーの更新
            Cursor = Cursors.Default ' マウスカーソルをarrowに
            ProcessON = True 'プロセスがONになった事を知らせる
            ' The title and the timer follow the mode set in Load: measurement mode gets the
            ' measurement title and a running timer.
            Me.Text = If(ProcessFormVisible, My.Resources.MMS統計データ, My.Resources.MMS計測データ) & " " & IO.Path.GetFileNameWithoutExtension(FileName) 'フォーム名更新
            Timer1.Enabled = Not ProcessFormVisible ' a measuring statistics window hands on its measurement mode (Load)


        End If

    End Sub



    '******************************
    ' リサイズイベント
    '******************************
    Private Sub ProcessForm_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Resize events reuse the same sizing as the initial layout in Load.
        ProcessForm_Resize()
    End Sub


    ''' <summary>
    ''' Sets two fields of the Statistics form back to 0 when this window closes.
    ''' </summary>
    Private Sub ProcessForm_Close(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.FormClosed
        ''統計モード開始を０に戻す
        Statistics.processmode = 0
        Statistics.processsettingloadfirstcount = 0
    End Sub

    'Logファイル名から年月日を表す時刻を返す
    Public Function processFileNameDate(ByVal Logfilename As String) As String
        ' Takes the last "_"-separated part of the file name and reads its first six characters as
        ' year, month and day. Example: a last part "ABCDEF" gives "20AB/CD/EF"; a name without
        ' "_" uses the whole name.
        Dim tok As String
        Dim word As String
        Dim data = Path.GetFileNameWithoutExtension(Logfilename)
        Dim com As Array = data.Split("_"c)
        tok = com(com.Length - 1)
        word = "20" & Mid(tok, 1, 2) & "/" & Mid(tok, 3, 2) & "/" & Mid(tok, 5, 2)
        Return word
    End Function


    ''' <summary>
    ''' Hands the loaded log over to the Statistics form: this window closes first, then
    ''' ProcessfileExist opens the same file there. With no log loaded, the window only closes.
    ''' </summary>
    Private Sub 通常画面切替ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 通常画面切替ToolStripMenuItem.Click
        ProcessON = False
        Statistics.Show() 'フォーム表示
        ' For strings, Nothing compares equal to "", so both tests reject the same empty path.
        If FileName <> "" And FileName <> Nothing Then
            Statistics.StatisticsOpenFileName = FileName
            Close()
            Statistics.ProcessfileExist()
        Else
            Close()
        End If

    End Sub

    ''' <summary>
    ''' Switches to statistics mode only from measurement mode: the timer stops, the title changes
    ''' and the coral alert is cleared.
    ''' </summary>
    Private Sub 統計ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 統計ToolStripMenuItem.Click

        If OperationModeLabel.Text = "モード:計測" Then
            OperationModeLabel.Text = "モード：統計"
            ProcessFormVisible = True
            Timer1.Enabled = False 'タイマーを止める
            Me.Text = My.Resources.MMS統計データ & " " & IO.Path.GetFileNameWithoutExtension(FileName) 'フォーム名更新
            If BackColor = Color.Coral Then
                BackColor = Color.LightGray
            End If

        End If
    End Sub

    ''' <summary>
    ''' Switches to measurement mode only from statistics mode and starts the timer, whose ticks
    ''' follow the growing log.
    ''' </summary>
    Private Sub 計測ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 計測ToolStripMenuItem.Click

        If OperationModeLabel.Text = "モード：統計" Then
            OperationModeLabel.Text = "モード:計測"
            Me.Text = My.Resources.MMS計測データ & " " & IO.Path.GetFileNameWithoutExtension(FileName) 'フォーム名更新
            ProcessFormVisible = False
            Timer1.Enabled = True 'タイマーを動かす
        End If

    End Sub

    '******************************
    ' 計測モード 0.5秒タイマー
    '******************************
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Tick
        ' Each tick reads only the appended lines, plots them, recolours the form and recomputes
        ' the pies, in that order, because each step uses the lists and counters the previous one
        ' updated.
        If FileName <> "" Then

            ProcessReadSr()
            Settingchange()
            ProcessProgressMeasurement()

        End If
    End Sub

    ''' <summary>
    ''' Applies the saved culture before InitializeComponent, so the resources load in that
    ''' language; the last line of the file wins, and "ja-JP" is used when the file is empty. An
    ''' unknown culture name makes ChangeUICulture throw.
    ''' </summary>
    Public Sub New()

        If My.Computer.FileSystem.FileExists(processinifile) Then
            Dim culture As String = "ja-JP"
            Dim freenum As Integer = FreeFile()
            FileOpen(freenum, processinifile, OpenMode.Input)
            Do While Not (EOF(freenum))
                culture = LineInput(freenum)
            Loop
            FileClose(freenum)
            My.Application.ChangeUICulture(culture)
        End If

        ' --- この呼び出しは、Windows フォーム デザイナで必要です。---
        InitializeComponent()
        ' --- InitializeComponent() 呼び出しの後で初期化を追加します。---

    End Sub
    ''' <summary>
    ''' Overwrites the culture file with a single line; the new language applies only the next time
    ''' a form reads it in its constructor, which is why each menu item shows a message afterwards.
    ''' </summary>
    Public Sub ProcessFormWriteCulture(ByVal culture As String)

        If Not My.Computer.FileSystem.DirectoryExists(processinipath) Then
            System.IO.Directory.CreateDirectory(processinipath)
        End If
        Dim freenum As Integer = FreeFile()
        FileOpen(freenum, processinifile, OpenMode.Output)
        PrintLine(freenum, culture)
        FileClose(freenum)

    End Sub

    Private Sub EnglishToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EnglishToolStripMenuItem.Click
        Dim culture As String = "en-US"
        ProcessFormWriteCulture(culture)
        ProcessLanguageMsg()
    End Sub

    Private Sub 日本語ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 日本語ToolStripMenuItem.Click
        Dim culture As String = "ja-JP"
        ProcessFormWriteCulture(culture)
        ProcessLanguageMsg()
    End Sub

    Private Sub 中文ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 中文ToolStripMenuItem.Click
        Dim culture As String = "zh-TW"
        ProcessFormWriteCulture(culture)
        ProcessLanguageMsg()

    End Sub

    Private Sub 中文ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 中文ToolStripMenuItem1.Click
        Dim culture As String = "zh-CN"
        ProcessFormWriteCulture(culture)
        ProcessLanguageMsg()

    End Sub
    ''' <summary>
    ''' Moves the selected chart's cursor back by IntervalX, which the load code sets to 1, copies
    ''' the new position to both charts, then refreshes the status bar.
    ''' </summary>
    Public Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If My.Forms.ProcessForm.ProcessFileName <> "" Then
            ProcessLastSelection.CursorPositon -= ProcessLastSelection.IntervalX

            If Connection Then
                For index As Integer = 1 To 2
                    Dim target As StatisticsChartControl = CType(ProcessFlowLayoutPanel1.Controls("StatisticsChartControl" & index), StatisticsChartControl)
                    If (target.CursorPositon = 0) Then
                        target.CursorPositon = 1
                    End If
                    target.CursorPositon = ProcessLastSelection.CursorPositon
                Next
            End If

            ProcessChartValueStatusUpdate(ProcessLastSelection)
        End If
    End Sub
    ''' <summary>
    ''' A position of 0 means no cursor has been placed yet, so the right arrow does nothing until
    ''' the user clicks a chart.
    ''' </summary>
    Public Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If My.Forms.ProcessForm.ProcessFileName <> "" Then
            If ProcessLastSelection.CursorPositon = 0 Then
                Return
            End If
            ProcessLastSelection.CursorPositon += ProcessLastSelection.IntervalX
            If Connection Then
                For index As Integer = 1 To 2
                    Dim target As StatisticsChartControl = CType(ProcessFlowLayoutPanel1.Controls("StatisticsChartControl" & index), StatisticsChartControl)
                    target.CursorPositon = ProcessLastSelection.CursorPositon

                Next
            End If

            ProcessChartValueStatusUpdate(ProcessLastSelection)
        End If
    End Sub
    ''' <summary>
    ''' Down and Up delegate to the selected chart control, passing that control's own Standard and
    ''' Tolerance values.
    ''' </summary>
    Public Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        With ProcessLastSelection
            .PreviousValue(.Standard, .Tolerance)
        End With
    End Sub
    Public Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        With ProcessLastSelection
            .NextValue(.Standard, .Tolerance)
        End With
    End Sub
    ''' <summary>
    ''' Tells the user about the language change saved by ProcessFormWriteCulture.
    ''' </summary>
    Private Sub ProcessLanguageMsg()
        MsgBox(My.Resources.LanguageMsg, , "Language")
    End Sub


End Class
