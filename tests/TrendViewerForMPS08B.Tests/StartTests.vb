''' <summary>
''' Saves the chart settings with every chart on except the third, opens the statistics window, and
''' checks that each of the twelve charts' visibility follows its CheckBox setting. It also checks
''' that the twelve first titles all differ, run from 積分値 to トリガ間隔, and checks the window title. The
''' finally block switches every chart back on and saves, so later tests open with all twelve.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub MainFormShowsTwelveTitledChartsAsTheSettingsSay()
        Dim settings = Global.TrendViewerForMPS08B.My.MySettings.Default
        For i = 1 To 12
            settings("CheckBox" & i) = (i <> 3)
        Next
        settings.Save()
        Dim form = ShowNewStatistics()
        Try
            Dim titles As New List(Of String)
            For i = 1 To 12
                Dim chart = CType(form.FlowLayoutPanel1.Controls("StatisticsChartControl" & i), Global.TrendViewerForMPS08B.StatisticsChartControl)
                titles.Add(chart.Chart1.Titles(0).Text)
                Assert.Equal(i <> 3, chart.Visible)
            Next
            Assert.Equal(Global.TrendViewerForMPS08B.My.Resources.積分値, titles(0))
            Assert.Equal(Global.TrendViewerForMPS08B.My.Resources.トリガ間隔, titles(11))
            Assert.Equal(12, titles.Distinct().Count())
            Assert.Equal(Global.TrendViewerForMPS08B.My.Resources.MMS統計データ, form.Text)
        Finally
            form.Close()
            For i = 1 To 12
                settings("CheckBox" & i) = True
            Next
            settings.Save()
        End Try
    End Sub

End Class
