Option Compare Text
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Drawing.Printing


Partial Public Class Statistics
    Inherits System.Windows.Forms.Form

    Dim Dialog As Dialog1
    Dim LineCount As Integer = 0
    Dim LineUpdateCount As Integer = 0
    Dim ChartCount As Integer = 0
    ''' <summary>
    ''' An empty string means no file is loaded; Button2_Click and the cursor handler test for it
    ''' before refreshing the value status.
    ''' </summary>
    Public FileName As String = ""
    Dim ProcessFilename As String = ""


    ''' <summary>
    ''' An upper bound of 34 gives 35 slots, indexed 0 to 34.
    ''' </summary>
    Dim PkPrs(34) As ArrayList
    ''' <summary>
    ''' Like PkPrs, each of these arrays declares 35 ArrayList slots, and each slot stays Nothing
    ''' until some code assigns a list to it.
    ''' </summary>
    Dim PkTime(34) As ArrayList
	Dim TsecDat(34) As ArrayList
	Dim EjctDat(34) As ArrayList
	Dim IntegDat(34) As ArrayList
	Dim IntegPkDat(34) As ArrayList
    Dim SectionAve(34) As ArrayList
    Dim SectionInteg1(34) As ArrayList
	Dim SectionInteg2(34) As ArrayList
	Dim PointMoni(34) As ArrayList
	Dim EjectMoni(34) As ArrayList

    Dim RiseTime(34) As ArrayList
    Dim Falltime(34) As ArrayList
    Dim Undercount(34) As ArrayList

    Dim ProcessPkPrs(34) As ArrayList
    Dim ProcessIntegDat(34) As ArrayList

    Public processmode As Byte = 0
    Public processsettingloadfirstcount As Integer = 0
    Dim MemoryLine(34) As ArrayList
    Dim FormColumns As Integer = 1
    Dim MinimumHeight As Integer = 100
    ''' <summary>
    ''' When True, Button2_Click copies the new cursor position to all twelve charts. When False,
    ''' only the selected chart moves.
    ''' </summary>
    Dim Connection As Boolean = True
    Dim temphh As Integer = 0
    Dim tempMM As Integer = 0
    Dim msgboxvisible As Boolean = True
    ''' <summary>
    ''' This is a per-user folder under the local application data directory. WriteCulture creates
    ''' it when it is missing, and the constructor reads inifile from it.
    ''' </summary>
    Dim inipath As String = System.Environment.GetFolderPath(
    Environment.SpecialFolder.LocalApplicationData) & "\Sydazo\TrendViewer"
    Dim inifile As String = inipath & "\TrendViewer.ini"

    Public ModuleNumber As Integer = 1
    Public CH_MaxcountLog As Integer = 0
    Dim FlowThreshold1_Flag As Boolean = False
    Dim FlowThreshold2_Flag As Boolean = False
    Dim FlowThreshold3_Flag As Boolean = False
    Dim FlowThreshold4_Flag As Boolean = False
    Dim Flowerrormessage_Flag As Boolean = False

    ''' <summary>
    ''' An upper bound of 32 gives 33 slots, indexed 0 to 32.
    ''' </summary>
    Dim FlowWaveData(32) As ArrayList
    ''' <summary>
    ''' Unlike the 35-slot arrays above, these two arrays have 33 slots each.
    ''' </summary>
    Dim FlowPkPrs(32) As ArrayList
    Dim FlowSaveFile_Flag As Boolean = False

	''' <summary>
	''' Steps the selected chart's cursor forward by one interval. It does nothing until a file name
	''' is set.
	''' </summary>
	Public Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If FileName <> "" Then
            ' The step size is the selected chart's IntervalX. For example, cursor 5 with
            ' IntervalX 2 moves to 7.
            LastSelection.CursorPositon += LastSelection.IntervalX
            ' When linked, every chart takes the same cursor position as the selected chart.
            If Connection = True Then
                ' The selected chart is also in this loop, so it is simply given its own position
                ' again.
                For i = 1 To 12
                    ' Charts are found by the name "StatisticsChartControl" plus 1 to 12. Renaming
                    ' one, or changing the count, makes Controls return Nothing here.
                    Dim StatChart As StatisticsChartControl = FlowLayoutPanel1.Controls("StatisticsChartControl" & i)
                    StatChart.CursorPositon = LastSelection.CursorPositon
                Next
            End If
            ' The status is refreshed after the linked charts have moved, and only for the
            ' selected chart.
            ChartValueStatusUpdate(LastSelection)
		End If
    End Sub
	''' <summary>
	''' Steps the selected chart backward, passing that chart's own Standard and Tolerance. Unlike
	''' Button2_Click, it checks no file name and copies nothing to the other charts.
	''' </summary>
	Public Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        With LastSelection
            .PreviousValue(.Standard, .Tolerance)
        End With
    End Sub
	''' <summary>
	''' This mirrors Button3_Click, stepping forward with the same Standard and Tolerance arguments.
	''' </summary>
	Public Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        With LastSelection
            .NextValue(.Standard, .Tolerance)
        End With
    End Sub

    ''' <summary>
    ''' One handler serves all twelve charts, so scrolling or zooming any chart moves the X view of
    ''' every chart together.
    ''' </summary>
    Private Sub StatisticsChartControl_AxisViewChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles StatisticsChartControl1.AxisViewChanged, StatisticsChartControl2.AxisViewChanged, StatisticsChartControl3.AxisViewChanged, StatisticsChartControl4.AxisViewChanged, StatisticsChartControl5.AxisViewChanged, StatisticsChartControl6.AxisViewChanged, StatisticsChartControl7.AxisViewChanged, StatisticsChartControl8.AxisViewChanged, StatisticsChartControl9.AxisViewChanged, StatisticsChartControl10.AxisViewChanged, StatisticsChartControl11.AxisViewChanged, StatisticsChartControl12.AxisViewChanged

        Dim StatChart1 As StatisticsChartControl = CType(sender, StatisticsChartControl)
        ' LastSelection records the chart last scrolled or clicked. The step buttons act on it.
        LastSelection = StatChart1

        For i = 1 To 12
            Dim StatChart As StatisticsChartControl = FlowLayoutPanel1.Controls("StatisticsChartControl" & i)
            ' The sender already shows the new view, so only the other eleven copy its position,
            ' size and margin setting.
            If StatChart IsNot StatChart1 Then
                ' Only the first chart area of each chart is kept in step; any further areas keep
                ' their own view.
                Dim ChartArea As ChartArea = StatChart.Chart1.ChartAreas(0)
                ChartArea.AxisX.ScaleView.Position = StatChart1.Chart1.ChartAreas(0).AxisX.ScaleView.Position
                ChartArea.AxisX.ScaleView.Size = StatChart1.Chart1.ChartAreas(0).AxisX.ScaleView.Size
                ChartArea.AxisX.IsMarginVisible = StatChart1.Chart1.ChartAreas(0).AxisX.IsMarginVisible
            End If
        Next
    End Sub

    ''' <summary>
    ''' This shares one handler across the twelve charts, like the axis handler. It copies the
    ''' cursor to the others without consulting Connection, unlike Button2_Click.
    ''' </summary>
    Private Sub StatisticsChartControl_CursorPositionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles StatisticsChartControl1.CursorPositionChanged, StatisticsChartControl2.CursorPositionChanged, StatisticsChartControl3.CursorPositionChanged, StatisticsChartControl4.CursorPositionChanged, StatisticsChartControl5.CursorPositionChanged, StatisticsChartControl6.CursorPositionChanged, StatisticsChartControl7.CursorPositionChanged, StatisticsChartControl8.CursorPositionChanged, StatisticsChartControl9.CursorPositionChanged, StatisticsChartControl10.CursorPositionChanged, StatisticsChartControl11.CursorPositionChanged, StatisticsChartControl12.CursorPositionChanged

        Dim StatChart1 As StatisticsChartControl = CType(sender, StatisticsChartControl)
        ' The value status is refreshed only for the chart that raised the event, and only once a
        ' file is loaded.
        LastSelection = StatChart1

        For i = 1 To 12
            Dim StatChart As StatisticsChartControl = FlowLayoutPanel1.Controls("StatisticsChartControl" & i)
            If StatChart IsNot StatChart1 Then
                Dim Chart As Chart = StatChart.Chart1
                Dim ChartArea As ChartArea = Chart.ChartAreas(0)
                ' Only the X cursor is copied. The Y cursor of each chart stays independent.
                ChartArea.CursorX.Position = StatChart1.Chart1.ChartAreas(0).CursorX.Position
            End If
        Next

        If FileName <> "" Then
            ChartValueStatusUpdate(StatChart1)
        End If
    End Sub

    ''' <summary>
    ''' The preview is built from the form as currently drawn, so it shows whatever charts and
    ''' status text are on screen.
    ''' </summary>
    Private Sub 印刷ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 印刷ToolStripMenuItem.Click
        With PrintForm1
            ' This overrides the designer's PrintToPrinter, so the user sees a preview first.
            .PrintAction = PrintAction.PrintToPreview
            ' Only the form's client area is captured, without the title bar or border.
            .Print(Me, Microsoft.VisualBasic.PowerPacks.Printing.PrintForm.PrintOption.CompatibleModeClientAreaOnly)
        End With
    End Sub

    ''' <summary>
    ''' Each of the four language handlers runs the same three steps with a different culture name:
    ''' save it, pass it to ProcessForm, then tell the user.
    ''' </summary>
    Private Sub EnglishToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EnglishToolStripMenuItem.Click
        Dim language As String = "en-US"
        WriteCulture(language)
        ' ProcessForm is given the same culture, so both screens use one language.
        ProcessForm.ProcessFormWriteCulture(language)
        ' The open form is not re-localized. The new culture takes effect only when a Statistics
        ' form is next constructed.
        LanguageMsg()
    End Sub

    Private Sub 日本語ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 日本語ToolStripMenuItem.Click
        Dim language As String = "ja-JP"
        WriteCulture(language)
        ProcessForm.ProcessFormWriteCulture(language)
        LanguageMsg()
    End Sub

    ''' <summary>
    ''' Stores the chosen culture name as the whole content of inifile, creating the folder first if
    ''' needed.
    ''' </summary>
    Private Sub WriteCulture(ByVal culture As String)
        ' FileOpen cannot create missing folders, so the folder is created before the first save.
        If My.Computer.FileSystem.DirectoryExists(inipath) = False Then
            IO.Directory.CreateDirectory(inipath)
        End If
        ' FreeFile returns a file number not currently open, so this handle cannot clash with
        ' another open file.
        Dim FileNumber As Integer = FreeFile()
        ' OpenMode.Output truncates the file, so it always holds a single culture line, which the
        ' constructor reads back.
        FileOpen(FileNumber, inifile, OpenMode.Output, OpenAccess.Default, OpenShare.Default)
        ' PrintLine writes the name followed by a line break. The constructor reads it back with
        ' LineInput, which drops that break.
        PrintLine(FileNumber, culture)
        FileClose(FileNumber)
    End Sub

    ''' <summary>
    ''' The message text comes from resources in the culture loaded at construction, not the one
    ''' just chosen.
    ''' </summary>
    Private Sub LanguageMsg()
        MsgBox(My.Resources.LanguageMsg, , "Language")
    End Sub

