''' <summary>Chart options (frmOptStat), chart print (frmStatTip) and the histogram's scale.</summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class StatisticsTests
    <TestCase(12, 15), TestCase(1190, 2000)>
    Public Sub BarsAreScaledToTheAxis(ByVal nValue As Integer, ByVal nAxisTop As Integer)
        Dim pb As New PictureBox With {.Size = New Size(594, 368)}
        invoiceXP.ContracteHistData.Clear()
        invoiceXP.ContracteHistData.Add(New invoiceXP.HistGraphData("Ian", nValue))
        invoiceXP.g = invoiceXP.GetGraphics(pb)
        invoiceXP.DrawVerticalAxis(invoiceXP.g, pb, Color.Black, Brushes.Black)
        invoiceXP.Draw3DBars(pb, Color.Red)
        Dim nTop As Integer = Enumerable.Range(0, pb.Height).First(Function(y) invoiceXP.bmap.GetPixel(300, y).A <> 0)
        ' The axis runs from y 333 up to y 35, 298 pixels for nAxisTop.
        Assert.AreEqual(333 - 298 * nValue / nAxisTop, nTop, 2)
    End Sub
End Class
