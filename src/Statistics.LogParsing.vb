' Loads a comma-separated measurement log into the per-channel ArrayList series of the Statistics
' form and hands those series to the chart controls. A header line containing "DateTime" is
' scanned first to count how many columns belong to each measurement kind. Each later data line is
' then split, and its columns from the eighth onward are dealt out in sequence into those kinds.
' The trend menu handler resets every series and counter, opens the chosen file, and calls ReadSr
' and the chart updates. Option Compare Text makes the Like tests below case-insensitive.
Option Compare Text

Imports System
Imports System.IO
Imports System.Windows.Forms


Partial Public Class Statistics
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Handles one log line: header lines only update the CH_ counters and CH_MaxcountLog, while
    ''' data lines append to the shared series lists using those counters. The header must therefore
    ''' be processed before any data line of the same file.
    ''' </summary>
    Private Sub DataLineRead(ByVal line As String)
        Dim linedata() As String = Nothing
        Dim i As Integer
        Dim linedatacount As Integer
        Dim Integercountvalue As Integer
        ' Per-kind cursors for this line only, each starting at 1, so channel slot 0 of every
        ' series array is never filled here.
        Dim IntegerpeakInt As Integer = 1
        Dim IntegerpeakTime As Integer = 1
        Dim IntegerIntegCount As Integer = 1
        Dim IntegerIntegPeakCount As Integer = 1
        Dim IntegerSectionAveCount As Integer = 1
        Dim IntegerSectionInt1 As Integer = 1
        Dim IntegerSectionInt2 As Integer = 1
        Dim IntegerpointMoni As Integer = 1
        Dim IntegerIniMoni As Integer = 1
        Dim IntegerRisingtimeCount As Integer = 1
        Dim IntegerFallingtimeCount As Integer = 1

        ' Any line with "DateTime" anywhere in it, in any letter case, is treated as the column
        ' header.
        If line Like "*DateTime*" Then

            '読飛ばし
            Dim templinedata() As String = Split(line, ",")
            For i = 0 To templinedata.Length - 1
                Dim datavalue As String = templinedata(i)
                If Trim(datavalue) = "" Then
                    datavalue = "0"
                End If

                ' CH_maxcount is zeroed for every field, so it only holds the count of the kind
                ' matched by the current field.
                CH_maxcount = 0
                If datavalue Like "*error" Then
                    CH_errorcount = CH_errorcount + 1
                ElseIf datavalue Like "*peak_integral" Then
                    CH_peak_integralcount = CH_peak_integralcount + 1
                    CH_maxcount = CH_peak_integralcount
                ElseIf datavalue Like "*peak_time" Then
                    CH_peak_timecount = CH_peak_timecount + 1
                    CH_maxcount = CH_peak_timecount
                ElseIf datavalue Like "*section_average" Then
                    CH_section_averagecount = CH_section_averagecount + 1
                    CH_maxcount = CH_section_averagecount
                ElseIf datavalue Like "*section_integral" Then
                    ' Plain "section_integral" and "section_integral_1" both raise the same
                    ' counter, so either header form fills SectionInteg1.
                    CH_section_integral1count = CH_section_integral1count + 1
                    CH_maxcount = CH_section_integral1count
                ElseIf datavalue Like "*section_integral_1" Then
                    CH_section_integral1count = CH_section_integral1count + 1
                    CH_maxcount = CH_section_integral1count
                ElseIf datavalue Like "*section_integral_2" Then
                    CH_section_integral2count = CH_section_integral2count + 1
                    CH_maxcount = CH_section_integral2count
                ElseIf datavalue Like "*integral" Then
                    CH_integralcount = CH_integralcount + 1
                    CH_maxcount = CH_integralcount
                ElseIf datavalue Like "*peak" Then
                    CH_peakcount = CH_peakcount + 1
                    CH_maxcount = CH_peakcount
                ElseIf datavalue Like "*pointMonitor" Then
                    CH_pointMonitorcount = CH_pointMonitorcount + 1
                    CH_maxcount = CH_pointMonitorcount
                ElseIf datavalue Like "*eject_Monitor" Then
                    CH_eject_Monitorcount = CH_eject_Monitorcount + 1
                    CH_maxcount = CH_eject_Monitorcount
                ElseIf datavalue Like "*RisingTime" Then
                    CH_RisingTimecount = CH_RisingTimecount + 1
                    CH_maxcount = CH_RisingTimecount
                ElseIf datavalue Like "*FallingTime" Then
                    CH_FallingTimecount = CH_FallingTimecount + 1
                    CH_maxcount = CH_FallingTimecount

                Else
                    ' Unrecognised headings such as DateTime, Interval or ShotNo are skipped and
                    ' do not affect CH_MaxcountLog.
                    Continue For
                End If
                ' CH_MaxcountLog ends up as the largest channel count of any single kind, e.g. 12
                ' peak columns and 5 integral columns give 12.
                If CH_MaxcountLog < CH_maxcount Then
                    CH_MaxcountLog = CH_maxcount
                End If
            Next
            ' With Integercountvalue 0 and linedatacount left at 0, the column loop below does
            ' nothing for a header line.
            Integercountvalue = 0
        Else
            linedata = Split(line, ",")
            linedatacount = linedata.Length
            Integercountvalue = 1
            ' Picks the module count from CH_MaxcountLog in steps of 8 channels and only ever
            ' raises it: 9 to 16 gives 2, 17 to 24 gives 3, 25 to 32 gives 4, and 20 with
            ' ModuleNumber 1 yields 3.
            If CH_MaxcountLog <= 16 And CH_MaxcountLog > 8 And ModuleNumber <= 1 Then
                ModuleNumber = 2
            ElseIf CH_MaxcountLog <= 24 And CH_MaxcountLog > 16 And ModuleNumber <= 2 Then
                ModuleNumber = 3
            ElseIf CH_MaxcountLog <= 32 And CH_MaxcountLog > 24 And ModuleNumber <= 3 Then
                ModuleNumber = 4
            End If
        End If

        For i = 0 To linedatacount - 1
            If Integercountvalue <> 0 Then
                Dim datavalue As String = linedata(i)
                If Trim(datavalue) = "" Then
                    datavalue = "0"
                End If
                Select Case i
                    Case 0
                        '1列目 DateTime
                        Dim tempdatavalue As Date
                        ' A full date and time is stored as is; otherwise the field is taken as a
                        ' time without date or hour, and its first two characters must be digits
                        ' for CInt.
                        If Date.TryParse(datavalue, tempdatavalue) Then
                            DateTime.Add(CDate(datavalue))
                        Else
                            ' The prompt appears at most once per file; any answer other than Yes
                            ' clears FileName and drops the rest of this line.
                            If msgboxvisible Then
                                If MsgBox(My.Resources.String1 & vbCrLf & My.Resources.String2 & vbCrLf & My.Resources.String3 & vbCrLf & My.Resources.String4, MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
                                    FileName = ""
                                    Exit Sub
                                End If
                                msgboxvisible = False
                            End If
                            ' Rebuilds the hour from minute rollover, e.g. tempMM 59 followed by
                            ' "00:05" increments temphh, and the date part comes from FileNameDate
                            ' of the current file.
                            If CInt(datavalue.Substring(0, 2)) < tempMM Then temphh += 1 'Ver090106
                            DateTime.Add(CDate(FileNameDate(FileName) & " " & temphh & ":" & datavalue))
                            tempMM = CInt(datavalue.Substring(0, 2))
                        End If
                    Case 1
                        '2列目 Interval
                        Interval.Add(CDbl(datavalue))
                        ProcessInterval.Add(CDbl(datavalue))

                    Case 2
                        '3列目 ShotNo
                        ShotNo.Add(CInt(datavalue))
                        ProcessShotNo.Add(CInt(datavalue))
                    Case 3
                        '4列目 Shot判定 NG:
                        ShotNGJudge.Add(datavalue)
                    ' Columns 4 to 6 are ignored; every column from index 7 onward carries channel
                    ' values.
                    Case 7 To linedatacount
                        ' Values ending in "h" or equal to "-" are skipped without advancing any
                        ' cursor, so the next numeric value takes that slot.
                        If datavalue Like "*h" Or datavalue Like "-" Then
                            'Ver090209
                        Else
                            ' Values fill kinds in a fixed order, each up to its header count:
                            ' with 2 integral and 3 peak columns, columns 7 and 8 go to
                            ' IntegDat(1) and IntegDat(2), and columns 9 to 11 go to PkPrs(1) to
                            ' PkPrs(3). Values past all counts are dropped, and a non-numeric
                            ' value makes CDbl throw.
                            If IntegerIntegCount <= CH_integralcount Then
                                CHindexcount = IntegerIntegCount
                                IntegDat(CHindexcount).Add(CDbl(datavalue))
                                ' Only integral and peak values are also copied into the Process
                                ' series.
                                ProcessIntegDat(CHindexcount).Add(CDbl(datavalue))
                                IntegerIntegCount = IntegerIntegCount + 1
                            ElseIf IntegerpeakInt <= CH_peakcount Then

                                CHindexcount = IntegerpeakInt
                                PkPrs(IntegerpeakInt).Add(CDbl(datavalue))
                                ProcessPkPrs(CHindexcount).Add(CDbl(datavalue))
                                IntegerpeakInt = IntegerpeakInt + 1

                            ElseIf IntegerIntegPeakCount <= CH_peak_integralcount Then
                                CHindexcount = IntegerIntegPeakCount
                                IntegPkDat(CHindexcount).Add(CDbl(datavalue))

                                IntegerIntegPeakCount = IntegerIntegPeakCount + 1
                            ElseIf IntegerpeakTime <= CH_peak_timecount Then

                                CHindexcount = IntegerpeakTime
                                PkTime(IntegerpeakTime).Add(CDbl(datavalue))
                                IntegerpeakTime = IntegerpeakTime + 1
                            ElseIf IntegerSectionAveCount <= CH_section_averagecount Then
                                CHindexcount = IntegerSectionAveCount
                                SectionAve(CHindexcount).Add(CDbl(datavalue))
                                IntegerSectionAveCount = IntegerSectionAveCount + 1
                            ElseIf IntegerSectionInt1 <= CH_section_integral1count Then
                                CHindexcount = IntegerSectionInt1
                                SectionInteg1(CHindexcount).Add(CDbl(datavalue))
                                IntegerSectionInt1 = IntegerSectionInt1 + 1
                            ElseIf IntegerSectionInt2 <= CH_section_integral2count Then
                                CHindexcount = IntegerSectionInt2
                                SectionInteg2(CHindexcount).Add(CDbl(datavalue))
                                IntegerSectionInt2 = IntegerSectionInt2 + 1
                            ElseIf IntegerpointMoni <= CH_pointMonitorcount Then
                                CHindexcount = IntegerpointMoni
                                PointMoni(CHindexcount).Add(CDbl(datavalue))
                                IntegerpointMoni = IntegerpointMoni + 1
                            ElseIf IntegerIniMoni <= CH_eject_Monitorcount Then
                                CHindexcount = IntegerIniMoni
                                EjctDat(CHindexcount).Add(CDbl(datavalue))
                                IntegerIniMoni = IntegerIniMoni + 1
                            ElseIf IntegerRisingtimeCount <= CH_RisingTimecount Then
                                CHindexcount = IntegerRisingtimeCount
                                RiseTime(CHindexcount).Add(CDbl(datavalue))
                                IntegerRisingtimeCount = IntegerRisingtimeCount + 1
                            ElseIf IntegerFallingtimeCount <= CH_FallingTimecount Then
                                CHindexcount = IntegerFallingtimeCount
                                Falltime(CHindexcount).Add(CDbl(datavalue))
                                IntegerFallingtimeCount = IntegerFallingtimeCount + 1
                            End If
                        End If

                End Select

            End If
        Next

    End Sub


    Private Sub トレンドToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles トレンドToolStripMenuItem.Click

        'タイマーを停止する。
        Timer1.Enabled = False
        '統計は選択する。
        統計ToolStripMenuItem.Checked = True
        計測ToolStripMenuItem.Checked = False
        ProcessOperationmode = True
        ' ModuleNumber and CH_MaxcountLog are reset so that module detection in DataLineRead
        ' starts again from the new file's header.
        ModuleNumber = 1
        CH_MaxcountLog = 0
        Dim opnFileDlg As New OpenFileDialog

        opnFileDlg.FileName = ""
        If FileName = "" Then
            ' With no previous file, the dialog starts in MMS_DATA under the user profile;
            ' otherwise it starts in the last file's folder.
            opnFileDlg.InitialDirectory = Environment.GetEnvironmentVariable("USERPROFILE") & "\MMS_DATA"
        Else
            opnFileDlg.InitialDirectory = IO.Path.GetDirectoryName(FileName)
        End If
        opnFileDlg.Filter = My.Resources.String5
        opnFileDlg.FilterIndex = 1
        opnFileDlg.Title = My.Resources.String6
        opnFileDlg.RestoreDirectory = True
        opnFileDlg.CheckFileExists = True
        opnFileDlg.CheckPathExists = True

        If opnFileDlg.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Console.WriteLine(opnFileDlg.FileName)

            DateTime = New ArrayList
            Interval = New ArrayList
            ShotNo = New ArrayList
            ShotNGJudge = New ArrayList
            ProcessDateTime = New ArrayList
            ProcessInterval = New ArrayList
            ProcessShotNo = New ArrayList

            ' Indices 0 to 34 are recreated, so the channel indices produced from the header
            ' counts have to stay within 34.
            For i As Integer = 0 To 34 'Ver090204
                PkPrs(i) = New ArrayList
                PkTime(i) = New ArrayList
                TsecDat(i) = New ArrayList
                EjctDat(i) = New ArrayList
                IntegDat(i) = New ArrayList
                IntegPkDat(i) = New ArrayList
                SectionAve(i) = New ArrayList
                SectionInteg1(i) = New ArrayList
                SectionInteg2(i) = New ArrayList
                PointMoni(i) = New ArrayList
                EjectMoni(i) = New ArrayList
                RiseTime(i) = New ArrayList
                Falltime(i) = New ArrayList
                ProcessPkPrs(i) = New ArrayList
                ProcessIntegDat(i) = New ArrayList

            Next

            FileName = opnFileDlg.FileName

            If FileName <> "" Then
                '追記2012/09/28v0305
                temphh = 0
                tempMM = 0
                msgboxvisible = True
                ' FileShare.ReadWrite allows the log to be opened while another process still has
                ' it open for writing.
                fs = New FileStream(FileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)

                LineCount = 0
                LineUpdateCount = 0
                ChartCount = 0
                Flowerrormessage_Flag = False  'Ver0905


                Cursor = Cursors.WaitCursor
                ' ReadSr runs after fs is opened and the line and chart counters are zeroed, and
                ' the charts are refreshed only after it returns.
                ReadSr()

                ChartUpdate()
                ChartUpdateLine()

                Text = My.Resources.MMS統計データ & " " & IO.Path.GetFileNameWithoutExtension(FileName)
                Cursor = Cursors.Default

                ProcessFilename = IO.Path.GetFileNameWithoutExtension(FileName)
            End If

        End If

    End Sub

    Private Sub 波形ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 波形ToolStripMenuItem.Click
        Dim child As New WaveForm
        child.Show()

    End Sub

    Private Sub プロセスToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles プロセスToolStripMenuItem.Click
        Dim child As New ProcessForm

        ' Switching happens only when processmode is 0; otherwise clicking does nothing.
        If processmode = 0 Then 'Ver0902020
            child.Show()

            If FileName <> "" And FileName <> vbNullString Then
                child.ProcessStatisticsOpenFileName = FileName
                ' The file name is passed before this form closes, and StatisticsfileExist is
                ' called afterwards on the already shown ProcessForm.
                Me.Close()
                child.StatisticsfileExist()
            Else
                Me.Close()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Sends each result series to its own chart control, following the same kind order that
    ''' DataLineRead uses when dealing out columns, and sends the Interval list through TableUpdate1
    ''' instead.
    ''' </summary>
    Sub TableUpdate()
        StatisticsChartControl1.TableUpdateDBL(IntegDat)
        StatisticsChartControl2.TableUpdateDBL(PkPrs)
        StatisticsChartControl3.TableUpdateDBL(IntegPkDat)
        StatisticsChartControl4.TableUpdateDBL(PkTime)
        StatisticsChartControl5.TableUpdateDBL(SectionAve)
        StatisticsChartControl6.TableUpdateDBL(SectionInteg1)
        StatisticsChartControl7.TableUpdateDBL(SectionInteg2)
        StatisticsChartControl8.TableUpdateDBL(PointMoni)
        StatisticsChartControl9.TableUpdateDBL(EjctDat)
        StatisticsChartControl10.TableUpdateDBL(RiseTime)
        StatisticsChartControl11.TableUpdateDBL(Falltime)
        StatisticsChartControl12.TableUpdate1(Interval)

    End Sub

End Class
