Imports System.ComponentModel
Imports System.Globalization
Imports System.Threading

Public Class LanguageTests

    <Fact>
    Public Sub TheNextStatisticsWindowShowsTheCultureTheLanguageMenuWrites()
        ' The language menu writes the culture to this ini file; its bytes are kept so Finally can
        ' restore it or delete it.
        Dim ini = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "Sydazo", "TrendViewer", "TrendViewer.ini")
        Dim saved As Byte() = If(File.Exists(ini), File.ReadAllBytes(ini), Nothing)
        Dim uiCulture = Thread.CurrentThread.CurrentUICulture
        Dim form As Global.TrendViewerForMPS08B.Statistics = Nothing
        Try
            ' The thread is put in Japanese first, so English text on the new window can only come
            ' from the culture written to the ini, not from the test thread.
            Thread.CurrentThread.CurrentUICulture = New CultureInfo("ja-JP")
            ' What the English menu item writes, before its message box.
            Forms.ProcessForm.ProcessFormWriteCulture("en-US")
            form = ShowNewStatistics()

            Dim english = New CultureInfo("en-US")
            Dim formTexts As New ComponentResourceManager(GetType(Global.TrendViewerForMPS08B.Statistics))
            Dim expectedMenu = formTexts.GetString("画面切替ToolStripMenuItem.Text", english)
            ' This guards the test itself: if the English and invariant resources were equal, the
            ' next assertion would pass without any culture being applied.
            Assert.NotEqual(formTexts.GetString("画面切替ToolStripMenuItem.Text", CultureInfo.InvariantCulture), expectedMenu)
            Assert.Equal(expectedMenu, form.画面切替ToolStripMenuItem.Text)
            Dim title = Global.TrendViewerForMPS08B.My.Resources.ResourceManager.GetString("積分値", english)
            Assert.NotEqual("積分値", title)
            Assert.Equal(title, form.StatisticsChartControl1.Chart1.Titles(0).Text)

            ' The settings dialog as 画面切替 → 設定 shows it, closed with its Cancel button.
            Dim dialogTexts As New ComponentResourceManager(GetType(Global.TrendViewerForMPS08B.Dialog1))
            Dim expectedCancel = dialogTexts.GetString("Cancel_Button.Text", english)
            Assert.NotEqual(dialogTexts.GetString("Cancel_Button.Text", CultureInfo.InvariantCulture), expectedCancel)
            Dim shownCancel As String = Nothing
            ' The settings menu shows Dialog1 modally, so PerformClick does not return while it is
            ' open; the timer's ticks still run inside that modal loop, read the Cancel text and
            ' close the dialog.
            Using timer As New System.Windows.Forms.Timer With {.Interval = 50}
                AddHandler timer.Tick,
                    Sub()
                        For Each dialog In Application.OpenForms.OfType(Of Global.TrendViewerForMPS08B.Dialog1)().Where(Function(d) d.Visible).ToList()
                            shownCancel = dialog.Cancel_Button.Text
                            dialog.Cancel_Button.PerformClick()
                        Next
                    End Sub
                timer.Start()
                form.設定ToolStripMenuItem.PerformClick()
            End Using
            Assert.Equal(expectedCancel, shownCancel)
        Finally
            If form IsNot Nothing Then form.Close()
            ' The process window's default instance is cleared so a later test does not pick up
            ' this one.
            Forms.ProcessForm = Nothing
            If saved Is Nothing Then File.Delete(ini) Else File.WriteAllBytes(ini, saved)
            ' The UI culture is restored last, after the window that used it has closed.
            Thread.CurrentThread.CurrentUICulture = uiCulture
        End Try
    End Sub

End Class
