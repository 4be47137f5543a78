''' <summary>Instrumente › Configurare... (frmDate), through frmMain's item and the dialog's own controls.</summary>
<TestFixture>
Public Class ConfigTests
    Inherits MainWindowFixture

    ''' <summary>
    ''' These tests open frmDate from frmMain's menu, set its controls and press OK. They then check
    ''' what the rest of the program sees: the settings in the private file, the shared bPlatitorTVA
    ''' flag, which print form an invoice opens, the HTML export, and the values shown on reopening.
    ''' One test covers a refused IBAN and one covers the logo's copy on disk.
    ''' </summary>
    Private Const IBAN As String = "RO49AAAA1B31007593840000"

    <TearDown>
    Public Sub ClearVatFlag()
        ' Saving with the VAT box checked sets this shared flag, so it is cleared to keep it from
        ' reaching other tests.
        invoiceXP.GeneralProc.bPlatitorTVA = False
    End Sub

    <Test>
    Public Sub SavedValuesReachPrintAndExportAndShowAgain()
        Using d As New Dialogs
            d.Shown(Of invoiceXP.frmDate)(Sub(x)
                                              x.txtDenumire.Text = "Firma Test SRL"
                                              x.txtIBAN1.Text = IBAN
                                              x.rbA5.Checked = True
                                              x.chkPlatitorTVA.Checked = True
                                              x.btnOK.PerformClick()
                                          End Sub)
            f.DateIdentificareFurnizorToolStripMenuItem.PerformClick()
            Assert.IsTrue(invoiceXP.GeneralProc.bPlatitorTVA)

            ' An invoice file is opened and selected so that the print button and the export have
            ' something to work on.
            d.File(ListFile("fac", Invoice()))
            f.DeschideFoaieToolStripMenuItem.PerformClick()
            f.ListView1.Items(0).Selected = True
            Dim bA5 As Boolean = False
            ' Choosing A5 is expected to make the print button open frmTipA5_1.
            d.Shown(Of invoiceXP.frmTipA5_1)(Sub(p) bA5 = True)
            f.ToolStripButton11.PerformClick()
            Assert.IsTrue(bA5)

            Dim sHtml As String = Path.Combine(TempFolder(), "factura.html")
            d.File(sHtml)
            f.ExportăÎnFormatHTMLToolStripMenuItem.PerformClick()
            ' The exported name is expected to carry " DEMO" after the saved name.
            StringAssert.Contains("Firma Test SRL DEMO", File.ReadAllText(sHtml))
            StringAssert.Contains(IBAN, File.ReadAllText(sHtml))

            Dim sShown As String = Nothing
            ' The two Booleans concatenate as "True", so the expected text ends in "TrueTrue".
            d.Shown(Of invoiceXP.frmDate)(Sub(x) sShown = x.txtDenumire.Text & x.txtIBAN1.Text & x.rbA5.Checked & x.chkPlatitorTVA.Checked)
            f.DateIdentificareFurnizorToolStripMenuItem.PerformClick()
            Assert.AreEqual("Firma Test SRL" & IBAN & "TrueTrue", sShown)
        End Using
    End Sub

    <Test>
    Public Sub InvalidIbanIsRefusedAndNothingSaved()
        Using d As New Dialogs
            d.Later(Of invoiceXP.frmDate)(Sub(dlg)
                                              dlg.txtDenumire.Text = "Firma Test SRL"
                                              ' The check digits "00" make this IBAN invalid. The
                                              ' refusal message is expected to quote it.
                                              dlg.txtIBAN2.Text = "RO00AAAA1B31007593840000"
                                              dlg.btnOK.PerformClick()
                                          End Sub).Reply(DialogResult.OK).Shown(Of invoiceXP.frmDate)()
            f.DateIdentificareFurnizorToolStripMenuItem.PerformClick()
            StringAssert.Contains("RO00AAAA1B31007593840000", d.Messages.Single())
            ' An empty Denumire after OK shows that the refusal saved none of the fields.
            Assert.AreEqual("", New invoiceXP.AppSettings(invoiceXP.AppSettings.Config.PrivateFile).GetSetting("Denumire"))
        End Using
    End Sub

    <Test>
    Public Sub ChosenLogoIsCopiedBesideTheProgramAndClearedAgain()
        Dim sImagine As String = Path.Combine(TempFolder(), "logo.png")
        ' The three bytes are not a real image. The test only checks that they are copied
        ' unchanged.
        File.WriteAllBytes(sImagine, {1, 2, 3})
        Dim sTmp As String = Path.Combine(Path.GetDirectoryName(GetType(invoiceXP.frmDate).Assembly.Location), "logo.tmp")
        Using d As New Dialogs
            d.Later(Of invoiceXP.frmDate)(Sub(dlg)
                                                  dlg.TabControl1.SelectedTab = dlg.TabPage4
                                                  dlg.btnLogo.PerformClick()
                                              End Sub).File(sImagine).Shown(Of invoiceXP.frmDate)(Sub(x) x.btnOK.PerformClick())
            f.DateIdentificareFurnizorToolStripMenuItem.PerformClick()
            ' The Logo setting holds "DA" while a logo is set and an empty string once it is
            ' cleared.
            Assert.AreEqual("DA", New invoiceXP.AppSettings(invoiceXP.AppSettings.Config.PrivateFile).GetSetting("Logo"))
            CollectionAssert.AreEqual({1, 2, 3}, File.ReadAllBytes(sTmp))

            d.Shown(Of invoiceXP.frmDate)(Sub(x)
                                              x.TabControl1.SelectedTab = x.TabPage4
                                              x.btnStergeLogo.PerformClick()
                                              x.btnOK.PerformClick()
                                          End Sub)
            f.DateIdentificareFurnizorToolStripMenuItem.PerformClick()
            Assert.AreEqual("", New invoiceXP.AppSettings(invoiceXP.AppSettings.Config.PrivateFile).GetSetting("Logo"))
        End Using
        ' The copy beside the program is removed so that later runs start without a logo.
        File.Delete(sTmp)
    End Sub
End Class
