''' <summary>The Administrare lists, each opened from its frmMain item and worked through its own buttons.</summary>
<TestFixture>
Public Class AdminTests
    Inherits MainWindowFixture
    ''' <summary>
    ''' These tests open each Administrare list from frmMain's menu, fill its text boxes through Add
    ''' and press its buttons. Rows turns a ListView into one string that can be compared. Preview
    ''' renders a print form's document and records what it printed in sPrint. The tests and Preview
    ''' share sPrint, and TearDown resets it. Each callback is registered before the menu item is
    ''' clicked, because the click is what shows the form.
    ''' </summary>
    Private sPrint As String = ""

    <TearDown>
    Public Sub CloseListForms()
        ' Setting a My.Forms default instance to Nothing drops it, so the next test's click builds
        ' a fresh form instead of reusing this one's rows and boxes.
        With invoiceXP.My.MyProject.Forms
            .frmCump = Nothing : .frmDlg = Nothing : .frmProdServ = Nothing : .frmElab = Nothing : .frmCont = Nothing
        End With
        sPrint = ""
    End Sub

    ''' <summary>Fills the boxes in column order and clicks Adaugă.</summary>
    Private Shared Sub Add(ByVal x As invoiceXP.frmLista, ByVal ParamArray values() As String)
        ' Values go into boxes by position: values(0) into TextBox1, values(1) into TextBox2, and
        ' so on. Each value needs a box of that name directly in the form's Controls.
        For i As Integer = 0 To values.Length - 1
            x.Controls("TextBox" & i + 1).Text = values(i)
        Next
        x.Button1.PerformClick()
    End Sub

    Private Shared Function Rows(ByVal lv As ListView) As String
        ' Rows are joined by ";" and their cells by ",". For example, two rows a|b and c|d give
        ' "a,b;c,d", and an empty list gives "".
        Return String.Join(";", lv.Items.Cast(Of ListViewItem).Select(Function(r) String.Join(",", r.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))))
    End Function

    ''' <summary>Answers a print form: notes its name, whether it prints the search results, and the pages it renders.</summary>
    Private Function Preview(ByVal p As Form) As Boolean
        Dim c As PrintPreviewControl = Dialogs.FindControl(p, Function(k) TypeOf k Is PrintPreviewControl)
        ' A form without a PrintPreviewControl is not a print form, so the function returns False
        ' and leaves it unanswered.
        If c Is Nothing Then Return False
        ' The PreviewPrintController renders the pages into memory instead of sending them to a
        ' printer, so they can be counted afterwards.
        Dim pc As New Printing.PreviewPrintController
        c.Document.PrintController = pc
        c.Document.Print()
        ' For example, "frmCumpTip True 1" means frmCumpTip printed the search results on one
        ' page.
        sPrint = p.Name & " " & invoiceXP.GeneralProc.bTipCauta & " " & pc.GetPreviewPageInfo().Length
        p.Close()
        Return True
    End Function

    <Test>
    Public Sub BuyersAreAddedChangedFoundPrintedDeletedAndKept()
        Dim sFound As String = "", sSearchPrint As String = "", sKept As String = ""
        Using d As New Dialogs, m As New Dialogs
            ' Preview answers the print form opened from the search results, and Yes confirms the
            ' deletion of the second buyer.
            m.Answer(AddressOf Preview).Reply(DialogResult.Yes)
            d.Shown(Of invoiceXP.frmCump)(Sub(x)
                                              Add(x, "SC Alfa SRL", "J40/1/2020", "RO111", "Str. Unu 1", "Bucuresti", "RO49AAAA1B31007593840000", "Banca A")
                                              Add(x, "SC Beta SRL", "J12/2/2021", "RO222", "Str. Doi 2", "Cluj", "", "Banca B")
                                              x.ListView1.Items(0).Selected = True
                                              x.TextBox5.Text = "Ilfov"
                                              x.Button2.PerformClick()
                                              ' The lower-case "Ilfov" is expected to be found by
                                              ' "ILF", so the search ignores case.
                                              x.TextBoxCauta.Text = "ILF"
                                              x.Button4.PerformClick()
                                              sFound = Rows(x.ListView2)
                                              x.Button5.PerformClick()
                                              sSearchPrint = sPrint
                                              x.ListView1.Items(1).Selected = True
                                              x.Button3.PerformClick()
                                          End Sub)
            f.CumpărătoriToolStripMenuItem.PerformClick()
            ' On the second opening, Preview answers the print of the whole list, which overwrites
            ' sPrint.
            m.Answer(AddressOf Preview)
            d.Shown(Of invoiceXP.frmCump)(Sub(x)
                                              sKept = Rows(x.ListView1)
                                              x.Button5.PerformClick()
                                          End Sub)
            f.CumpărătoriToolStripMenuItem.PerformClick()
        End Using
        ' This is Alfa's row after the city was changed to Ilfov, in column order.
        Const sAlfa As String = "SC Alfa SRL,J40/1/2020,RO111,Str. Unu 1,Ilfov,RO49AAAA1B31007593840000,Banca A"
        Assert.AreEqual(sAlfa, sFound)
        Assert.AreEqual("frmCumpTip True 1", sSearchPrint)
        Assert.AreEqual(sAlfa, sKept)
        Assert.AreEqual("frmCumpTip False 1", sPrint)
    End Sub

    <Test>
    Public Sub EmptyNameBadIbanAndBadCnpAreRefused()
        ' The counter starts at -1, so the final check also fails if either callback never ran.
        Dim nRows As Integer = -1
        Using d As New Dialogs, m As New Dialogs
            ' One OK dismisses each of the three refusals in turn.
            m.Reply(DialogResult.OK).Reply(DialogResult.OK).Reply(DialogResult.OK)
            d.Shown(Of invoiceXP.frmCont)(Sub(x)
                                              Add(x, "", "Banca A")
                                              ' The check digits "00" make this IBAN invalid,
                                              ' unlike the "49" used elsewhere.
                                              Add(x, "RO00AAAA1B31007593840000", "Banca A")
                                              nRows = x.ListView1.Items.Count
                                          End Sub)
            f.ConturiToolStripMenuItem.PerformClick()
            d.Shown(Of invoiceXP.frmElab)(Sub(x)
                                              Add(x, "Maria Ionescu", "CI", "XY", "654321", "2800101123450")
                                              nRows += x.ListView1.Items.Count
                                          End Sub)
            f.CompletatDeToolStripMenuItem.PerformClick()
            Assert.AreEqual({"Completaţi câmpul ""Cont IBAN""!", "Contul IBAN introdus nu este valid!", "CNP-ul introdus nu este valid!"}, m.Messages)
        End Using
        Assert.AreEqual(0, nRows)
    End Sub

    <Test>
    Public Sub LastPageButtonOfAnEmptyListStaysOnItsPage()
        Dim errors As New List(Of String)
        For Each item As ToolStripMenuItem In {f.CumpărătoriToolStripMenuItem, f.ProduseserviciiToolStripMenuItem, f.CompletatDeToolStripMenuItem, f.ConturiToolStripMenuItem}
            Using d As New Dialogs, m As New Dialogs
                m.Answer(Function(p)
                             ' Only print forms, whose names end in "Tip", are handled here. Every
                             ' other form is passed over.
                             If Not p.Name.EndsWith("Tip") Then Return False
                             Try
                                 CType(Dialogs.FindControl(p, Function(c) TypeOf c Is ToolStrip AndAlso CType(c, ToolStrip).Items.ContainsKey("ToolStripButton5")), ToolStrip).Items("ToolStripButton5").PerformClick()
                             Catch ex As Exception
                                 ' Catching the error here lets the remaining lists still be
                                 ' tried, and all failures are reported together at the end.
                                 errors.Add(p.Name & ": " & ex.Message)
                             End Try
                             p.Close()
                             Return True
                         End Function)
                d.Shown(Of invoiceXP.frmLista)(Sub(x) x.Button5.PerformClick())
                item.PerformClick()
            End Using
        Next
        CollectionAssert.IsEmpty(errors)
    End Sub

    ''' <summary>Adds the entry on the list form the item opens, opens it again and prints the whole list.</summary>
    Private Function AddedKeptPrinted(ByVal item As ToolStripMenuItem, ByVal ParamArray values() As String) As String
        Dim sKept As String = ""
        Using d As New Dialogs, m As New Dialogs
            d.Shown(Of invoiceXP.frmLista)(Sub(x) Add(x, values))
            item.PerformClick()
            m.Answer(AddressOf Preview)
            d.Shown(Of invoiceXP.frmLista)(Sub(x)
                                               sKept = Rows(x.ListView1)
                                               x.Button5.PerformClick()
                                           End Sub)
            item.PerformClick()
        End Using
        ' When no print form is answered, sPrint stays empty and the result ends in a space, as
        ' the Delegaţi case expects.
        Return sKept & " " & sPrint
    End Function

    <Test>
    Public Sub EachOtherListKeepsItsOwnEntriesAndPrintsThem()
        Assert.AreEqual("Ion Popescu,AB,123456,SPCLEP Sector 1,auto,B-01-ABC ", AddedKeptPrinted(f.DelegatiToolStripMenuItem, "Ion Popescu", "AB", "123456", "SPCLEP Sector 1", "auto", "B-01-ABC"))
        Assert.AreEqual("Produs A,P1,buc,50,- frmProdServTip False 1", AddedKeptPrinted(f.ProduseserviciiToolStripMenuItem, "Produs A", "P1", "buc", "50", "-"))
        Assert.AreEqual("Maria Ionescu,CI,XY,654321,2800101123452,- frmElabTip False 1", AddedKeptPrinted(f.CompletatDeToolStripMenuItem, "Maria Ionescu", "CI", "XY", "654321", "2800101123452", "-"))
        Assert.AreEqual("RO49AAAA1B31007593840000,Banca Test,LEI,- frmContTip False 1", AddedKeptPrinted(f.ConturiToolStripMenuItem, "RO49AAAA1B31007593840000", "Banca Test", "LEI", "-"))
    End Sub
End Class
