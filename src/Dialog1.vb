Imports System.IO

''' <summary>
''' 設定ダイアログ (画面切替 → 設定)。表示するグラフと流速センサの設定を行う。
''' </summary>
Public Class Dialog1

    ''' <summary>
    ''' 流速センサ設定のフォルダ。言語設定の ini (TrendViewer.ini) と同じフォルダの中に置く。
    ''' 流速ログの CSV もここに保存される。
    ''' </summary>
    Public Shared ReadOnly Flowinipath As String = System.Environment.GetFolderPath(
        Environment.SpecialFolder.LocalApplicationData) & "\Sydazo\TrendViewer\Flow"

    ''' <summary>
    ''' 流速センサ設定ファイル。Statistics.FlowParameterSetting が読む順に 13 行:
    ''' センサ1名, センサ2名, 閾値1, 閾値2, 距離1, センサ3名, センサ4名, 閾値3, 閾値4, 距離2,
    ''' %指定 (True/False), ノイズ範囲1, ノイズ範囲2。
    ''' </summary>
    Public Shared ReadOnly Flowinifile As String = Flowinipath & "\FlowSetting.ini"

    ' ini の行番号: センサ1～4 の名前と閾値
    Private Shared ReadOnly NameLines As Integer() = {0, 1, 5, 6}
    Private Shared ReadOnly ThresholdLines As Integer() = {2, 3, 7, 8}

    ''' <summary>ShowDialog に渡されたウィンドウ (Statistics)。</summary>
    Private OwnerWindow As IWin32Window

    ''' <summary>グラフ 1～12 のタイトル。</summary>
    Friend Shared Function ChartTitles() As String()
        Return New String() {My.Resources.積分値, My.Resources.ピーク値, My.Resources.ピーク到達積分値,
            My.Resources.ピーク到達時間, My.Resources.区間平均値, My.Resources.区間積分値1,
            My.Resources.区間積分値2, My.Resources.t秒後圧力値, My.Resources.突き出し圧力値,
            My.Resources.上昇時間, My.Resources.下降時間, My.Resources.トリガ間隔}
    End Function

    ''' <summary>
    ''' Prepare runs before the base ShowDialog so that saved values are shown on opening. A call
    ''' through a Form-typed reference reaches the base method and skips Prepare.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal owner As IWin32Window) As DialogResult
        Prepare(owner)
        Return MyBase.ShowDialog(owner)
    End Function

    ''' <summary>
    ''' 開いたウィンドウを覚え、保存済みの値を表示する。同じインスタンスを何度も開くため、
    ''' Load ではなく開くたびに呼ぶ。
    ''' </summary>
    Friend Sub Prepare(ByVal owner As IWin32Window)
        OwnerWindow = owner
        For i As Integer = 0 To 11
            ChartCheckBoxes(i).Text = ChartTitles()(i)
            ChartCheckBoxes(i).Checked = My.Settings("CheckBox" & (i + 1))
        Next

        ' Starting from 13 empty strings means a missing or short file shows the first sensor and
        ' 0 for absent lines. Lines past the thirteenth are not copied.
        Dim lines As String() = Enumerable.Repeat("", 13).ToArray()
        If File.Exists(Flowinifile) Then
            Dim saved As String() = File.ReadAllLines(Flowinifile)
            Array.Copy(saved, lines, Math.Min(saved.Length, lines.Length))
        End If
        For i As Integer = 0 To 3
            ' IndexOf gives -1 for a blank or unknown name, and Math.Max turns that into 0, so the
            ' first item is selected. This needs at least one item in each combo box.
            SensorComboBoxes(i).SelectedIndex = Math.Max(0, SensorComboBoxes(i).Items.IndexOf(lines(NameLines(i))))
            SetNumber(ThresholdNumericUpDowns(i), lines(ThresholdLines(i)))
        Next
        SetNumber(Distance1NumericUpDown, lines(4))
        SetNumber(Distance2NumericUpDown, lines(9))
        ' Only "true" in any case, with surrounding spaces allowed, checks the box. This accepts
        ' the "True" that OK_Button_Click writes.
        PercentCheckBox.Checked = (lines(10).Trim().ToLower() = "true")
        SetNumber(NoiseRange1NumericUpDown, lines(11))
        SetNumber(NoiseRange2NumericUpDown, lines(12))
    End Sub

    ''' <summary>数値でない、または無い行は 0 として表示する。</summary>
    Private Shared Sub SetNumber(ByVal box As NumericUpDown, ByVal text As String)
        Dim value As Double
        ' The return value is ignored, so a failed parse leaves value at 0. Parsing uses the
        ' current culture, as the ToString calls in OK_Button_Click do.
        Double.TryParse(text, value)
        SetNumber(box, value)
    End Sub

    ''' <summary>値を欄の範囲に収めて表示する (3 つのダイアログで共用)。</summary>
    Friend Shared Sub SetNumber(ByVal box As NumericUpDown, ByVal value As Double)
        ' For example, with Minimum 0 and Maximum 100, 150 shows as 100 and -5 as 0.
        box.Value = Math.Min(Math.Max(CDec(value), box.Minimum), box.Maximum)
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' When the owner is not Statistics, window is Nothing. Settings and the file are still
        ' saved, but no chart or status bar is updated.
        Dim window As Statistics = TryCast(OwnerWindow, Statistics)
        For i As Integer = 0 To 11
            My.Settings("CheckBox" & (i + 1)) = ChartCheckBoxes(i).Checked
            If window IsNot Nothing Then
                window.FlowLayoutPanel1.Controls("StatisticsChartControl" & (i + 1)).Visible = ChartCheckBoxes(i).Checked
            End If
        Next
        My.Settings.Save()

        Dim lines(12) As String
        For i As Integer = 0 To 3
            lines(NameLines(i)) = SensorComboBoxes(i).Text
            lines(ThresholdLines(i)) = CDbl(ThresholdNumericUpDowns(i).Value).ToString()
        Next
        lines(4) = CDbl(Distance1NumericUpDown.Value).ToString()
        lines(9) = CDbl(Distance2NumericUpDown.Value).ToString()
        lines(10) = PercentCheckBox.Checked.ToString()
        lines(11) = CDbl(NoiseRange1NumericUpDown.Value).ToString()
        lines(12) = CDbl(NoiseRange2NumericUpDown.Value).ToString()
        ' This creates the folder on the first save if needed. WriteAllLines then replaces the
        ' whole file.
        Directory.CreateDirectory(Flowinipath)
        File.WriteAllLines(Flowinifile, lines)

        ' ステータスバーのセンサ表示を更新する
        If window IsNot Nothing Then window.FlowParameterSetting()

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Cancel saves nothing, and the next Prepare reloads the stored values.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
