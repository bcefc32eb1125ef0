''' <summary>
''' 閾値線設定ダイアログ (グラフの右クリックメニュー → 閾値線設定)。グラフ 1～12 の上限・下限の
''' 値と、線の太さ・色を設定する。
''' </summary>
Public Class MarkerLineSettings

    ''' <summary>ShowDialog に渡されたグラフのコントロール。</summary>
    Private OwnerWindow As IWin32Window

    ''' <summary>
    ''' Prepare fills the controls first. The owner is kept so OK_Button_Click can find the chart's
    ''' form.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal owner As IWin32Window) As DialogResult
        Prepare(owner)
        Return MyBase.ShowDialog(owner)
    End Function

    ''' <summary>開いたコントロールを覚え、保存済みの値を表示する。</summary>
    Friend Sub Prepare(ByVal owner As IWin32Window)
        OwnerWindow = owner
        For i As Integer = 0 To 11
            ' SetNumber clamps each stored value to the box's range, so an out-of-range setting is
            ' saved back clamped on OK.
            Dialog1.SetNumber(UpperNumericUpDowns(i), My.Settings("memoryupline" & (i + 1)))
            Dialog1.SetNumber(LowerNumericUpDowns(i), My.Settings("memorydownline" & (i + 1)))
        Next
        Dialog1.SetNumber(LineWidthNumericUpDown, My.Settings.memorylinewidth)
        ' 色は 1 赤, 2 青, 3 黒
        UpperColorComboBox.SelectedIndex = If(My.Settings.memorylinecolor1 >= 1 AndAlso My.Settings.memorylinecolor1 <= 3, My.Settings.memorylinecolor1 - 1, -1)
        ' Stored colors 1 to 3 map to indexes 0 to 2, so a stored 2 gives index 1. Any other value
        ' leaves no selection.
        LowerColorComboBox.SelectedIndex = If(My.Settings.memorylinecolor2 >= 1 AndAlso My.Settings.memorylinecolor2 <= 3, My.Settings.memorylinecolor2 - 1, -1)
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        For i As Integer = 0 To 11
            My.Settings("memoryupline" & (i + 1)) = CDbl(UpperNumericUpDowns(i).Value)
            My.Settings("memorydownline" & (i + 1)) = CDbl(LowerNumericUpDowns(i).Value)
        Next
        ' CInt rounds a Decimal tie to the nearest even integer, so 2.5 becomes 2.
        My.Settings.memorylinewidth = CInt(LineWidthNumericUpDown.Value)
        ' With no selection the stored color is kept, so an out-of-range value survives a save.
        If UpperColorComboBox.SelectedIndex >= 0 Then My.Settings.memorylinecolor1 = UpperColorComboBox.SelectedIndex + 1
        If LowerColorComboBox.SelectedIndex >= 0 Then My.Settings.memorylinecolor2 = LowerColorComboBox.SelectedIndex + 1
        My.Settings.Save()

        ' グラフのあるウィンドウの閾値線をすぐに描き直す
        Dim window As Form = Nothing
        ' FindForm gives the form that holds the chart control. If the owner is not a Control,
        ' window stays Nothing and no chart is redrawn.
        If TypeOf OwnerWindow Is Control Then window = DirectCast(OwnerWindow, Control).FindForm()
        If TypeOf window Is Statistics Then DirectCast(window, Statistics).ChartUpdateLine()
        If TypeOf window Is ProcessForm Then DirectCast(window, ProcessForm).ChartUpdateLine()

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
