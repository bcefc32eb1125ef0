' Stand-in for PowerPacks' PrintForm (Microsoft.VisualBasic.PowerPacks.Printing), which is not to be had
' on this machine. Written from the program's callers: Print captures the form's client area as one page;
' PrintToPreview shows that page in a plain window, any other action sends it to a PrintDocument.
Imports System.ComponentModel
Imports System.Drawing.Printing

Namespace Global.Microsoft.VisualBasic.PowerPacks.Printing

    Public Class PrintForm
        Inherits Component

        Public Enum PrintOption
            FullWindow
            ClientAreaOnly
            CompatibleModeFullWindow
            CompatibleModeClientAreaOnly
            Scrollable
        End Enum

        Public Property DocumentName As String = "document"
        Public Property Form As Form
        Public Property PrintAction As PrintAction = PrintAction.PrintToPrinter
        Public Property PrinterSettings As PrinterSettings
        Public Property PrintFileName As String

        Public Sub New(ByVal container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Private _Page As Bitmap

        Public Sub Print(ByVal printForm As Form, ByVal printFormOption As PrintOption)
            ' The menu that chose 印刷 has just closed: let it go and the window repaint before the copy.
            Application.DoEvents()
            printForm.Refresh()
            Dim size As Size = printForm.ClientSize
            _Page = New Bitmap(Math.Max(1, size.Width), Math.Max(1, size.Height))
            Using g As Graphics = Graphics.FromImage(_Page)
                g.CopyFromScreen(printForm.PointToScreen(Point.Empty), Point.Empty, _Page.Size)
            End Using
            If PrintAction = PrintAction.PrintToPreview Then
                Dim preview As New Form With {.Text = DocumentName, .ClientSize = New Size(800, 600), .StartPosition = FormStartPosition.CenterParent}
                preview.Controls.Add(New PictureBox With {.Dock = DockStyle.Fill, .Image = _Page, .SizeMode = PictureBoxSizeMode.Zoom, .BackColor = Color.Gray})
                preview.Show(printForm)
            Else
                Dim document As New PrintDocument With {.DocumentName = DocumentName}
                If PrinterSettings IsNot Nothing Then document.PrinterSettings = PrinterSettings
                If PrintAction = PrintAction.PrintToFile Then
                    document.PrinterSettings.PrintToFile = True
                    document.PrinterSettings.PrintFileName = PrintFileName
                End If
                AddHandler document.PrintPage, Sub(sender, e) e.Graphics.DrawImage(_Page, e.MarginBounds.Location)
                document.Print()
            End If
        End Sub

    End Class

End Namespace
