Imports System.Windows.Forms.DataVisualization.Charting

''' <summary>
''' 座標軸設定ダイアログ (グラフの右クリックメニュー → 座標軸設定)。開いたグラフの Y 軸の
''' 範囲と、X 軸に一度に表示するショット数を設定する。
''' </summary>
Public Class StatisticsChartControlDialog

    ''' <summary>ShowDialog に渡されたグラフのコントロール。</summary>
    Private OwnerWindow As IWin32Window

    ''' <summary>
    ''' Prepare runs before the base ShowDialog so the check boxes and number boxes already show the
    ''' owner chart's values when the dialog appears. An owner that is neither chart control leaves
    ''' TargetChart Nothing, and OK then changes no chart.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal owner As IWin32Window) As DialogResult
        Prepare(owner)
        Return MyBase.ShowDialog(owner)
    End Function

    ''' <summary>設定するグラフ (StatisticsChartControl または ProcessChartControl の Chart1)。</summary>
    Private Function TargetChart() As Chart
        If TypeOf OwnerWindow Is StatisticsChartControl Then Return DirectCast(OwnerWindow, StatisticsChartControl).Chart1
        If TypeOf OwnerWindow Is ProcessChartControl Then Return DirectCast(OwnerWindow, ProcessChartControl).Chart1
        Return Nothing
    End Function

    ''' <summary>開いたコントロールを覚え、そのグラフの現在の値を表示する。NaN は自動。</summary>
    Friend Sub Prepare(ByVal owner As IWin32Window)
        OwnerWindow = owner
        Dim target As Chart = TargetChart()
        If target Is Nothing Then Return
        With target.ChartAreas(0)
            ' Either bound being NaN is enough to show Y as automatic. In that case the two number
            ' boxes keep whatever they held before.
            YAutoCheckBox.Checked = Double.IsNaN(.AxisY.Minimum) OrElse Double.IsNaN(.AxisY.Maximum)
            If Not YAutoCheckBox.Checked Then
                Dialog1.SetNumber(YMinimumNumericUpDown, .AxisY.Minimum)
                Dialog1.SetNumber(YMaximumNumericUpDown, .AxisY.Maximum)
            End If
            ' A NaN ScaleView.Size stands for no fixed view width, so the X box is only filled
            ' when a size is set.
            XAutoCheckBox.Checked = Double.IsNaN(.AxisX.ScaleView.Size)
            If Not XAutoCheckBox.Checked Then Dialog1.SetNumber(XSizeNumericUpDown, .AxisX.ScaleView.Size)
        End With
    End Sub

    ''' <summary>
    ''' One handler serves both boxes. It re-derives all three Enabled states, so it does not need
    ''' to know which box changed. Prepare's Checked assignments raise it whenever they change the
    ''' value.
    ''' </summary>
    Private Sub AutoCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles YAutoCheckBox.CheckedChanged, XAutoCheckBox.CheckedChanged
        YMinimumNumericUpDown.Enabled = Not YAutoCheckBox.Checked
        YMaximumNumericUpDown.Enabled = Not YAutoCheckBox.Checked
        XSizeNumericUpDown.Enabled = Not XAutoCheckBox.Checked
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim target As Chart = TargetChart()
        If target IsNot Nothing Then
            With target.ChartAreas(0)
                ' Writing NaN back hands both Y bounds to the chart's automatic range. Otherwise
                ' both number box values are applied as they stand.
                If YAutoCheckBox.Checked Then
                    .AxisY.Minimum = Double.NaN
                    .AxisY.Maximum = Double.NaN
                Else
                    .AxisY.Minimum = CDbl(YMinimumNumericUpDown.Value)
                    .AxisY.Maximum = CDbl(YMaximumNumericUpDown.Value)
                End If
                ' For example, 50 in XSizeNumericUpDown makes the X view 50 units wide; NaN
                ' removes the fixed view width.
                .AxisX.ScaleView.Size = If(XAutoCheckBox.Checked, Double.NaN, CDbl(XSizeNumericUpDown.Value))
            End With
        End If

        ' DialogResult is set before Close so the base ShowDialog returns OK to the caller.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