''' <summary>
''' The constructor reads the saved culture, switches the UI culture, then builds the dialog and the
''' designer controls in that order.
''' </summary>
Public Sub New()
		' The saved culture is applied before InitializeComponent so that the designer resources
		' load in that language. If the file is missing, the current UI culture stays.
		If My.Computer.FileSystem.FileExists(inifile) Then
			Dim language As String = "ja-JP"
			Dim Cb As Integer = FreeFile()
			' This opens the file in Input mode, which fails if the file vanishes between the
			' FileExists check and this call.
			FileOpen(Cb, inifile, OpenMode.Input, OpenAccess.Default, OpenShare.Default)
			' The loop keeps only the last line read. An empty file leaves "ja-JP".
			Do While Not EOF(Cb)
				' If a line has extra text, such as stray spaces, it is passed unchanged to
				' ChangeUICulture.
				language = LineInput(Cb)
			Loop
			FileClose(Cb)
			'言語ファイルの読み込み
			My.Application.ChangeUICulture(language)
		End If
		Dialog = New Dialog1() ' after the culture, so the settings dialog loads its texts in that language

		' この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()

	End Sub

    ''' <summary>
    ''' The menu item named 中文ToolStripMenuItem saves zh-TW, while 中文ToolStripMenuItem1 saves zh-CN.
    ''' </summary>
    Private Sub 中文ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 中文ToolStripMenuItem.Click
        Dim language As String = "zh-TW"
        WriteCulture(language)
        ProcessForm.ProcessFormWriteCulture(language)
        LanguageMsg()
    End Sub

    Private Sub 中文ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 中文ToolStripMenuItem1.Click
        Dim language As String = "zh-CN"
        WriteCulture(language)
        ProcessForm.ProcessFormWriteCulture(language)
        LanguageMsg()
    End Sub

	''' <summary>
	''' The Finally block makes sure the base form is disposed even if disposing the component
	''' container throws.
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		Try
			' components holds the timer and the print component. It is disposed only on an
			' explicit Dispose, not during finalization.
			If disposing AndAlso components IsNot Nothing Then
				components.Dispose()
			End If
		Finally
			MyBase.Dispose(disposing)
		End Try
	End Sub

	'Windows フォーム デザイナで必要です。

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Statistics))
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.PrintForm1 = New Microsoft.VisualBasic.PowerPacks.Printing.PrintForm(Me.components)
        Me.画面切替ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.計測ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.統計ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.列表示ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.列表示ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.プロセスToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.設定ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ファイルToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.トレンドToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.波形ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.印刷ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LanguageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnglishToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.日本語ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.中文ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.中文ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ToolStripStatusLabel6 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel7 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel8 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel9 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel10 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel11 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel12 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatisticsChartControl1 = New StatisticsChartControl()
        Me.StatisticsChartControl2 = New StatisticsChartControl()
        Me.StatisticsChartControl3 = New StatisticsChartControl()
        Me.StatisticsChartControl4 = New StatisticsChartControl()
        Me.StatisticsChartControl5 = New StatisticsChartControl()
        Me.StatisticsChartControl6 = New StatisticsChartControl()
        Me.StatisticsChartControl7 = New StatisticsChartControl()
        Me.StatisticsChartControl8 = New StatisticsChartControl()
        Me.StatisticsChartControl9 = New StatisticsChartControl()
        Me.StatisticsChartControl10 = New StatisticsChartControl()
        Me.StatisticsChartControl11 = New StatisticsChartControl()
        Me.StatisticsChartControl12 = New StatisticsChartControl()
        Me.FlowLayoutPanel1.SuspendLayout
        Me.StatusStrip1.SuspendLayout
        Me.MenuStrip1.SuspendLayout
        Me.SuspendLayout
        '
        'FlowLayoutPanel1
        '
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Controls.Add(Me.StatisticsChartControl1)
        Me.FlowLayoutPanel1.Controls.Add(Me.StatisticsChartControl2)
        Me.FlowLayoutPanel1.Controls.Add(Me.StatisticsChartControl3)
        Me.FlowLayoutPanel1.Controls.Add(Me.StatisticsChartControl4)
        Me.FlowLayoutPanel1.Controls.Add(Me.StatisticsChartControl5)
        Me.FlowLayoutPanel1.Controls.Add(Me.StatisticsChartControl6)
        Me.FlowLayoutPanel1.Controls.Add(Me.StatisticsChartControl7)
        Me.FlowLayoutPanel1.Controls.Add(Me.StatisticsChartControl8)
        Me.FlowLayoutPanel1.Controls.Add(Me.StatisticsChartControl9)
        Me.FlowLayoutPanel1.Controls.Add(Me.StatisticsChartControl10)
        Me.FlowLayoutPanel1.Controls.Add(Me.StatisticsChartControl11)
        Me.FlowLayoutPanel1.Controls.Add(Me.StatisticsChartControl12)
        Me.FlowLayoutPanel1.Controls.Add(Me.Button1)
        Me.FlowLayoutPanel1.Controls.Add(Me.Button2)
        Me.FlowLayoutPanel1.Controls.Add(Me.Button3)
        Me.FlowLayoutPanel1.Controls.Add(Me.Button4)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'Button1
        '
        resources.ApplyResources(Me.Button1, "Button1")
        Me.Button1.Name = "Button1"
        Me.Button1.UseVisualStyleBackColor = true
        '
        'Button2
        '
        resources.ApplyResources(Me.Button2, "Button2")
        Me.Button2.Name = "Button2"
        Me.Button2.UseVisualStyleBackColor = true
        '
        'Button3
        '
        resources.ApplyResources(Me.Button3, "Button3")
        Me.Button3.Name = "Button3"
        Me.Button3.UseVisualStyleBackColor = true
        '
        'Button4
        '
        resources.ApplyResources(Me.Button4, "Button4")
        Me.Button4.Name = "Button4"
        Me.Button4.UseVisualStyleBackColor = true
        '
        'Timer1
        '
        Me.Timer1.Interval = 500
        '
        'StatusStrip1
        '
        Me.StatusStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel3, Me.ToolStripStatusLabel4, Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel5})
        resources.ApplyResources(Me.StatusStrip1, "StatusStrip1")
        Me.StatusStrip1.Name = "StatusStrip1"
        '
        'ToolStripStatusLabel3
        '
        resources.ApplyResources(Me.ToolStripStatusLabel3, "ToolStripStatusLabel3")
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        '
        'ToolStripStatusLabel4
        '
        resources.ApplyResources(Me.ToolStripStatusLabel4, "ToolStripStatusLabel4")
        Me.ToolStripStatusLabel4.Name = "ToolStripStatusLabel4"
        '
        'ToolStripStatusLabel1
        '
        resources.ApplyResources(Me.ToolStripStatusLabel1, "ToolStripStatusLabel1")
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        '
        'ToolStripStatusLabel2
        '
        resources.ApplyResources(Me.ToolStripStatusLabel2, "ToolStripStatusLabel2")
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        '
        'ToolStripStatusLabel5
        '
        Me.ToolStripStatusLabel5.Name = "ToolStripStatusLabel5"
        resources.ApplyResources(Me.ToolStripStatusLabel5, "ToolStripStatusLabel5")
        Me.ToolStripStatusLabel5.Spring = true
        '
        'PrintForm1
        '
        Me.PrintForm1.DocumentName = "document"
        Me.PrintForm1.Form = Me
        Me.PrintForm1.PrintAction = System.Drawing.Printing.PrintAction.PrintToPrinter
        Me.PrintForm1.PrinterSettings = CType(resources.GetObject("PrintForm1.PrinterSettings"),System.Drawing.Printing.PrinterSettings)
        Me.PrintForm1.PrintFileName = Nothing
        '
        '画面切替ToolStripMenuItem
        '
        Me.画面切替ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.計測ToolStripMenuItem, Me.統計ToolStripMenuItem, Me.列表示ToolStripMenuItem, Me.列表示ToolStripMenuItem1, Me.プロセスToolStripMenuItem, Me.設定ToolStripMenuItem})
        resources.ApplyResources(Me.画面切替ToolStripMenuItem, "画面切替ToolStripMenuItem")
        Me.画面切替ToolStripMenuItem.Name = "画面切替ToolStripMenuItem"
        '
        '計測ToolStripMenuItem
        '
        Me.計測ToolStripMenuItem.Name = "計測ToolStripMenuItem"
        resources.ApplyResources(Me.計測ToolStripMenuItem, "計測ToolStripMenuItem")
        '
        '統計ToolStripMenuItem
        '
        Me.統計ToolStripMenuItem.Name = "統計ToolStripMenuItem"
        resources.ApplyResources(Me.統計ToolStripMenuItem, "統計ToolStripMenuItem")
        '
        '列表示ToolStripMenuItem
        '
        Me.列表示ToolStripMenuItem.Name = "列表示ToolStripMenuItem"
        resources.ApplyResources(Me.列表示ToolStripMenuItem, "列表示ToolStripMenuItem")
        '
        '列表示ToolStripMenuItem1
        '
        Me.列表示ToolStripMenuItem1.Name = "列表示ToolStripMenuItem1"
        resources.ApplyResources(Me.列表示ToolStripMenuItem1, "列表示ToolStripMenuItem1")
        '
        'プロセスToolStripMenuItem
        '
        Me.プロセスToolStripMenuItem.Name = "プロセスToolStripMenuItem"
        resources.ApplyResources(Me.プロセスToolStripMenuItem, "プロセスToolStripMenuItem")
        '
        '設定ToolStripMenuItem
        '
        Me.設定ToolStripMenuItem.Name = "設定ToolStripMenuItem"
        resources.ApplyResources(Me.設定ToolStripMenuItem, "設定ToolStripMenuItem")
        '
        'ファイルToolStripMenuItem
        '
        Me.ファイルToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.トレンドToolStripMenuItem, Me.波形ToolStripMenuItem, Me.印刷ToolStripMenuItem})
        resources.ApplyResources(Me.ファイルToolStripMenuItem, "ファイルToolStripMenuItem")
        Me.ファイルToolStripMenuItem.Name = "ファイルToolStripMenuItem"
        '
        'トレンドToolStripMenuItem
        '
        Me.トレンドToolStripMenuItem.Name = "トレンドToolStripMenuItem"
        resources.ApplyResources(Me.トレンドToolStripMenuItem, "トレンドToolStripMenuItem")
        '
        '波形ToolStripMenuItem
        '
        Me.波形ToolStripMenuItem.Name = "波形ToolStripMenuItem"
        resources.ApplyResources(Me.波形ToolStripMenuItem, "波形ToolStripMenuItem")
        '
        '印刷ToolStripMenuItem
        '
        Me.印刷ToolStripMenuItem.Name = "印刷ToolStripMenuItem"
        resources.ApplyResources(Me.印刷ToolStripMenuItem, "印刷ToolStripMenuItem")
        '
        'LanguageToolStripMenuItem
        '
        Me.LanguageToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EnglishToolStripMenuItem, Me.日本語ToolStripMenuItem, Me.中文ToolStripMenuItem, Me.中文ToolStripMenuItem1})
        resources.ApplyResources(Me.LanguageToolStripMenuItem, "LanguageToolStripMenuItem")
        Me.LanguageToolStripMenuItem.Name = "LanguageToolStripMenuItem"
        '
        'EnglishToolStripMenuItem
        '
        Me.EnglishToolStripMenuItem.Name = "EnglishToolStripMenuItem"
        resources.ApplyResources(Me.EnglishToolStripMenuItem, "EnglishToolStripMenuItem")
        '
        '日本語ToolStripMenuItem
        '
        Me.日本語ToolStripMenuItem.Name = "日本語ToolStripMenuItem"
        resources.ApplyResources(Me.日本語ToolStripMenuItem, "日本語ToolStripMenuItem")
        '
        '中文ToolStripMenuItem
        '
        Me.中文ToolStripMenuItem.Name = "中文ToolStripMenuItem"
        resources.ApplyResources(Me.中文ToolStripMenuItem, "中文ToolStripMenuItem")
        '
        '中文ToolStripMenuItem1
        '
        Me.中文ToolStripMenuItem1.Name = "中文ToolStripMenuItem1"
        resources.ApplyResources(Me.中文ToolStripMenuItem1, "中文ToolStripMenuItem1")
        '
        'MenuStrip1
        '
        Me.MenuStrip1.GripMargin = New System.Windows.Forms.Padding(2, 2, 0, 2)
        Me.MenuStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.画面切替ToolStripMenuItem, Me.ファイルToolStripMenuItem, Me.LanguageToolStripMenuItem, Me.ToolStripStatusLabel6, Me.ToolStripStatusLabel7, Me.ToolStripStatusLabel8, Me.ToolStripStatusLabel9, Me.ToolStripStatusLabel10, Me.ToolStripStatusLabel11, Me.ToolStripStatusLabel12})
        resources.ApplyResources(Me.MenuStrip1, "MenuStrip1")
        Me.MenuStrip1.Name = "MenuStrip1"
        '
        'ToolStripStatusLabel6
        '
        resources.ApplyResources(Me.ToolStripStatusLabel6, "ToolStripStatusLabel6")
        Me.ToolStripStatusLabel6.Name = "ToolStripStatusLabel6"
        '
        'ToolStripStatusLabel7
        '
        resources.ApplyResources(Me.ToolStripStatusLabel7, "ToolStripStatusLabel7")
        Me.ToolStripStatusLabel7.Name = "ToolStripStatusLabel7"
        '
        'ToolStripStatusLabel8
        '
        resources.ApplyResources(Me.ToolStripStatusLabel8, "ToolStripStatusLabel8")
        Me.ToolStripStatusLabel8.Name = "ToolStripStatusLabel8"
        '
        'ToolStripStatusLabel9
        '
        resources.ApplyResources(Me.ToolStripStatusLabel9, "ToolStripStatusLabel9")
        Me.ToolStripStatusLabel9.Name = "ToolStripStatusLabel9"
        '
        'ToolStripStatusLabel10
        '
        resources.ApplyResources(Me.ToolStripStatusLabel10, "ToolStripStatusLabel10")
        Me.ToolStripStatusLabel10.Name = "ToolStripStatusLabel10"
        '
        'ToolStripStatusLabel11
        '
        resources.ApplyResources(Me.ToolStripStatusLabel11, "ToolStripStatusLabel11")
        Me.ToolStripStatusLabel11.Name = "ToolStripStatusLabel11"
        '
        'ToolStripStatusLabel12
        '
        resources.ApplyResources(Me.ToolStripStatusLabel12, "ToolStripStatusLabel12")
        Me.ToolStripStatusLabel12.Name = "ToolStripStatusLabel12"
        '
        'StatisticsChartControl1
        '
        Me.StatisticsChartControl1.CursorPositon = 1
        Me.StatisticsChartControl1.Filename = Nothing
        resources.ApplyResources(Me.StatisticsChartControl1, "StatisticsChartControl1")
        Me.StatisticsChartControl1.IntervalX = 0
        Me.StatisticsChartControl1.Name = "StatisticsChartControl1"
        '
        'StatisticsChartControl2
        '
        Me.StatisticsChartControl2.CursorPositon = 1
        Me.StatisticsChartControl2.Filename = Nothing
        resources.ApplyResources(Me.StatisticsChartControl2, "StatisticsChartControl2")
        Me.StatisticsChartControl2.IntervalX = 0
        Me.StatisticsChartControl2.Name = "StatisticsChartControl2"
        '
        'StatisticsChartControl3
        '
        Me.StatisticsChartControl3.CursorPositon = 1
        Me.StatisticsChartControl3.Filename = Nothing
        resources.ApplyResources(Me.StatisticsChartControl3, "StatisticsChartControl3")
        Me.StatisticsChartControl3.IntervalX = 0
        Me.StatisticsChartControl3.Name = "StatisticsChartControl3"
        '
        'StatisticsChartControl4
        '
        Me.StatisticsChartControl4.CursorPositon = 1
        Me.StatisticsChartControl4.Filename = Nothing
        resources.ApplyResources(Me.StatisticsChartControl4, "StatisticsChartControl4")
        Me.StatisticsChartControl4.IntervalX = 0
        Me.StatisticsChartControl4.Name = "StatisticsChartControl4"
        '
        'StatisticsChartControl5
        '
        Me.StatisticsChartControl5.CursorPositon = 1
        Me.StatisticsChartControl5.Filename = Nothing
        resources.ApplyResources(Me.StatisticsChartControl5, "StatisticsChartControl5")
        Me.StatisticsChartControl5.IntervalX = 0
        Me.StatisticsChartControl5.Name = "StatisticsChartControl5"
        '
        'StatisticsChartControl6
        '
        Me.StatisticsChartControl6.CursorPositon = 1
        Me.StatisticsChartControl6.Filename = Nothing
        resources.ApplyResources(Me.StatisticsChartControl6, "StatisticsChartControl6")
        Me.StatisticsChartControl6.IntervalX = 0
        Me.StatisticsChartControl6.Name = "StatisticsChartControl6"
        '
        'StatisticsChartControl7
        '
        Me.StatisticsChartControl7.CursorPositon = 1
        Me.StatisticsChartControl7.Filename = Nothing
        resources.ApplyResources(Me.StatisticsChartControl7, "StatisticsChartControl7")
        Me.StatisticsChartControl7.IntervalX = 0
        Me.StatisticsChartControl7.Name = "StatisticsChartControl7"
        '
        'StatisticsChartControl8
        '
        Me.StatisticsChartControl8.CursorPositon = 1
        Me.StatisticsChartControl8.Filename = Nothing
        resources.ApplyResources(Me.StatisticsChartControl8, "StatisticsChartControl8")
        Me.StatisticsChartControl8.IntervalX = 0
        Me.StatisticsChartControl8.Name = "StatisticsChartControl8"
        '
        'StatisticsChartControl9
        '
        Me.StatisticsChartControl9.CursorPositon = 1
        Me.StatisticsChartControl9.Filename = Nothing
        resources.ApplyResources(Me.StatisticsChartControl9, "StatisticsChartControl9")
        Me.StatisticsChartControl9.IntervalX = 0
        Me.StatisticsChartControl9.Name = "StatisticsChartControl9"
        '
        'StatisticsChartControl10
        '
        Me.StatisticsChartControl10.CursorPositon = 1
        Me.StatisticsChartControl10.Filename = Nothing
        resources.ApplyResources(Me.StatisticsChartControl10, "StatisticsChartControl10")
        Me.StatisticsChartControl10.IntervalX = 0
        Me.StatisticsChartControl10.Name = "StatisticsChartControl10"
        '
        'StatisticsChartControl11
        '
        Me.StatisticsChartControl11.CursorPositon = 1
        Me.StatisticsChartControl11.Filename = Nothing
        resources.ApplyResources(Me.StatisticsChartControl11, "StatisticsChartControl11")
        Me.StatisticsChartControl11.IntervalX = 0
        Me.StatisticsChartControl11.Name = "StatisticsChartControl11"
        '
        'StatisticsChartControl12
        '
        Me.StatisticsChartControl12.CursorPositon = 1
        Me.StatisticsChartControl12.Filename = Nothing
        resources.ApplyResources(Me.StatisticsChartControl12, "StatisticsChartControl12")
        Me.StatisticsChartControl12.IntervalX = 0
        Me.StatisticsChartControl12.Name = "StatisticsChartControl12"
        '
        'Statistics
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.KeyPreview = true
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Statistics"
        Me.FlowLayoutPanel1.ResumeLayout(false)
        Me.StatusStrip1.ResumeLayout(false)
        Me.StatusStrip1.PerformLayout
        Me.MenuStrip1.ResumeLayout(false)
        Me.MenuStrip1.PerformLayout
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
End Class
