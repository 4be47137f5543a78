Imports System.Net
Imports System.Net.Sockets
Imports invoiceXP

''' <summary>Each report sent by e-mail (frmEMail) to a local aiosmtpd that keeps the messages in a maildir.</summary>
<TestFixture>
Public Class EMailTests
    Inherits MainWindowFixture
    ''' <summary>
    ''' The Python aiosmtpd process, started once for the whole fixture and killed in
    ''' StopMailServer.
    ''' </summary>
    Private oServer As Process
    Private nPort As Integer
    Private sMaildir As String

    <OneTimeSetUp>
    Public Sub StartMailServer()
        ' The Mailbox handler writes each received message as a file under the maildir's "new"
        ' folder, which Send reads back.
        nPort = FreePort()
        sMaildir = Path.Combine(TempFolder(), "mail")
        oServer = Process.Start(New ProcessStartInfo("/usr/bin/python3", "-m aiosmtpd -n -l 127.0.0.1:" & nPort & " -c aiosmtpd.handlers.Mailbox " & sMaildir) With {.UseShellExecute = False})
        ' Polls up to 100 times at 100 ms, about 10 seconds, until a TCP connect succeeds. If the
        ' server never answers, setup still goes on and the sends fail later.
        For i As Integer = 1 To 100
            Try
                Using New TcpClient("127.0.0.1", nPort)
                End Using
                Exit For
            Catch ex As SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
    End Sub

    <OneTimeTearDown>
    Public Sub StopMailServer()
        ' WaitForExit makes sure the process is gone before the fixture ends.
        oServer.Kill()
        oServer.WaitForExit()
    End Sub

    <SetUp>
    Public Sub OpenInvoiceList()
        ' Every test starts with one invoice imported, because the reports are built from the
        ' invoice list.
        Using d As New Dialogs
            d.File(ListFile("fac", Invoice()))
            f.DeschideFoaieToolStripMenuItem.PerformClick()
        End Using
    End Sub

    Private Shared Function FreePort() As Integer
        ' Port 0 lets the system pick a free loopback port, which can be read from the endpoint
        ' once the listener has started.
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        FreePort = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
    End Function

    ''' <summary>
    ''' Fills the server, port, sender and recipient boxes in that order and sends with Button1. nTo
    ''' is the port number, not a recipient.
    ''' </summary>
    Private Sub Fill(ByVal m As frmEMail, ByVal nTo As Integer, ByVal sTo As String)
        m.TextBox1.Text = "127.0.0.1"
        m.TextBox2.Text = nTo.ToString()
        m.TextBox3.Text = "firma@example.com"
        m.TextBox4.Text = sTo
        m.Button1.PerformClick()
    End Sub

    ''' <summary>Opens the report from its menu item and selection form, sends it, and returns the HTML attached to the received message.</summary>
    Private Function Send(Of TSel As Form, TRap As Form)(ByVal oItem As ToolStripMenuItem, ByVal open As Action(Of TSel), ByVal email As Action(Of TRap)) As String
        ' The answers run inner dialogs first. The selection form opens the report, the report
        ' opens frmEMail, and Fill sends. Reply closes the result message. Then the report and the
        ' selection form are closed in the order their modal loops unwind.
        Using d As New Dialogs
            d.Later(open)
            d.Later(email)
            d.Later(Of frmEMail)(Sub(m) Fill(m, nPort, "client@example.com"))
            d.Reply(DialogResult.OK).Shown(Of TRap)().Shown(Of TSel)()
            oItem.PerformClick()
            ' Only the success message is expected. A failed send would add its own text.
            Assert.AreEqual({"Mesajul a fost expediat."}, d.Messages)
        End Using
        ' Takes the file in "new" with the latest write time, which is the message this call just
        ' sent.
        Dim sMail As String = File.ReadAllText(Directory.GetFiles(Path.Combine(sMaildir, "new")).OrderBy(Function(s) File.GetLastWriteTime(s)).Last())
        ' Skips the 20 characters of the attachment's file name marker. The attachment's base64
        ' body then runs up to the next MIME boundary line, which starts with "--".
        ' FromBase64String ignores the line breaks in between.
        sMail = sMail.Substring(sMail.IndexOf("filename=raport.html") + 20)
        Return Text.Encoding.UTF8.GetString(Convert.FromBase64String(sMail.Substring(0, sMail.IndexOf("--"))))
    End Function

    ''' <summary>
    ''' Selects the first entry of the selection list and confirms it.
    ''' </summary>
    Private Shared Sub Pick(ByVal oList As ListBox, ByVal oButton As Button)
        oList.SelectedIndex = 0
        oButton.PerformClick()
    End Sub

    <Test>
    Public Sub BuyersReportIsSent()
        ' The buyers report should carry the product cell of the imported invoice.
        StringAssert.Contains("<td>Produs A</td>", Send(Of frmRapSelCump, frmRapCump)(f.CumpărătoriToolStripMenuItem1,
            Sub(s) Pick(s.ListBox1, s.Button1), Sub(r) r.ToolStripButton2.PerformClick()))
    End Sub

    <Test>
    Public Sub CountiesReportIsSent()
        StringAssert.Contains("<td>SC Client SRL</td>", Send(Of frmRapSelJud, frmRapJud)(f.JudeteToolStripMenuItem,
            Sub(s) Pick(s.ListBox1, s.Button1), Sub(r) r.ToolStripButton2.PerformClick()))
    End Sub

    <Test>
    Public Sub ProductsReportIsSent()
        StringAssert.Contains("<td>SC Client SRL</td>", Send(Of frmRapSelPS, frmRapPS)(f.ProduseServiciiToolStripMenuItem1,
            Sub(s) Pick(s.ListBox1, s.Button1), Sub(r) r.ToolStripButton2.PerformClick()))
    End Sub

    <Test>
    Public Sub InvoicesIssuedReportSendsTheSelectedTab()
        ' The picker is set to a date earlier than the sample invoice's date. The report's third
        ' tab is selected before e-mailing, and the test expects the HTML sent to hold that tab's
        ' invoice number and its TOTAL line.
        Dim sHtml As String = Send(Of frmRapFactEmiseSel, frmRapFactEmise)(f.FacturiEmiseToolStripMenuItem2,
            Sub(s)
                s.DateTimePicker1.Value = New Date(2024, 1, 1)
                s.Button1.PerformClick()
            End Sub,
            Sub(r)
                r.TabControl1.SelectedIndex = 2
                r.ToolStripButton2.PerformClick()
            End Sub)
        StringAssert.Contains("<td>1001</td>", sHtml)
        StringAssert.Contains("TOTAL:", sHtml)
    End Sub

    <Test>
    Public Sub EmptyRecipientAndFailedSendKeepTheDialogAndTheServerIsRemembered()
        ' A port that was just freed and that nothing listens on, so every send to it fails.
        Dim nClosed As Integer = FreePort()
        Dim sServer As String = Nothing
        Using d As New Dialogs
            ' The first Fill has an empty recipient and should be refused. Later keeps frmEMail
            ' open, so the second Fill retries on the same form and the send fails. Shown then
            ' closes it, the report's button opens a new frmEMail whose fields are read, and the
            ' remaining forms are closed.
            d.Later(Of frmRapSelCump)(Sub(s) Pick(s.ListBox1, s.Button1))
            d.Later(Of frmRapCump)(Sub(r) r.ToolStripButton2.PerformClick())
            d.Later(Of frmEMail)(Sub(m) Fill(m, nClosed, ""))
            d.Reply(DialogResult.OK)
            d.Later(Of frmEMail)(Sub(m) Fill(m, nClosed, "client@example.com"))
            d.Reply(DialogResult.OK).Shown(Of frmEMail)()
            d.Later(Of frmRapCump)(Sub(r) r.ToolStripButton2.PerformClick())
            d.Shown(Of frmEMail)(Sub(m) sServer = m.TextBox1.Text & ":" & m.TextBox2.Text & " " & m.TextBox3.Text)
            d.Shown(Of frmRapCump)().Shown(Of frmRapSelCump)()
            f.CumpărătoriToolStripMenuItem1.PerformClick()
            Assert.AreEqual("Introduceţi adresa destinatarului!", d.Messages(0))
            StringAssert.StartsWith("Mesajul nu a putut fi expediat", d.Messages(1))
        End Using
        ' The new frmEMail should show the server, port and sender typed into the first one.
        Assert.AreEqual("127.0.0.1:" & nClosed & " firma@example.com", sServer)
    End Sub
End Class
