' Draws an upper and a lower limit line on each of twelve statistics charts, using values held in
' application settings. ChartUpdateLine first copies the twelve upper and twelve lower settings
' into the shared MemoryLine array of ArrayLists, with one list per limit and every entry in a
' list set to the same value. It then gives series Series33 (upper) and Series34 (lower) on every
' chart the configured width and colour, empties them, and appends one point per pass, so a
' non-zero limit becomes a flat run of equal points. MemoryLine and ChartCount belong to the
' Statistics class. MemoryLine needs at least 35 slots, and each chart needs both named series
' before this runs, or the indexing fails.
Option Compare Text

Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Drawing
Imports System.Data.OleDb


Partial Public Class Statistics
    Inherits System.Windows.Forms.Form


#Region "閾値線描画"

    ''' <summary>
    ''' Rebuilds both limit series on all twelve charts from the current settings every time it is
    ''' called. It takes no arguments, reads My.Settings directly and returns nothing, so its whole
    ''' effect is on MemoryLine and on the chart series.
    ''' </summary>
    Sub ChartUpdateLine()

        '加载线的值
        Dim line1, line2, line3, line4, line5, line6, line7, line8 As Double '上限线1-8
        Dim line9, line10, line11, line12, downline1, downline2, downline3, downline4 As Double '上限线9-12 下限线1-8
        Dim downline5, downline6, downline7, downline8, downline9, downline10, downline11, downline12 As Double '下限线9-12

        ' Chart N's upper line always comes from memoryuplineN; the slot in MemoryLine that
        ' carries it is not N - 1 for charts 8-12, as the fill loop below shows.
        line1 = My.Settings.memoryupline1
        line2 = My.Settings.memoryupline2
        line3 = My.Settings.memoryupline3
        line4 = My.Settings.memoryupline4
        line5 = My.Settings.memoryupline5
        line6 = My.Settings.memoryupline6
        line7 = My.Settings.memoryupline7
        line8 = My.Settings.memoryupline8
        line9 = My.Settings.memoryupline9
        line10 = My.Settings.memoryupline10
        line11 = My.Settings.memoryupline11
        line12 = My.Settings.memoryupline12
        ' Chart N's lower line likewise comes from memorydownlineN.
        downline1 = My.Settings.memorydownline1
        downline2 = My.Settings.memorydownline2
        downline3 = My.Settings.memorydownline3
        downline4 = My.Settings.memorydownline4
        downline5 = My.Settings.memorydownline5
        downline6 = My.Settings.memorydownline6
        downline7 = My.Settings.memorydownline7
        downline8 = My.Settings.memorydownline8
        downline9 = My.Settings.memorydownline9
        downline10 = My.Settings.memorydownline10
        downline11 = My.Settings.memorydownline11
        downline12 = My.Settings.memorydownline12


        ' One counter serves both loops. The fill loop runs it up to ChartCount and the drawing
        ' loop restarts it at 0.
        Dim i As Integer
        '生成内存数组行
        For i = 0 To 34
            ' New lists replace any left from an earlier call, so entries do not build up over
            ' repeated calls. Slots 24-34 are reset to empty lists as well, but nothing in this
            ' method fills them.
            MemoryLine(i) = New ArrayList
        Next


        '生成内存数组列
        For i = 0 To ChartCount
            ' The inclusive bound gives each list ChartCount + 1 identical entries. With
            ' ChartCount = 50 that is 51 entries at indexes 0-50, while the drawing loop reads
            ' only 0-49. A negative ChartCount leaves every list empty, and the drawing loop then
            ' does not run either. Upper limits 1-7 go to slots 0-6 in order.
            MemoryLine(0).Add(line1)
            MemoryLine(1).Add(line2)
            MemoryLine(2).Add(line3)
            MemoryLine(3).Add(line4)
            MemoryLine(4).Add(line5)
            MemoryLine(5).Add(line6)
            MemoryLine(6).Add(line7)
            ' From limit 8 on, the layout switches to interleaved pairs. Upper limits 8-12 take
            ' the even slots 14, 16, 18, 20 and 22, and each lower partner sits in the next odd
            ' slot. For example, chart 9 uses slot 16 for its upper line and slot 17 for its lower
            ' line.
            MemoryLine(14).Add(line8)
            MemoryLine(16).Add(line9)
            MemoryLine(18).Add(line10)
            MemoryLine(20).Add(line11)
            MemoryLine(22).Add(line12)

            ' Lower limits 1-7 fill slots 7-13, so for charts 1-7 the lower slot is the upper slot
            ' plus 7. For example, chart 3 uses slot 2 for its upper line and slot 9 for its lower
            ' line.
            MemoryLine(7).Add(downline1)
            MemoryLine(8).Add(downline2)
            MemoryLine(9).Add(downline3)
            MemoryLine(10).Add(downline4)
            MemoryLine(11).Add(downline5)
            MemoryLine(12).Add(downline6)
            MemoryLine(13).Add(downline7)
            ' Lower limits 8-12 take the odd slots 15-23, each right after its chart's upper slot.
            MemoryLine(15).Add(downline8)
            MemoryLine(17).Add(downline9)
            MemoryLine(19).Add(downline10)
            MemoryLine(21).Add(downline11)
            MemoryLine(23).Add(downline12)

        Next


        '设置线宽，颜色
        '33、34 与通道线1-32区分
        For i = 0 To ChartCount - 1

            ' Width and colour do not depend on i, so every pass writes the same values and the
            ' result equals setting them once. If ChartCount is below 1 the loop body never runs,
            ' so styling is not applied and points from an earlier call stay on the charts.
            StatisticsChartControl1.Chart1.Series("Series" & 33).BorderWidth = My.Settings.memorylinewidth
            StatisticsChartControl2.Chart1.Series("Series" & 33).BorderWidth = My.Settings.memorylinewidth
            StatisticsChartControl3.Chart1.Series("Series" & 33).BorderWidth = My.Settings.memorylinewidth
            StatisticsChartControl4.Chart1.Series("Series" & 33).BorderWidth = My.Settings.memorylinewidth
            StatisticsChartControl5.Chart1.Series("Series" & 33).BorderWidth = My.Settings.memorylinewidth
            StatisticsChartControl6.Chart1.Series("Series" & 33).BorderWidth = My.Settings.memorylinewidth
            StatisticsChartControl7.Chart1.Series("Series" & 33).BorderWidth = My.Settings.memorylinewidth
            StatisticsChartControl8.Chart1.Series("Series" & 33).BorderWidth = My.Settings.memorylinewidth
            StatisticsChartControl9.Chart1.Series("Series" & 33).BorderWidth = My.Settings.memorylinewidth
            StatisticsChartControl10.Chart1.Series("Series" & 33).BorderWidth = My.Settings.memorylinewidth
            StatisticsChartControl11.Chart1.Series("Series" & 33).BorderWidth = My.Settings.memorylinewidth
            StatisticsChartControl12.Chart1.Series("Series" & 33).BorderWidth = My.Settings.memorylinewidth
            ' The single memorylinewidth setting governs the lower line as well, so both limit
            ' lines on all twelve charts share one width.
            StatisticsChartControl1.Chart1.Series("Series" & 34).BorderWidth = My.Settings.memorylinewidth
            StatisticsChartControl2.Chart1.Series("Series" & 34).BorderWidth = My.Settings.memorylinewidth
            StatisticsChartControl3.Chart1.Series("Series" & 34).BorderWidth = My.Settings.memorylinewidth
            StatisticsChartControl4.Chart1.Series("Series" & 34).BorderWidth = My.Settings.memorylinewidth
            StatisticsChartControl5.Chart1.Series("Series" & 34).BorderWidth = My.Settings.memorylinewidth
            StatisticsChartControl6.Chart1.Series("Series" & 34).BorderWidth = My.Settings.memorylinewidth
            StatisticsChartControl7.Chart1.Series("Series" & 34).BorderWidth = My.Settings.memorylinewidth
            StatisticsChartControl8.Chart1.Series("Series" & 34).BorderWidth = My.Settings.memorylinewidth
            StatisticsChartControl9.Chart1.Series("Series" & 34).BorderWidth = My.Settings.memorylinewidth
            StatisticsChartControl10.Chart1.Series("Series" & 34).BorderWidth = My.Settings.memorylinewidth
            StatisticsChartControl11.Chart1.Series("Series" & 34).BorderWidth = My.Settings.memorylinewidth
            StatisticsChartControl12.Chart1.Series("Series" & 34).BorderWidth = My.Settings.memorylinewidth

            ' memorylinecolor1 picks the upper line colour: 1 gives red, 2 blue and 3 black. Any
            ' other value matches none of the three tests and leaves Series33 with whatever colour
            ' it already had.
            If My.Settings.memorylinecolor1 = 1 Then
                StatisticsChartControl1.Chart1.Series("Series" & 33).Color = Color.Red
                StatisticsChartControl2.Chart1.Series("Series" & 33).Color = Color.Red
                StatisticsChartControl3.Chart1.Series("Series" & 33).Color = Color.Red
                StatisticsChartControl4.Chart1.Series("Series" & 33).Color = Color.Red
                StatisticsChartControl5.Chart1.Series("Series" & 33).Color = Color.Red
                StatisticsChartControl6.Chart1.Series("Series" & 33).Color = Color.Red
                StatisticsChartControl7.Chart1.Series("Series" & 33).Color = Color.Red
                StatisticsChartControl8.Chart1.Series("Series" & 33).Color = Color.Red
                StatisticsChartControl9.Chart1.Series("Series" & 33).Color = Color.Red
                StatisticsChartControl10.Chart1.Series("Series" & 33).Color = Color.Red
                StatisticsChartControl11.Chart1.Series("Series" & 33).Color = Color.Red
                StatisticsChartControl12.Chart1.Series("Series" & 33).Color = Color.Red

            End If
            ' Blue for the upper line when memorylinecolor1 is 2. The three tests are separate
            ' Ifs, but the same setting cannot equal two values, so at most one of them applies.
            If My.Settings.memorylinecolor1 = 2 Then
                StatisticsChartControl1.Chart1.Series("Series" & 33).Color = Color.Blue
                StatisticsChartControl2.Chart1.Series("Series" & 33).Color = Color.Blue
                StatisticsChartControl3.Chart1.Series("Series" & 33).Color = Color.Blue
                StatisticsChartControl4.Chart1.Series("Series" & 33).Color = Color.Blue
                StatisticsChartControl5.Chart1.Series("Series" & 33).Color = Color.Blue
                StatisticsChartControl6.Chart1.Series("Series" & 33).Color = Color.Blue
                StatisticsChartControl7.Chart1.Series("Series" & 33).Color = Color.Blue
                StatisticsChartControl8.Chart1.Series("Series" & 33).Color = Color.Blue
                StatisticsChartControl9.Chart1.Series("Series" & 33).Color = Color.Blue
                StatisticsChartControl10.Chart1.Series("Series" & 33).Color = Color.Blue
                StatisticsChartControl11.Chart1.Series("Series" & 33).Color = Color.Blue
                StatisticsChartControl12.Chart1.Series("Series" & 33).Color = Color.Blue

            End If
            ' Black for the upper line when memorylinecolor1 is 3.
            If My.Settings.memorylinecolor1 = 3 Then
                StatisticsChartControl1.Chart1.Series("Series" & 33).Color = Color.Black
                StatisticsChartControl2.Chart1.Series("Series" & 33).Color = Color.Black
                StatisticsChartControl3.Chart1.Series("Series" & 33).Color = Color.Black
                StatisticsChartControl4.Chart1.Series("Series" & 33).Color = Color.Black
                StatisticsChartControl5.Chart1.Series("Series" & 33).Color = Color.Black
                StatisticsChartControl6.Chart1.Series("Series" & 33).Color = Color.Black
                StatisticsChartControl7.Chart1.Series("Series" & 33).Color = Color.Black
                StatisticsChartControl8.Chart1.Series("Series" & 33).Color = Color.Black
                StatisticsChartControl9.Chart1.Series("Series" & 33).Color = Color.Black
                StatisticsChartControl10.Chart1.Series("Series" & 33).Color = Color.Black
                StatisticsChartControl11.Chart1.Series("Series" & 33).Color = Color.Black
                StatisticsChartControl12.Chart1.Series("Series" & 33).Color = Color.Black

            End If

            ' memorylinecolor2 chooses the lower line colour with the same 1/2/3 codes. It is
            ' independent of the upper line's colour, so both lines may end up the same colour.
            If My.Settings.memorylinecolor2 = 1 Then
                StatisticsChartControl1.Chart1.Series("Series" & 34).Color = Color.Red
                StatisticsChartControl2.Chart1.Series("Series" & 34).Color = Color.Red
                StatisticsChartControl3.Chart1.Series("Series" & 34).Color = Color.Red
                StatisticsChartControl4.Chart1.Series("Series" & 34).Color = Color.Red
                StatisticsChartControl5.Chart1.Series("Series" & 34).Color = Color.Red
                StatisticsChartControl6.Chart1.Series("Series" & 34).Color = Color.Red
                StatisticsChartControl7.Chart1.Series("Series" & 34).Color = Color.Red
                StatisticsChartControl8.Chart1.Series("Series" & 34).Color = Color.Red
                StatisticsChartControl9.Chart1.Series("Series" & 34).Color = Color.Red
                StatisticsChartControl10.Chart1.Series("Series" & 34).Color = Color.Red
                StatisticsChartControl11.Chart1.Series("Series" & 34).Color = Color.Red
                StatisticsChartControl12.Chart1.Series("Series" & 34).Color = Color.Red

            End If
            If My.Settings.memorylinecolor2 = 2 Then
                StatisticsChartControl1.Chart1.Series("Series" & 34).Color = Color.Blue
                StatisticsChartControl2.Chart1.Series("Series" & 34).Color = Color.Blue
                StatisticsChartControl3.Chart1.Series("Series" & 34).Color = Color.Blue
                StatisticsChartControl4.Chart1.Series("Series" & 34).Color = Color.Blue
                StatisticsChartControl5.Chart1.Series("Series" & 34).Color = Color.Blue
                StatisticsChartControl6.Chart1.Series("Series" & 34).Color = Color.Blue
                StatisticsChartControl7.Chart1.Series("Series" & 34).Color = Color.Blue
                StatisticsChartControl8.Chart1.Series("Series" & 34).Color = Color.Blue
                StatisticsChartControl9.Chart1.Series("Series" & 34).Color = Color.Blue
                StatisticsChartControl10.Chart1.Series("Series" & 34).Color = Color.Blue
                StatisticsChartControl11.Chart1.Series("Series" & 34).Color = Color.Blue
                StatisticsChartControl12.Chart1.Series("Series" & 34).Color = Color.Blue

            End If
            ' Black for the lower line when memorylinecolor2 is 3; other values leave Series34's
            ' colour unchanged.
            If My.Settings.memorylinecolor2 = 3 Then
                StatisticsChartControl1.Chart1.Series("Series" & 34).Color = Color.Black
                StatisticsChartControl2.Chart1.Series("Series" & 34).Color = Color.Black
                StatisticsChartControl3.Chart1.Series("Series" & 34).Color = Color.Black
                StatisticsChartControl4.Chart1.Series("Series" & 34).Color = Color.Black
                StatisticsChartControl5.Chart1.Series("Series" & 34).Color = Color.Black
                StatisticsChartControl6.Chart1.Series("Series" & 34).Color = Color.Black
                StatisticsChartControl7.Chart1.Series("Series" & 34).Color = Color.Black
                StatisticsChartControl8.Chart1.Series("Series" & 34).Color = Color.Black
                StatisticsChartControl9.Chart1.Series("Series" & 34).Color = Color.Black
                StatisticsChartControl10.Chart1.Series("Series" & 34).Color = Color.Black
                StatisticsChartControl11.Chart1.Series("Series" & 34).Color = Color.Black
                StatisticsChartControl12.Chart1.Series("Series" & 34).Color = Color.Black

            End If


            '清空所有画过的点
            If i = 0 Then
                ' The clear happens only on the first pass, to drop points left by an earlier
                ' call. Clearing on later passes would wipe the line built so far.
                StatisticsChartControl1.Chart1.Series("Series" & 33).Points.Clear()
            End If
            If i = 0 Then
                StatisticsChartControl2.Chart1.Series("Series" & 33).Points.Clear()
            End If
            If i = 0 Then
                StatisticsChartControl3.Chart1.Series("Series" & 33).Points.Clear()
            End If
            If i = 0 Then
                StatisticsChartControl4.Chart1.Series("Series" & 33).Points.Clear()
            End If
            If i = 0 Then
                StatisticsChartControl5.Chart1.Series("Series" & 33).Points.Clear()
            End If
            If i = 0 Then
                StatisticsChartControl6.Chart1.Series("Series" & 33).Points.Clear()
            End If
            If i = 0 Then
                StatisticsChartControl7.Chart1.Series("Series" & 33).Points.Clear()
            End If
            If i = 0 Then
                StatisticsChartControl8.Chart1.Series("Series" & 33).Points.Clear()
            End If
            If i = 0 Then
                StatisticsChartControl9.Chart1.Series("Series" & 33).Points.Clear()
            End If
            If i = 0 Then
                StatisticsChartControl10.Chart1.Series("Series" & 33).Points.Clear()
            End If
            If i = 0 Then
                StatisticsChartControl11.Chart1.Series("Series" & 33).Points.Clear()
            End If
            If i = 0 Then
                StatisticsChartControl12.Chart1.Series("Series" & 33).Points.Clear()
            End If
            ' Series34 is emptied the same way, once, on the first pass.
            If i = 0 Then
                StatisticsChartControl1.Chart1.Series("Series" & 34).Points.Clear()
            End If
            If i = 0 Then
                StatisticsChartControl2.Chart1.Series("Series" & 34).Points.Clear()
            End If
            If i = 0 Then
                StatisticsChartControl3.Chart1.Series("Series" & 34).Points.Clear()
            End If
            If i = 0 Then
                StatisticsChartControl4.Chart1.Series("Series" & 34).Points.Clear()
            End If
            If i = 0 Then
                StatisticsChartControl5.Chart1.Series("Series" & 34).Points.Clear()
            End If
            If i = 0 Then
                StatisticsChartControl6.Chart1.Series("Series" & 34).Points.Clear()
            End If
            If i = 0 Then
                StatisticsChartControl7.Chart1.Series("Series" & 34).Points.Clear()
            End If
            If i = 0 Then
                StatisticsChartControl8.Chart1.Series("Series" & 34).Points.Clear()
            End If
            If i = 0 Then
                StatisticsChartControl9.Chart1.Series("Series" & 34).Points.Clear()
            End If
            If i = 0 Then
                StatisticsChartControl10.Chart1.Series("Series" & 34).Points.Clear()
            End If
            If i = 0 Then
                StatisticsChartControl11.Chart1.Series("Series" & 34).Points.Clear()
            End If
            If i = 0 Then
                StatisticsChartControl12.Chart1.Series("Series" & 34).Points.Clear()
            End If

            '画设置值的线 
            'Series33 为上线
            If MemoryLine(0).Item(i) = 0 Then
                ' A limit of 0 clears its series on every pass, just before the next point is
                ' added. After the loop the series therefore holds a single point at 0 rather than
                ' a line across the chart. A non-zero limit skips this step and keeps adding
                ' points.
                StatisticsChartControl1.Chart1.Series("Series" & 33).Points.Clear()
            End If
            If MemoryLine(1).Item(i) = 0 Then
                StatisticsChartControl2.Chart1.Series("Series" & 33).Points.Clear()
            End If
            If MemoryLine(2).Item(i) = 0 Then
                StatisticsChartControl3.Chart1.Series("Series" & 33).Points.Clear()
            End If
            If MemoryLine(3).Item(i) = 0 Then
                StatisticsChartControl4.Chart1.Series("Series" & 33).Points.Clear()
            End If
            If MemoryLine(4).Item(i) = 0 Then
                StatisticsChartControl5.Chart1.Series("Series" & 33).Points.Clear()
            End If
            If MemoryLine(5).Item(i) = 0 Then
                StatisticsChartControl6.Chart1.Series("Series" & 33).Points.Clear()
            End If
            If MemoryLine(6).Item(i) = 0 Then
                StatisticsChartControl7.Chart1.Series("Series" & 33).Points.Clear()
            End If
            ' Charts 8-12 read their upper limit from the even slots 14-22, matching the
            ' interleaved layout built in the fill loop.
            If MemoryLine(14).Item(i) = 0 Then
                StatisticsChartControl8.Chart1.Series("Series" & 33).Points.Clear()
            End If
            If MemoryLine(16).Item(i) = 0 Then
                StatisticsChartControl9.Chart1.Series("Series" & 33).Points.Clear()
            End If
            If MemoryLine(18).Item(i) = 0 Then
                StatisticsChartControl10.Chart1.Series("Series" & 33).Points.Clear()
            End If
            If MemoryLine(20).Item(i) = 0 Then
                StatisticsChartControl11.Chart1.Series("Series" & 33).Points.Clear()
            End If
            If MemoryLine(22).Item(i) = 0 Then
                StatisticsChartControl12.Chart1.Series("Series" & 33).Points.Clear()
            End If
            ' Series34为下线
            If MemoryLine(7).Item(i) = 0 Then
                ' The zero rule also applies to lower lines: a lower limit of 0 leaves Series34
                ' with one point at 0 after the loop.
                StatisticsChartControl1.Chart1.Series("Series" & 34).Points.Clear()
            End If
            If MemoryLine(8).Item(i) = 0 Then
                StatisticsChartControl2.Chart1.Series("Series" & 34).Points.Clear()
            End If
            If MemoryLine(9).Item(i) = 0 Then
                StatisticsChartControl3.Chart1.Series("Series" & 34).Points.Clear()
            End If
            If MemoryLine(10).Item(i) = 0 Then
                StatisticsChartControl4.Chart1.Series("Series" & 34).Points.Clear()
            End If
            If MemoryLine(11).Item(i) = 0 Then
                StatisticsChartControl5.Chart1.Series("Series" & 34).Points.Clear()
            End If
            If MemoryLine(12).Item(i) = 0 Then
                StatisticsChartControl6.Chart1.Series("Series" & 34).Points.Clear()
            End If
            If MemoryLine(13).Item(i) = 0 Then
                StatisticsChartControl7.Chart1.Series("Series" & 34).Points.Clear()
            End If
            ' Charts 8-12 read their lower limit from the odd slots 15-23.
            If MemoryLine(15).Item(i) = 0 Then
                StatisticsChartControl8.Chart1.Series("Series" & 34).Points.Clear()
            End If
            If MemoryLine(17).Item(i) = 0 Then
                StatisticsChartControl9.Chart1.Series("Series" & 34).Points.Clear()
            End If
            If MemoryLine(19).Item(i) = 0 Then
                StatisticsChartControl10.Chart1.Series("Series" & 34).Points.Clear()
            End If
            If MemoryLine(21).Item(i) = 0 Then
                StatisticsChartControl11.Chart1.Series("Series" & 34).Points.Clear()
            End If
            If MemoryLine(23).Item(i) = 0 Then
                StatisticsChartControl12.Chart1.Series("Series" & 34).Points.Clear()
            End If

            ' Each pass appends one point to every upper series, with the limit as its Y value.
            ' After ChartCount passes a non-zero limit is drawn as ChartCount equal points, a
            ' horizontal line at that level. For example, with ChartCount = 50 and memoryupline1 =
            ' 12.5, chart 1's Series33 ends with 50 points at 12.5.
            StatisticsChartControl1.Chart1.Series("Series" & 33).Points.Add(MemoryLine(0).Item(i))
            StatisticsChartControl2.Chart1.Series("Series" & 33).Points.Add(MemoryLine(1).Item(i))
            StatisticsChartControl3.Chart1.Series("Series" & 33).Points.Add(MemoryLine(2).Item(i))
            StatisticsChartControl4.Chart1.Series("Series" & 33).Points.Add(MemoryLine(3).Item(i))
            StatisticsChartControl5.Chart1.Series("Series" & 33).Points.Add(MemoryLine(4).Item(i))
            StatisticsChartControl6.Chart1.Series("Series" & 33).Points.Add(MemoryLine(5).Item(i))
            StatisticsChartControl7.Chart1.Series("Series" & 33).Points.Add(MemoryLine(6).Item(i))
            ' Chart 8's upper points come from slot 14, not slot 7, because slot 7 holds chart 1's
            ' lower limit.
            StatisticsChartControl8.Chart1.Series("Series" & 33).Points.Add(MemoryLine(14).Item(i))
            StatisticsChartControl9.Chart1.Series("Series" & 33).Points.Add(MemoryLine(16).Item(i))
            StatisticsChartControl10.Chart1.Series("Series" & 33).Points.Add(MemoryLine(18).Item(i))
            StatisticsChartControl11.Chart1.Series("Series" & 33).Points.Add(MemoryLine(20).Item(i))
            StatisticsChartControl12.Chart1.Series("Series" & 33).Points.Add(MemoryLine(22).Item(i))
            ' The lower series are filled the same way, one point per pass per chart. With a lower
            ' limit of 3 and ChartCount = 50, chart 1's Series34 ends with 50 points at 3.
            StatisticsChartControl1.Chart1.Series("Series" & 34).Points.Add(MemoryLine(7).Item(i))
            StatisticsChartControl2.Chart1.Series("Series" & 34).Points.Add(MemoryLine(8).Item(i))
            StatisticsChartControl3.Chart1.Series("Series" & 34).Points.Add(MemoryLine(9).Item(i))
            StatisticsChartControl4.Chart1.Series("Series" & 34).Points.Add(MemoryLine(10).Item(i))
            StatisticsChartControl5.Chart1.Series("Series" & 34).Points.Add(MemoryLine(11).Item(i))
            StatisticsChartControl6.Chart1.Series("Series" & 34).Points.Add(MemoryLine(12).Item(i))
            StatisticsChartControl7.Chart1.Series("Series" & 34).Points.Add(MemoryLine(13).Item(i))
            ' Chart 8's lower points come from slot 15, the odd slot paired with its upper slot
            ' 14.
            StatisticsChartControl8.Chart1.Series("Series" & 34).Points.Add(MemoryLine(15).Item(i))
            StatisticsChartControl9.Chart1.Series("Series" & 34).Points.Add(MemoryLine(17).Item(i))
            StatisticsChartControl10.Chart1.Series("Series" & 34).Points.Add(MemoryLine(19).Item(i))
            StatisticsChartControl11.Chart1.Series("Series" & 34).Points.Add(MemoryLine(21).Item(i))
            ' Chart 12's lower line uses slot 23, the highest slot this method fills.
            StatisticsChartControl12.Chart1.Series("Series" & 34).Points.Add(MemoryLine(23).Item(i))

        Next

    End Sub

#End Region

End Class
