' The forms share VB default instances, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>What the tests share: the program's own default instances and small made logs.</summary>
Friend Module TestSupport

    ''' <summary>The default instances that the program's forms reach as Statistics, ProcessForm, ...</summary>
    Friend ReadOnly Property Forms As Global.TrendViewerForMPS08B.My.MyProject.MyForms
        Get
            Return Global.TrendViewerForMPS08B.My.MyProject.Forms
        End Get
    End Property

    ''' <summary>A new Statistics default instance, shown as the start shows the main form.</summary>
    Friend Function ShowNewStatistics() As Global.TrendViewerForMPS08B.Statistics
        Forms.Statistics = Nothing
        Dim form = Forms.Statistics
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    ''' <summary>The measurement types of a statistics log, in the order DataLineRead hands values out.</summary>
    Friend ReadOnly LogTypes As String() = {"integral", "peak", "peak_integral", "peak_time", "section_average",
        "section_integral_1", "section_integral_2", "pointMonitor", "eject_Monitor", "RisingTime", "FallingTime"}

    Friend Function NewFolder() As String
        Dim folder = Path.Combine(Path.GetTempPath(), "tv-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    Friend Function LogHeader(channels As Integer) As String
        Dim cells As New List(Of String) From {"DateTime", "Interval", "ShotNo", "Judge", "-", "-", "-"}
        For Each type In LogTypes
            For ch = 1 To channels
                cells.Add("CH" & ch & "_" & type)
            Next
        Next
        Return String.Join(",", cells)
    End Function

    ''' <summary>One shot's line; value(type index, channel) gives each cell.</summary>
    Friend Function LogLine(time As Date, interval As Double, shot As Integer, judge As String, channels As Integer,
                            value As Func(Of Integer, Integer, Double)) As String
        Dim cells As New List(Of String) From {time.ToString("yyyy/MM/dd HH:mm:ss"), interval.ToString(Globalization.CultureInfo.InvariantCulture),
            shot.ToString(), judge, "0", "0", "0"}
        For t = 0 To LogTypes.Length - 1
            For ch = 1 To channels
                cells.Add(value(t, ch).ToString(Globalization.CultureInfo.InvariantCulture))
            Next
        Next
        Return String.Join(",", cells)
    End Function

    ''' <summary>Runs the program's message loop (its timers among them) until the condition holds or the time is up.</summary>
    Friend Function PumpUntil(condition As Func(Of Boolean), Optional seconds As Double = 10) As Boolean
        Dim watch = Stopwatch.StartNew()
        While Not condition() AndAlso watch.Elapsed.TotalSeconds < seconds
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Return condition()
    End Function

    ''' <summary>A key-down message to the window, as the window system hands it on (SendKeys reaches nothing under Xvfb).</summary>
    Friend Sub PressKey(window As Form, key As Keys)
        Dim keyDown = Message.Create(window.Handle, &H100, New IntPtr(key), IntPtr.Zero) ' WM_KEYDOWN
        window.WindowTarget.OnMessage(keyDown)
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Runs an action and answers each dialog it shows as a user would: a message box with its default
    ''' button (Yes, or OK), as by Enter; a file dialog with the given file, or closes it unanswered where
    ''' none is given. Returns how many message boxes there were.
    ''' </summary>
    Friend Function AnsweringDialogs(action As Action, Optional file As String = Nothing) As Integer
        Dim count = 0
        Using timer As New Timer With {.Interval = 50}
            AddHandler timer.Tick,
                Sub()
                    For Each box In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible).ToList()
                        If box.GetType().Name = "MessageBoxForm" AndAlso box.DialogResult = DialogResult.None Then
                            count += 1
                            box.AcceptButton.PerformClick()
                        ElseIf box.GetType().Name = "DialogForm" Then ' Mono's file dialog
                            If file Is Nothing Then
                                box.Close()
                            Else
                                FileNameBox(box).Text = file
                                box.AcceptButton.PerformClick()
                            End If
                        End If
                    Next
                End Sub
            timer.Start()
            action()
        End Using
        Return count
    End Function

    ''' <summary>The file dialog's file-name box: its one combo box that takes typing.</summary>
    Private Function FileNameBox(parent As Control) As ComboBox
        For Each c As Control In parent.Controls
            Dim box = If(TryCast(c, ComboBox), FileNameBox(c))
            If box IsNot Nothing AndAlso box.DropDownStyle = ComboBoxStyle.DropDown Then Return box
        Next
        Return Nothing
    End Function

    ''' <summary>Hands a control the input event the window system would (mouse and keys have no public path).</summary>
    Friend Sub Input(target As Control, handler As String, e As EventArgs)
        target.GetType().GetMethod(handler, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(target, {e})
    End Sub

    ''' <summary>Loads a log into Statistics the way the process view hands one back.</summary>
    Friend Sub LoadLog(form As Global.TrendViewerForMPS08B.Statistics, file As String)
        form.StatisticsOpenFileName = file
        form.ProcessfileExist()
        Application.DoEvents()
    End Sub

End Module
