' Appends newly read shot values to twelve charts on the statistics form, then scrolls every chart
' to the newest shots. The work runs only when LineCount has grown past LineUpdateCount, and
' LineUpdateCount is set back to LineCount at the end, so a repeat call with no new lines changes
' nothing. ChartCount is the shared cursor: each chart takes its list entries from index
' ChartCount onward, and ChartCount then moves past the last index added. Shots that ShotNGJudge
' marks as NG get large crimson markers in the eleven channel charts, and the table is rebuilt
' through TableUpdate once more than one shot exists.
Option Compare Text

Imports System.windows.forms.DataVisualization.Charting
Imports TrendViewerForMPS08B.Statistics

Partial Public Class Statistics
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Eleven blocks follow one pattern, each pairing a chart control with a per-channel list of
    ''' shot values, and a twelfth block fills a single series from Interval; all of them read the
    ''' same ChartCount start index and feed the same X.
    ''' </summary>
    Private Sub ChartUpdate()
        ' X holds the last list index added by any loop, i is the channel, j the shot index, k the
        ' series being reset and n2 the channel count.
        Dim X, i, j, k, n2 As Integer

        X = ChartCount - 1

        ' LineCount above LineUpdateCount means new lines arrived since the last update; otherwise
        ' the charts are left untouched and only the counters are synced.
        If LineCount > LineUpdateCount Then

            ' With the 計測 menu item unchecked, all series are emptied first, so the chart keeps
            ' only what this call appends; with it checked, earlier points stay and new ones
            ' extend them.
            If Not 計測ToolStripMenuItem.Checked Then

                ' The reset always covers Series1 to Series32, whatever ModuleNumber is, while the
                ' fill loop below touches only as many series as there are channels.
                For k = 1 To 32
                    StatisticsChartControl1.Chart1.Series("Series" & k).Points.Clear()
                    ' The series-level circle of size 1 is the default for every point; NG points
                    ' override it one point at a time further down.
                    StatisticsChartControl1.Chart1.Series("Series" & k).MarkerStyle = MarkerStyle.Circle
                    StatisticsChartControl1.Chart1.Series("Series" & k).MarkerSize = 1
                Next

            End If

            ' Eight channels per module: ModuleNumber 3 gives n2 = 24, so lists 1 to 24 fill
            ' Series1 to Series24, with list i always going to the series named "Series" & i.
            n2 = ModuleNumber * 8
            For i = 1 To n2
                ' Only entries at or past ChartCount are new; with ChartCount 5 and a list of 8
                ' entries, j takes 5, 6 and 7, and a list no longer than ChartCount adds nothing.
                For j = ChartCount To IntegDat(i).Count - 1
                    StatisticsChartControl1.Chart1.Series("Series" & i).Points.Add(IntegDat(i).Item(j))
                    ' ShotNGJudge is indexed by shot, not by channel, so one NG shot is marked in
                    ' every channel at the same index; Option Compare Text makes this test
                    ' case-insensitive.
                    If ShotNGJudge(j) = "NG" Then
                        StatisticsChartControl1.Chart1.Series("Series" & i).MarkerStyle = MarkerStyle.Circle
                        ' Points(j) picks a point by its position in the series, so it marks the
                        ' value just added only while the series holds one point for each list
                        ' entry from index 0.
                        StatisticsChartControl1.Chart1.Series("Series" & i).Points(j).MarkerSize = 5
                        StatisticsChartControl1.Chart1.Series("Series" & i).Points(j).MarkerColor = Color.Crimson
                    End If
                    ' Overwritten on every pass, so after all blocks X reflects the last loop that
                    ' added anything, not the longest list.
                    X = j
                Next
            Next

            ' Second chart control, same reset rule as the first, applied to its own 32 series.
            If Not 計測ToolStripMenuItem.Checked Then

                For k = 1 To 32
                    StatisticsChartControl2.Chart1.Series("Series" & k).Points.Clear()
                    StatisticsChartControl2.Chart1.Series("Series" & k).MarkerStyle = MarkerStyle.Circle
                    StatisticsChartControl2.Chart1.Series("Series" & k).MarkerSize = 1
                Next

            End If

            n2 = ModuleNumber * 8
            For i = 1 To n2
                ' Values come from PkPrs, with the same start index and NG marking as the first
                ' chart.
                For j = ChartCount To PkPrs(i).Count - 1
                    StatisticsChartControl2.Chart1.Series("Series" & i).Points.Add(PkPrs(i).Item(j))
                    If ShotNGJudge(j) = "NG" Then
                        StatisticsChartControl2.Chart1.Series("Series" & i).MarkerStyle = MarkerStyle.Circle
                        StatisticsChartControl2.Chart1.Series("Series" & i).Points(j).MarkerSize = 5
                        StatisticsChartControl2.Chart1.Series("Series" & i).Points(j).MarkerColor = Color.Crimson
                    End If
                    X = j
                Next
            Next

            ' Third chart control, reset under the same menu-item condition.
            If Not 計測ToolStripMenuItem.Checked Then

                For k = 1 To 32
                    StatisticsChartControl3.Chart1.Series("Series" & k).Points.Clear()
                    StatisticsChartControl3.Chart1.Series("Series" & k).MarkerStyle = MarkerStyle.Circle
                    StatisticsChartControl3.Chart1.Series("Series" & k).MarkerSize = 1
                Next

            End If

            n2 = ModuleNumber * 8
            For i = 1 To n2
                ' Values come from IntegPkDat in the same way.
                For j = ChartCount To IntegPkDat(i).Count - 1
                    StatisticsChartControl3.Chart1.Series("Series" & i).Points.Add(IntegPkDat(i).Item(j))
                    If ShotNGJudge(j) = "NG" Then
                        StatisticsChartControl3.Chart1.Series("Series" & i).MarkerStyle = MarkerStyle.Circle
                        StatisticsChartControl3.Chart1.Series("Series" & i).Points(j).MarkerSize = 5
                        StatisticsChartControl3.Chart1.Series("Series" & i).Points(j).MarkerColor = Color.Crimson
                    End If
                    X = j
                Next
            Next

            If Not 計測ToolStripMenuItem.Checked Then

                For k = 1 To 32
                    StatisticsChartControl4.Chart1.Series("Series" & k).Points.Clear()
                    StatisticsChartControl4.Chart1.Series("Series" & k).MarkerStyle = MarkerStyle.Circle
                    StatisticsChartControl4.Chart1.Series("Series" & k).MarkerSize = 1
                Next
            End If

            n2 = ModuleNumber * 8
            For i = 1 To n2
                ' Values come from PkTime; a list shorter than the others simply adds fewer points
                ' here.
                For j = ChartCount To PkTime(i).Count - 1
                    StatisticsChartControl4.Chart1.Series("Series" & i).Points.Add(PkTime(i).Item(j))
                    If ShotNGJudge(j) = "NG" Then
                        StatisticsChartControl4.Chart1.Series("Series" & i).MarkerStyle = MarkerStyle.Circle
                        StatisticsChartControl4.Chart1.Series("Series" & i).Points(j).MarkerSize = 5
                        StatisticsChartControl4.Chart1.Series("Series" & i).Points(j).MarkerColor = Color.Crimson
                    End If
                    X = j
                Next
            Next

            If Not 計測ToolStripMenuItem.Checked Then

                For k = 1 To 32
                    StatisticsChartControl5.Chart1.Series("Series" & k).Points.Clear()
                    StatisticsChartControl5.Chart1.Series("Series" & k).MarkerStyle = MarkerStyle.Circle
                    StatisticsChartControl5.Chart1.Series("Series" & k).MarkerSize = 1
                Next

            End If

            n2 = ModuleNumber * 8
            For i = 1 To n2
                ' Values come from SectionAve, still indexed from ChartCount and checked against
                ' ShotNGJudge at the same j.
                For j = ChartCount To SectionAve(i).Count - 1
                    StatisticsChartControl5.Chart1.Series("Series" & i).Points.Add(SectionAve(i).Item(j))
                    If ShotNGJudge(j) = "NG" Then
                        StatisticsChartControl5.Chart1.Series("Series" & i).MarkerStyle = MarkerStyle.Circle
                        StatisticsChartControl5.Chart1.Series("Series" & i).Points(j).MarkerSize = 5
                        StatisticsChartControl5.Chart1.Series("Series" & i).Points(j).MarkerColor = Color.Crimson
                    End If
                    X = j
                Next
            Next

            If Not 計測ToolStripMenuItem.Checked Then

                For k = 1 To 32
                    StatisticsChartControl6.Chart1.Series("Series" & k).Points.Clear()
                    StatisticsChartControl6.Chart1.Series("Series" & k).MarkerStyle = MarkerStyle.Circle
                    StatisticsChartControl6.Chart1.Series("Series" & k).MarkerSize = 1
                Next

            End If

            n2 = ModuleNumber * 8
            For i = 1 To n2
                ' Values come from SectionInteg1.
                For j = ChartCount To SectionInteg1(i).Count - 1
                    StatisticsChartControl6.Chart1.Series("Series" & i).Points.Add(SectionInteg1(i).Item(j))
                    If ShotNGJudge(j) = "NG" Then
                        StatisticsChartControl6.Chart1.Series("Series" & i).MarkerStyle = MarkerStyle.Circle
                        StatisticsChartControl6.Chart1.Series("Series" & i).Points(j).MarkerSize = 5
                        StatisticsChartControl6.Chart1.Series("Series" & i).Points(j).MarkerColor = Color.Crimson
                    End If
                    X = j
                Next
            Next

            If Not 計測ToolStripMenuItem.Checked Then

                For k = 1 To 32
                    StatisticsChartControl7.Chart1.Series("Series" & k).Points.Clear()
                    StatisticsChartControl7.Chart1.Series("Series" & k).MarkerStyle = MarkerStyle.Circle
                    StatisticsChartControl7.Chart1.Series("Series" & k).MarkerSize = 1
                Next

            End If

            n2 = ModuleNumber * 8
            For i = 1 To n2
                ' Values come from SectionInteg2.
                For j = ChartCount To SectionInteg2(i).Count - 1
                    StatisticsChartControl7.Chart1.Series("Series" & i).Points.Add(SectionInteg2(i).Item(j))
                    If ShotNGJudge(j) = "NG" Then
                        StatisticsChartControl7.Chart1.Series("Series" & i).MarkerStyle = MarkerStyle.Circle
                        StatisticsChartControl7.Chart1.Series("Series" & i).Points(j).MarkerSize = 5
                        StatisticsChartControl7.Chart1.Series("Series" & i).Points(j).MarkerColor = Color.Crimson
                    End If
                    X = j
                Next
            Next

            If Not 計測ToolStripMenuItem.Checked Then

                For k = 1 To 32
                    StatisticsChartControl8.Chart1.Series("Series" & k).Points.Clear()
                    StatisticsChartControl8.Chart1.Series("Series" & k).MarkerStyle = MarkerStyle.Circle
                    StatisticsChartControl8.Chart1.Series("Series" & k).MarkerSize = 1
                Next

            End If

            n2 = ModuleNumber * 8
            For i = 1 To n2
                ' Values come from PointMoni.
                For j = ChartCount To PointMoni(i).Count - 1
                    StatisticsChartControl8.Chart1.Series("Series" & i).Points.Add(PointMoni(i).Item(j))
                    If ShotNGJudge(j) = "NG" Then
                        StatisticsChartControl8.Chart1.Series("Series" & i).MarkerStyle = MarkerStyle.Circle
                        StatisticsChartControl8.Chart1.Series("Series" & i).Points(j).MarkerSize = 5
                        StatisticsChartControl8.Chart1.Series("Series" & i).Points(j).MarkerColor = Color.Crimson
                    End If
                    X = j
                Next
            Next

            If Not 計測ToolStripMenuItem.Checked Then

                For k = 1 To 32
                    StatisticsChartControl9.Chart1.Series("Series" & k).Points.Clear()
                    StatisticsChartControl9.Chart1.Series("Series" & k).MarkerStyle = MarkerStyle.Circle
                    StatisticsChartControl9.Chart1.Series("Series" & k).MarkerSize = 1
                Next

            End If

            n2 = ModuleNumber * 8
            For i = 1 To n2
                ' Values come from EjctDat.
                For j = ChartCount To EjctDat(i).Count - 1
                    StatisticsChartControl9.Chart1.Series("Series" & i).Points.Add(EjctDat(i).Item(j))
                    If ShotNGJudge(j) = "NG" Then
                        StatisticsChartControl9.Chart1.Series("Series" & i).MarkerStyle = MarkerStyle.Circle
                        StatisticsChartControl9.Chart1.Series("Series" & i).Points(j).MarkerSize = 5
                        StatisticsChartControl9.Chart1.Series("Series" & i).Points(j).MarkerColor = Color.Crimson
                    End If
                    X = j
                Next
            Next

            If Not 計測ToolStripMenuItem.Checked Then

                For k = 1 To 32
                    StatisticsChartControl10.Chart1.Series("Series" & k).Points.Clear()
                    StatisticsChartControl10.Chart1.Series("Series" & k).MarkerStyle = MarkerStyle.Circle
                    StatisticsChartControl10.Chart1.Series("Series" & k).MarkerSize = 1
                Next

            End If

            n2 = ModuleNumber * 8
            For i = 1 To n2
                ' Values come from RiseTime.
                For j = ChartCount To RiseTime(i).Count - 1
                    StatisticsChartControl10.Chart1.Series("Series" & i).Points.Add(RiseTime(i).Item(j))
                    If ShotNGJudge(j) = "NG" Then
                        StatisticsChartControl10.Chart1.Series("Series" & i).MarkerStyle = MarkerStyle.Circle
                        StatisticsChartControl10.Chart1.Series("Series" & i).Points(j).MarkerSize = 5
                        StatisticsChartControl10.Chart1.Series("Series" & i).Points(j).MarkerColor = Color.Crimson
                    End If
                    X = j
                Next
            Next

            If Not 計測ToolStripMenuItem.Checked Then

                For k = 1 To 32
                    StatisticsChartControl11.Chart1.Series("Series" & k).Points.Clear()
                    StatisticsChartControl11.Chart1.Series("Series" & k).MarkerStyle = MarkerStyle.Circle
                    StatisticsChartControl11.Chart1.Series("Series" & k).MarkerSize = 1
                Next

            End If

            n2 = ModuleNumber * 8
            For i = 1 To n2
                ' Values come from Falltime, the last per-channel list before the single-series
                ' Interval chart.
                For j = ChartCount To Falltime(i).Count - 1
                    StatisticsChartControl11.Chart1.Series("Series" & i).Points.Add(Falltime(i).Item(j))
                    If ShotNGJudge(j) = "NG" Then
                        StatisticsChartControl11.Chart1.Series("Series" & i).MarkerStyle = MarkerStyle.Circle
                        StatisticsChartControl11.Chart1.Series("Series" & i).Points(j).MarkerSize = 5
                        StatisticsChartControl11.Chart1.Series("Series" & i).Points(j).MarkerColor = Color.Crimson
                    End If
                    X = j
                Next
            Next

            ' The Interval chart has one series, gets no NG markers and ignores the 計測 menu item;
            ' because it runs last, its final j usually sets X.
            For j = ChartCount To Interval.Count - 1
                ' The series is cleared only when the loop starts at index 0, that is when
                ' ChartCount was 0 and Interval has at least one entry, so a fresh start drops old
                ' points.
                If j = 0 Then
                    StatisticsChartControl12.Chart1.Series("Series1").Points.Clear()
                End If

                StatisticsChartControl12.Chart1.Series("Series1").Points.Add(Interval.Item(j))
                X = j

            Next

            ' X ends as the last index added by the final loop that ran, normally the Interval
            ' loop, so all lists must grow in step. If no loop adds anything, X stays at
            ' ChartCount - 1 and ChartCount is unchanged. Example: ChartCount 10 and 15
            ' entries give j from 10 to 14, X 14 and ChartCount 15.
            ChartCount = X + 1

            ' Setting Position to ChartCount minus the view size puts the newest point at the
            ' right edge: ChartCount 250 and Size 100 give Position 150, showing shots 150 to 250;
            ' when ChartCount is below Size the result is negative.
            StatisticsChartControl1.Chart1.ChartAreas(0).AxisX.ScaleView.Position = ChartCount - StatisticsChartControl1.Chart1.ChartAreas(0).AxisX.ScaleView.Size
            StatisticsChartControl2.Chart1.ChartAreas(0).AxisX.ScaleView.Position = ChartCount - StatisticsChartControl2.Chart1.ChartAreas(0).AxisX.ScaleView.Size
            StatisticsChartControl3.Chart1.ChartAreas(0).AxisX.ScaleView.Position = ChartCount - StatisticsChartControl3.Chart1.ChartAreas(0).AxisX.ScaleView.Size
            StatisticsChartControl4.Chart1.ChartAreas(0).AxisX.ScaleView.Position = ChartCount - StatisticsChartControl4.Chart1.ChartAreas(0).AxisX.ScaleView.Size
            StatisticsChartControl5.Chart1.ChartAreas(0).AxisX.ScaleView.Position = ChartCount - StatisticsChartControl5.Chart1.ChartAreas(0).AxisX.ScaleView.Size
            StatisticsChartControl6.Chart1.ChartAreas(0).AxisX.ScaleView.Position = ChartCount - StatisticsChartControl6.Chart1.ChartAreas(0).AxisX.ScaleView.Size
            StatisticsChartControl7.Chart1.ChartAreas(0).AxisX.ScaleView.Position = ChartCount - StatisticsChartControl7.Chart1.ChartAreas(0).AxisX.ScaleView.Size
            StatisticsChartControl8.Chart1.ChartAreas(0).AxisX.ScaleView.Position = ChartCount - StatisticsChartControl8.Chart1.ChartAreas(0).AxisX.ScaleView.Size
            StatisticsChartControl9.Chart1.ChartAreas(0).AxisX.ScaleView.Position = ChartCount - StatisticsChartControl9.Chart1.ChartAreas(0).AxisX.ScaleView.Size
            StatisticsChartControl10.Chart1.ChartAreas(0).AxisX.ScaleView.Position = ChartCount - StatisticsChartControl10.Chart1.ChartAreas(0).AxisX.ScaleView.Size
            StatisticsChartControl11.Chart1.ChartAreas(0).AxisX.ScaleView.Position = ChartCount - StatisticsChartControl11.Chart1.ChartAreas(0).AxisX.ScaleView.Size
            ' Same scrolling for the Interval chart, using its own view size, so charts with
            ' different sizes each end at the newest shot.
            StatisticsChartControl12.Chart1.ChartAreas(0).AxisX.ScaleView.Position = ChartCount - StatisticsChartControl12.Chart1.ChartAreas(0).AxisX.ScaleView.Size

            ' A result of 0 means that nothing was added from an empty start, and 1 that only
            ' one shot exists. Both cases show the no-data message instead of building the table.
            If ChartCount > 1 Then
                ' TableUpdate runs after ChartCount and every chart have been updated, so it sees
                ' the new cursor value.
                TableUpdate()
            Else
                ' The message puts FileName between two resource strings, with a third resource
                ' string on the next line.
                MsgBox(My.Resources.String7 & FileName & My.Resources.String8 & vbCrLf & _
                       My.Resources.String9)
                FileName = "" 'データが存在しない場合に大きな処理をせぬよう名前を消す
            End If
        End If

        ' Runs whether or not anything was drawn, so a later call does more work only after
        ' LineCount grows again.
        LineUpdateCount = LineCount

    End Sub

End Class
