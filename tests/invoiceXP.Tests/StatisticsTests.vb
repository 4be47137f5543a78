''' <summary>Chart options (frmOptStat), chart print (frmStatTip) and the histogram's scale.</summary>
<TestFixture>
Public Class StatisticsTests
    Inherits MainWindowFixture

    ''' <summary>Answers frmOptStat's ColorDialog with this colour.</summary>
    Private Shared Function Colour(ByVal c As Color) As Func(Of Form, Boolean)
        Return Function(x)
                   ' Only forms whose type is nested in CommonDialog are taken. Returning False
                   ' lets other queued answers handle other forms.
                   If x.GetType().DeclaringType IsNot GetType(CommonDialog) Then Return False
                   ' The colour is set directly on frmOptStat's default instance's ColorDialog1,
                   ' where the options form reads it after OK.
                   invoiceXP.My.MyProject.Forms.frmOptStat.ColorDialog1.Color = c
                   ' Setting DialogResult to OK closes the modal dialog as if OK were pressed.
                   x.DialogResult = DialogResult.OK
                   Return True
               End Function
    End Function

    ''' <summary>Imports two invoices of March 2024, whose file dialog the first answer of d takes, and opens their histogram.</summary>
    Private Sub OpenHistogram()
        f.DeschideFoaieToolStripMenuItem.PerformClick()
        ' The histogram is opened from the file that the preceding open call loaded.
        f.HistogramaToolStripMenuItem1.PerformClick()
    End Sub

    <Test>
    Public Sub HistogramOptionsSaveTheBarColourAndRedrawTheChart()
        Dim nTab As Integer = -1, bChart As Bitmap = Nothing
        Using d As New Dialogs
            d.File(ListFile("fac", Invoice(), Invoice("1002")))
            ' ToolStripButton5 on the chart form opens the chart options.
            d.Later(Of invoiceXP.frmStat)(Sub(s) s.ToolStripButton5.PerformClick())
            d.Later(Of invoiceXP.frmOptStat)(Sub(o)
                                                  ' The tab shown when options open from the histogram
                                                  ' must be 0.
                                                  nTab = o.TabControl1.SelectedIndex
                                                  ' Button5 opens the colour dialog, which the Colour
                                                  ' answer below fills with blue.
                                                  o.Button5.PerformClick()
                                              End Sub)
            d.Answer(Colour(Color.Blue))
            ' Button10 leaves the options. The asserts below show the colour was saved and the
            ' chart redrawn.
            d.Later(Of invoiceXP.frmOptStat)(Sub(o) o.Button10.PerformClick())
            d.Shown(Of invoiceXP.frmStat)(Sub(s) bChart = DirectCast(Dialogs.FindControl(s, Function(c) TypeOf c Is PictureBox), PictureBox).Image)
            OpenHistogram()
        End Using
        Assert.AreEqual(0, nTab)
        ' The colour is stored as its ARGB integer in text under CuloareBare in the private
        ' settings file.
        Assert.AreEqual(CStr(Color.Blue.ToArgb()), New invoiceXP.AppSettings(invoiceXP.AppSettings.Config.PrivateFile).GetSetting("CuloareBare"))
        ' Column x = 300 is scanned for any bar pixel in the saved blue.
        Assert.IsTrue(Enumerable.Range(0, bChart.Height).Any(Function(y) bChart.GetPixel(300, y).ToArgb() = Color.Blue.ToArgb()))
    End Sub

    <Test>
    Public Sub PiePreviewFollowsItsColourAndCancelSavesNothing()
        Dim cPreview As Color
        Using d As New Dialogs
            d.Later(Of invoiceXP.frmOptStat)(Sub(o)
                                                  ' Tab 1 holds the pie options. Button7 opens their
                                                  ' colour dialog.
                                                  o.TabControl1.SelectTab(1)
                                                  o.Button7.PerformClick()
                                              End Sub)
            d.Answer(Colour(Color.Green))
            d.Later(Of invoiceXP.frmOptStat)(Sub(o)
                                                  cPreview = o.PictureBox1.BackColor
                                                  ' Button11 leaves without saving, which the empty
                                                  ' setting below confirms.
                                                  o.Button11.PerformClick()
                                              End Sub)
            f.OptiuniStatisticiToolStripMenuItem.PerformClick()
        End Using
        Assert.AreEqual(Color.Green.ToArgb(), cPreview.ToArgb())
        Assert.AreEqual("", New invoiceXP.AppSettings(invoiceXP.AppSettings.Config.PrivateFile).GetSetting("PieGenFundal"))
    End Sub

    <Test>
    Public Sub ChartPrintPreviewShowsTheChartOnOnePage()
        Dim nPages As Integer, bInk As Boolean
        Using d As New Dialogs
            d.File(ListFile("fac", Invoice(), Invoice("1002")))
            d.Later(Of invoiceXP.frmStat)(Sub(s) s.ToolStripButton2.PerformClick())
            d.Shown(Of invoiceXP.frmStatTip)(Sub(t)
                                                  ' PreviewPrintController renders each page into an
                                                  ' image instead of sending it to a printer.
                                                  Dim pc As New Printing.PreviewPrintController
                                                  t.PrintDocument1.PrintController = pc
                                                  t.PrintDocument1.Print()
                                                  Dim pages() As Printing.PreviewPageInfo = pc.GetPreviewPageInfo()
                                                  nPages = pages.Length
                                                  ' The page is shrunk to 100 by 140 pixels. Ink is
                                                  ' any visible pixel with brightness under 0.9.
                                                  Dim b As New Bitmap(pages(0).Image, 100, 140)
                                                  bInk = Enumerable.Range(0, 140).Any(Function(y) Enumerable.Range(0, 100).Any(Function(x) b.GetPixel(x, y).A > 0 AndAlso b.GetPixel(x, y).GetBrightness() < 0.9))
                                              End Sub)
            d.Shown(Of invoiceXP.frmStat)()
            OpenHistogram()
        End Using
        Assert.AreEqual(1, nPages)
        Assert.IsTrue(bInk)
    End Sub

    ''' <summary>A year whose invoices add up to 0 in every month draws flat bars.</summary>
    <TestCase("119", "240"), TestCase("0", "0")>
    Public Sub ValueChartOfTheChosenYearIsDrawn(ByVal sFirstTotal As String, ByVal sSecondTotal As String)
        Dim nColours As Integer
        Using d As New Dialogs
            ' Totals of 119 and 240, or both 0. The zero case still has to draw flat bars.
            d.File(ListFile("fac", Invoice(sTotal:=sFirstTotal), Invoice("1002", sTotal:=sSecondTotal)))
            d.Later(Of invoiceXP.frmStatValAnul)(Sub(a)
                                                     a.ListBox1.SelectedIndex = 0
                                                     a.Button1.PerformClick()
                                                 End Sub)
            d.Shown(Of invoiceXP.frmStatVal)(Sub(v)
                                                 Dim b As Bitmap = DirectCast(Dialogs.FindControl(v, Function(c) TypeOf c Is PictureBox), PictureBox).Image
                                                 ' Every fourth pixel in both directions is sampled.
                                                 ' More than two distinct colours means something was
                                                 ' drawn besides the background.
                                                 nColours = (From x In Enumerable.Range(0, b.Width \ 4) From y In Enumerable.Range(0, b.Height \ 4) Select b.GetPixel(x * 4, y * 4).ToArgb()).Distinct().Count()
                                             End Sub)
            d.Shown(Of invoiceXP.frmStatValAnul)()
            f.DeschideFoaieToolStripMenuItem.PerformClick()
            f.HistogramaToolStripMenuItem2.PerformClick()
        End Using
        Assert.Greater(nColours, 2)
    End Sub

    <TestCase(12, 15), TestCase(1190, 2000)>
    Public Sub BarsAreScaledToTheAxis(ByVal nValue As Integer, ByVal nAxisTop As Integer)
        Dim pb As New PictureBox With {.Size = New Size(594, 368)}
        ' The shared histogram data is cleared so earlier tests leave no bars behind.
        invoiceXP.ContracteHistData.Clear()
        invoiceXP.ContracteHistData.Add(New invoiceXP.HistGraphData("Ian", nValue))
        invoiceXP.g = invoiceXP.GetGraphics(pb)
        invoiceXP.DrawVerticalAxis(invoiceXP.g, pb, Color.Black, Brushes.Black)
        invoiceXP.Draw3DBars(pb, Color.Red)
        ' The first non-transparent pixel from the top of column 300 marks the bar's top. For
        ' value 12 on a 15 axis this gives 333 − 298 × 12 / 15 = 94.6. For 1190 on 2000 it gives
        ' 333 − 177.3 = 155.7, within 2 pixels.
        Dim nTop As Integer = Enumerable.Range(0, pb.Height).First(Function(y) invoiceXP.bmap.GetPixel(300, y).A <> 0)
        ' The axis runs from y 333 up to y 35, 298 pixels for nAxisTop.
        Assert.AreEqual(333 - 298 * nValue / nAxisTop, nTop, 2)
    End Sub
End Class
