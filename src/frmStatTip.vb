''' <summary>
''' Print preview of a chart. frmStat and frmStatVal put the chart on the clipboard before they open
''' this form; PrintDocument1 draws it on one page.
''' </summary>
Public Class frmStatTip

    Private Sub frmStatTip_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    Private Sub frmStatTip_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        PrintPreviewControl1.Zoom = 1
        ToolStripStatusLabel3.Text = "Zoom: 100%"
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        ' The chart is a single page, so page ranges, selection and print-to-file are not offered.
        PrintDialog1.AllowPrintToFile = False
        PrintDialog1.AllowSelection = False
        PrintDialog1.AllowSomePages = False
        PrintDialog1.Document = PrintDocument1
        If PrintDialog1.ShowDialog() = DialogResult.OK Then
            PrintDocument1.PrinterSettings = PrintDialog1.PrinterSettings
            ' Mono's preview leaves its own controller on the document, which would draw the page
            ' into the preview again instead of sending it to the printer.
            PrintDocument1.PrintController = New Printing.StandardPrintController
            PrintDocument1.Print()
        End If
    End Sub

    Private Sub Zoom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LătimeaPaginiiToolStripMenuItem.Click, ToolStripMenuItem6.Click, ToolStripMenuItem2.Click, ToolStripMenuItem3.Click, ToolStripMenuItem4.Click, ToolStripMenuItem5.Click
        If sender Is LătimeaPaginiiToolStripMenuItem Then
            PrintPreviewControl1.AutoZoom = True
            ToolStripStatusLabel3.Text = "Zoom: Auto"
        Else
            ' The other items are named by their zoom, such as "400%".
            PrintPreviewControl1.Zoom = Val(DirectCast(sender, ToolStripMenuItem).Text) / 100
            ToolStripStatusLabel3.Text = "Zoom: " & DirectCast(sender, ToolStripMenuItem).Text
        End If
    End Sub

    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click
        Me.Close()
    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' The chart as frmStat and frmStatVal name it on the clipboard; without it the page stays empty.
        Dim imagine As Image = Clipboard.GetData("invoiceXP.Grafic")
        If imagine Is Nothing Then Return

        ' The chart is scaled to fit within the margins and keeps its proportions.
        Dim scara As Single = Math.Min(e.MarginBounds.Width / imagine.Width, e.MarginBounds.Height / imagine.Height)
        e.Graphics.DrawImage(imagine, e.MarginBounds.Left, e.MarginBounds.Top, imagine.Width * scara, imagine.Height * scara)
    End Sub

End Class
