''' <summary>
''' Chart colours: tab 0 for the histogram, tab 1 for the pie. Each button shows its colour and
''' carries its settings key in Tag; OK saves them all, Cancel closes without saving.
''' </summary>
Public Class frmOptStat

    Private Function Butoane() As Button()
        Return New Button() {Button1, Button2, Button3, Button4, Button5, Button6, Button7, Button8, Button9}
    End Function

    Private Sub frmOptStat_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Disposed so the next opening reads the saved colours again.
        Me.Dispose()
    End Sub

    Private Sub frmOptStat_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim settings As New AppSettings(AppSettings.Config.PrivateFile)

        ' The designer gives each button the colour the charts use when its key is empty.
        For Each b As Button In Butoane()
            If settings.GetSetting(b.Tag) <> "" Then b.BackColor = Color.FromArgb(settings.GetSetting(b.Tag))
        Next

        ' Sample slices for the preview, in the trimester colours of frmStat. The charts refill
        ' ContractePie before they draw a pie.
        ContractePie.Clear()
        ContractePie.Add(New PieGraphData(4, Color.Cyan, "Trimestrul I"))
        ContractePie.Add(New PieGraphData(3, Color.Magenta, "Trimestrul II"))
        ContractePie.Add(New PieGraphData(2, Color.Yellow, "Trimestrul III"))
        ContractePie.Add(New PieGraphData(1, Color.Black, "Trimestrul IV"))
        DeseneazaPreview()
    End Sub

    Private Sub DeseneazaPreview()
        PictureBox1.BackColor = Button7.BackColor
        g = GetGraphics(PictureBox1)
        DrawThePreviewPie(Button8.BackColor, Button9.BackColor)
        PictureBox1.Image = bmap
        g.Dispose()
    End Sub

    Private Sub Culoare_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click, Button2.Click, Button3.Click, Button4.Click, Button5.Click, Button6.Click, Button7.Click, Button8.Click, Button9.Click
        ColorDialog1.Color = DirectCast(sender, Button).BackColor
        If ColorDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            DirectCast(sender, Button).BackColor = ColorDialog1.Color
            DeseneazaPreview()
        End If
    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        Dim settings As New AppSettings(AppSettings.Config.PrivateFile)

        For Each b As Button In Butoane()
            settings.SaveSetting(b.Tag, b.BackColor.ToArgb().ToString())
        Next
    End Sub

End Class
