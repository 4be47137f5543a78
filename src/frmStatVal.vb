''' <summary>
''' Shows one chart per entry of frmStatValAnul.ListBox2, each on its own tab, for the entry
''' selected in frmStatValAnul.ListBox1. Each chart is either a histogram (axis, bars and labels) or
''' a pie, chosen by the shared flag bGraphType, with values from CalcVal over frmMain.ListView1
''' grouped by one of five period sizes. DeseneazaTaburile builds a new tab control and one picture
''' box per tab. For each tab it fills the shared series ContracteHistData or ContractePie, draws
''' through the shared g, and sets the shared bmap as the box image. A change of chart type after
''' the first, a change of period, and a return from the options dialog each call StergeTaburile and
''' then DeseneazaTaburile again. Export and copy find the selected tab's box by name in
''' myPicBoxCollection and render it into a new bitmap.
''' </summary>
Public Class frmStatVal
    ''' <summary>
    ''' Holds the picture boxes made by the last DeseneazaTaburile call, one per tab, in tab order.
    ''' The export and copy handlers search it for the selected tab's box, and it is handed to
    ''' StergeTaburile before each redraw.
    ''' </summary>
    Dim myPicBoxCollection As New Collection
    ''' <summary>
    ''' Starts True so that the first SelectedIndexChanged of ToolStripComboBox2 is ignored. After
    ''' that first event it stays False for the life of the form.
    ''' </summary>
    Private bPrimaData As Boolean = True

    ''' <summary>
    ''' Draws every tab for the period size PeriodicitateGrafic, which is the ToolStripComboBox1
    ''' index: 0 monthly, 1 two-month, 2 three-month, 3 four-month, 4 six-month.
    ''' frmStatValAnul.ListBox1 must have a selected item when this runs, because every chart and
    ''' the window title call ToString on SelectedItem. With no items in ListBox2, an empty tab
    ''' control is added and nothing else happens.
    ''' </summary>
    Private Sub DeseneazaTaburile(ByVal PeriodicitateGrafic As Byte)
        ' A fresh tab control is made on every call. It must keep the name "TabControl1", because
        ' the export and copy handlers look it up through Me.Controls.Item by that name.
        Dim TabControl1 As New TabControl
        Dim TabPage As TabPage
        Dim PictureBox1 As PictureBox

        ' Settings are read through a new AppSettings object on each call. This way, colours
        ' changed in the options dialog are looked up again on the redraw that follows it.
        Dim opt As New AppSettings(AppSettings.Config.PrivateFile)

        ' Emptied so that export and copy search only the boxes of this drawing. Each box is added
        ' again at the end of its tab's iteration.
        myPicBoxCollection.Clear()

        TabControl1.Name = "TabControl1"
        ' Fixed size 608 x 400 at (12, 37) on the form. The 594 x 368 picture box placed at (3, 3)
        ' on each page is sized to fit inside it.
        TabControl1.Size = New System.Drawing.Size(608, 400)
        TabControl1.Location = New System.Drawing.Point(12, 37)
        Controls.Add(TabControl1)

        ' One tab per ListBox2 entry, in list order. Index i is used both for the entry and, at
        ' the end of the loop, for the tab page just added.
        For i As Integer = 0 To frmStatValAnul.ListBox2.Items.Count - 1
            TabPage = New TabPage
            ' The tab text is the entry's text, and the box name at the end of this block is
            ' "PictureBox" plus the same text. For example, entry "Alfa" gives tab "Alfa" and box
            ' "PictureBoxAlfa", and export and copy depend on that pairing to find the box of the
            ' selected tab.
            TabPage.Name = "TabPage" & frmStatValAnul.ListBox2.Items(i).ToString
            TabPage.Text = frmStatValAnul.ListBox2.Items(i).ToString
            TabControl1.TabPages.Add(TabPage)

            PictureBox1 = New PictureBox
            PictureBox1.Location = New Point(3, 3)
            PictureBox1.Size = New Size(594, 368)
            ' When two entries have the same text, two boxes get the same name. Export and copy
            ' then always take the first one, whichever of the two tabs is selected.
            PictureBox1.Name = "PictureBox" & frmStatValAnul.ListBox2.Items(i).ToString

            'bGraphType = true <=======> Grafic tip Histograma
            'bGraphType = false <======> Grafic tip Pie
            If bGraphType = True Then
                'GRAFIC TIP Histograma
                Me.Text = "Statistici - Histogramă - " & frmStatValAnul.ListBox1.SelectedItem.ToString

                ' Histogram branch, taken when the shared bGraphType is True; the window title is
                ' set again on every pass with the same text. An empty CuloareFundal gives a white
                ' background. Otherwise the setting text is converted to an Integer for
                ' Color.FromArgb, so it must hold a packed ARGB number; text that is not a number
                ' makes the conversion throw.
                If opt.GetSetting("CuloareFundal") = "" Then
                    PictureBox1.BackColor = Color.White
                Else
                    PictureBox1.BackColor = Color.FromArgb(opt.GetSetting("CuloareFundal"))
                End If

                'Deseneaza axele si bonturile grafice
                g = GetGraphics(PictureBox1)
                ' A new bold 16-point font is made per tab and disposed once the title is drawn.
                ' For a 594-wide box and a title measured at 101 pixels, startX is (594 − 101) / 2
                ' = 246.5, which is stored as 246 in the Integer, since Visual Basic rounds halves
                ' to even. The title is drawn 10 pixels from the top.
                Dim myFont As New Font("Arial", 16, FontStyle.Bold)
                ' The title is centred on the box.
                Dim startX As Integer = (PictureBox1.Width - g.MeasureString(frmStatValAnul.ListBox2.Items(i).ToString, myFont).Width) / 2

                ' An empty CuloareTitlu draws the title with the shared black system brush, which
                ' is not disposed. A configured colour gets its own SolidBrush, which is disposed
                ' right after drawing.
                If opt.GetSetting("CuloareTitlu") = "" Then
                    g.DrawString(frmStatValAnul.ListBox2.Items(i).ToString, myFont, Brushes.Black, startX, 10)
                Else
                    Dim sb As New SolidBrush(Color.FromArgb(opt.GetSetting("CuloareTitlu")))
                    g.DrawString(frmStatValAnul.ListBox2.Items(i).ToString, myFont, sb, startX, 10)
                    sb.Dispose()
                End If
                myFont.Dispose()

                ' Cleared on each tab so that the bars of the previous tab do not stay in the
                ' shared series. The series is filled before the axis, bar and label helpers below
                ' are called.
                ContracteHistData.Clear()
                ' Each case builds the bar entries for one period size, in calendar order. Months
                ' are passed to CalcVal as two-digit text "01" to "12", together with the selected
                ' ListBox1 entry, this tab's entry and frmMain.ListView1. A value outside 0 to 4
                ' matches no case and leaves the series empty.
                Select Case PeriodicitateGrafic
                    ' Monthly: twelve bars labelled with three-letter month names, each holding
                    ' the CalcVal result of a single month.
                    Case 0 'Luna
                        ContracteHistData.Add(New HistGraphData("Ian", CalcVal("01", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1)))
                        ContracteHistData.Add(New HistGraphData("Feb", CalcVal("02", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1)))
                        ContracteHistData.Add(New HistGraphData("Mar", CalcVal("03", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1)))
                        ContracteHistData.Add(New HistGraphData("Apr", CalcVal("04", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1)))
                        ContracteHistData.Add(New HistGraphData("Mai", CalcVal("05", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1)))
                        ContracteHistData.Add(New HistGraphData("Iun", CalcVal("06", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1)))
                        ContracteHistData.Add(New HistGraphData("Iul", CalcVal("07", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1)))
                        ContracteHistData.Add(New HistGraphData("Aug", CalcVal("08", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1)))
                        ContracteHistData.Add(New HistGraphData("Sep", CalcVal("09", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1)))
                        ContracteHistData.Add(New HistGraphData("Oct", CalcVal("10", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1)))
                        ContracteHistData.Add(New HistGraphData("Noi", CalcVal("11", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1)))
                        ContracteHistData.Add(New HistGraphData("Dec", CalcVal("12", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1)))
                    ' Two-month periods: six bars, each adding the CalcVal results of two
                    ' consecutive months. For example, if months "03" and "04" give 100 and 250,
                    ' "Bimestrul II" gets 350.
                    Case 1 'Bimestrial
                        ContracteHistData.Add(New HistGraphData("Bimestrul I", CalcVal("01", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("02", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1)))
                        ContracteHistData.Add(New HistGraphData("Bimestrul II", CalcVal("03", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("04", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1)))
                        ContracteHistData.Add(New HistGraphData("Bimestrul III", CalcVal("05", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("06", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1)))
                        ContracteHistData.Add(New HistGraphData("Bimestrul IV", CalcVal("07", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("08", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1)))
                        ContracteHistData.Add(New HistGraphData("Bimestrul V", CalcVal("09", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("10", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1)))
                        ContracteHistData.Add(New HistGraphData("Bimestrul VI", CalcVal("11", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("12", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1)))
                    ' Three-month periods: four bars of three consecutive months each ("01"–"03",
                    ' "04"–"06", "07"–"09", "10"–"12").
                    Case 2 'Trimestrial
                        ContracteHistData.Add(New HistGraphData("Trimestrul I", CalcVal("01", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("02", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                        frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("03", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                        frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1)))
                        ContracteHistData.Add(New HistGraphData("Trimestrul II", CalcVal("04", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("05", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                        frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("06", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                        frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1)))
                        ContracteHistData.Add(New HistGraphData("Trimestrul III", CalcVal("07", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("08", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                        frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("09", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                        frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1)))
                        ContracteHistData.Add(New HistGraphData("Trimestrul IV", CalcVal("10", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("11", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                        frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("12", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                        frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1)))
                    ' Four-month periods: three bars of four consecutive months each ("01"–"04",
                    ' "05"–"08", "09"–"12"). With 10 in every month, each bar is 40.
                    Case 3 'Cuaternar
                        ContracteHistData.Add(New HistGraphData("Cuaternarul I", CalcVal("01", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("02", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                        frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("03", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                        frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("04", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                        frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1)))
                        ContracteHistData.Add(New HistGraphData("Cuaternarul II", CalcVal("05", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("06", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                        frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("07", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                        frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("08", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                        frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1)))
                        ContracteHistData.Add(New HistGraphData("Cuaternarul III", CalcVal("09", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("10", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                        frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("11", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                        frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("12", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                        frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1)))
                    ' Six-month periods: two bars, months "01"–"06" and "07"–"12". With 10 in
                    ' every month, each bar is 60, and together they equal the twelve monthly bars
                    ' of case 0.
                    Case 4 'Semestrial
                        ContracteHistData.Add(New HistGraphData("Semestrul I", CalcVal("01", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("02", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                        frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("03", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                        frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("04", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                        frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("05", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                        frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("06", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                        frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1)))
                        ContracteHistData.Add(New HistGraphData("Semestrul II", CalcVal("07", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("08", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                        frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("09", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                        frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("10", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                        frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("11", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                        frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("12", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                        frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1)))
                End Select

                ' Axis colour: black when CuloareAxe is empty, otherwise the ARGB integer read
                ' from the setting.
                Dim clr As Color
                If opt.GetSetting("CuloareAxe") = "" Then
                    clr = Color.Black
                Else
                    clr = Color.FromArgb(opt.GetSetting("CuloareAxe"))
                End If

                ' DrawVerticalAxis gets the shared g, the box, the axis colour and a brush for the
                ' scale. A brush made from CuloareGradatie is disposed after the call, while the
                ' black system brush is not.
                If opt.GetSetting("CuloareGradatie") = "" Then
                    DrawVerticalAxis(g, PictureBox1, clr, Brushes.Black)
                Else
                    Dim sb As New SolidBrush(Color.FromArgb(opt.GetSetting("CuloareGradatie")))
                    DrawVerticalAxis(g, PictureBox1, clr, sb)
                    sb.Dispose()
                End If

                ' Bars default to red. Otherwise they use the ARGB integer from CuloareBare.
                If opt.GetSetting("CuloareBare") = "" Then
                    Draw3DBars(PictureBox1, Color.Red)
                Else
                    Draw3DBars(PictureBox1, Color.FromArgb(opt.GetSetting("CuloareBare")))
                End If

                ' Entry labels default to black. A SolidBrush made from CuloareInreg lives only
                ' for this call and is disposed after it.
                If opt.GetSetting("CuloareInreg") = "" Then
                    WriteTheNames(PictureBox1, Brushes.Black)
                Else
                    Dim sb As New SolidBrush(Color.FromArgb(opt.GetSetting("CuloareInreg")))
                    WriteTheNames(PictureBox1, sb)
                    sb.Dispose()
                End If

                ' The box shows whatever the shared bmap holds once the title, axis, bars and
                ' labels are drawn. The image is assigned before g is disposed below.
                PictureBox1.Image = bmap

                ' Releases this tab's drawing surface. The next tab obtains a new one through
                ' GetGraphics.
                g.Dispose()
            Else
                'GRAFIC TIP Pie
                Me.Text = "Statistici - Pie - " & frmStatValAnul.ListBox1.SelectedItem.ToString

                ' Pie branch, taken when bGraphType is False. An empty PieGenFundal gives a white
                ' background; otherwise the setting must hold a packed ARGB integer, as for the
                ' histogram.
                If opt.GetSetting("PieGenFundal") = "" Then
                    PictureBox1.BackColor = Color.White
                Else
                    PictureBox1.BackColor = Color.FromArgb(opt.GetSetting("PieGenFundal"))
                End If

                ' Cleared per tab so that slices of the previous tab do not carry over into this
                ' pie.
                ContractePie.Clear()

                ' Same period grouping as the histogram, but each slice also carries a fixed
                ' colour and a full label. These colours are not read from settings, and a value
                ' outside 0 to 4 again leaves the series empty.
                Select Case PeriodicitateGrafic
                    ' Monthly: twelve slices, each with its own named colour and the full month
                    ' name as label.
                    Case 0 'Luna
                        ContractePie.Add(New PieGraphData(CalcVal("01", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1), Color.Blue, "Ianuarie"))
                        ContractePie.Add(New PieGraphData(CalcVal("02", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1), Color.Yellow, "Februarie"))
                        ContractePie.Add(New PieGraphData(CalcVal("03", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1), Color.LightGreen, "Martie"))
                        ContractePie.Add(New PieGraphData(CalcVal("04", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1), Color.Plum, "Aprilie"))
                        ContractePie.Add(New PieGraphData(CalcVal("05", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1), Color.Red, "Mai"))
                        ContractePie.Add(New PieGraphData(CalcVal("06", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1), Color.RosyBrown, "Iunie"))
                        ContractePie.Add(New PieGraphData(CalcVal("07", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1), Color.SeaGreen, "Iulie"))
                        ContractePie.Add(New PieGraphData(CalcVal("08", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1), Color.Turquoise, "August"))
                        ContractePie.Add(New PieGraphData(CalcVal("09", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1), Color.Tomato, "Septembrie"))
                        ContractePie.Add(New PieGraphData(CalcVal("10", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1), Color.DarkOrange, "Octombrie"))
                        ContractePie.Add(New PieGraphData(CalcVal("11", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1), Color.SaddleBrown, "Noiembrie"))
                        ContractePie.Add(New PieGraphData(CalcVal("12", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1), Color.HotPink, "Decembrie"))
                    ' Two-month slices add two consecutive months, as in the histogram. Their
                    ' colours reuse the first six monthly colours, in the same order.
                    Case 1 'Bimestrial
                        ContractePie.Add(New PieGraphData(CalcVal("01", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("02", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1), Color.Blue, "Bimestrul I"))
                        ContractePie.Add(New PieGraphData(CalcVal("03", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("04", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1), Color.Yellow, "Bimestrul II"))
                        ContractePie.Add(New PieGraphData(CalcVal("05", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("06", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1), Color.LightGreen, "Bimestrul III"))
                        ContractePie.Add(New PieGraphData(CalcVal("07", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("08", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1), Color.Plum, "Bimestrul IV"))
                        ContractePie.Add(New PieGraphData(CalcVal("09", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("10", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1), Color.Red, "Bimestrul V"))
                        ContractePie.Add(New PieGraphData(CalcVal("11", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("12", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1), Color.RosyBrown, "Bimestrul VI"))
                    ' Three-month slices use their own palette: cyan, magenta, yellow and black.
                    Case 2 'Trimestrial
                        ContractePie.Add(New PieGraphData(CalcVal("01", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("02", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("03", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1), Color.Cyan, "Trimestrul I"))
                        ContractePie.Add(New PieGraphData(CalcVal("04", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("05", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("06", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1), Color.Magenta, "Trimestrul II"))
                        ContractePie.Add(New PieGraphData(CalcVal("07", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("08", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("09", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1), Color.Yellow, "Trimestrul III"))
                        ContractePie.Add(New PieGraphData(CalcVal("10", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("11", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("12", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1), Color.Black, "Trimestrul IV"))
                    ' Four-month slices are coloured red, green and blue. Each adds four
                    ' consecutive months, so with 10 per month every slice is 40.
                    Case 3 'Cuaternar
                        ContractePie.Add(New PieGraphData(CalcVal("01", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("02", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("03", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("04", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1), Color.Red, "Cuaternarul I"))
                        ContractePie.Add(New PieGraphData(CalcVal("05", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("06", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("07", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("08", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1), Color.Green, "Cuaternarul II"))
                        ContractePie.Add(New PieGraphData(CalcVal("09", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("10", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("11", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("12", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1), Color.Blue, "Cuaternarul III"))
                    ' Two six-month slices, red and blue, covering months "01"–"06" and "07"–"12".
                    Case 4 'Semestrial
                        ContractePie.Add(New PieGraphData(CalcVal("01", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("02", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("03", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("04", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("05", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("06", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1), Color.Red, "Semestrul I"))

                        ContractePie.Add(New PieGraphData(CalcVal("07", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("08", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("09", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("10", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("11", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1) + _
                                                                 CalcVal("12", frmStatValAnul.ListBox1.SelectedItem.ToString, _
                                                                 frmStatValAnul.ListBox2.Items(i).ToString, frmMain.ListView1), Color.Blue, "Semestrul II"))

                End Select

                ' The drawing surface for this box is taken only after the series is filled.
                ' DrawThePie gets no arguments, so this call must stay ahead of it.
                g = GetGraphics(PictureBox1)
                DrawThePie()
                ' As in the histogram branch, the box shows the shared bmap, assigned before g is
                ' disposed.
                PictureBox1.Image = bmap

                g.Dispose()

            End If

            ' Pages are appended in loop order to a control that started empty, so TabPages(i) is
            ' the page made at the top of this iteration.
            TabControl1.TabPages(i).Controls.Add(PictureBox1)
            ' Registers the box so that export and copy can find it by name.
            myPicBoxCollection.Add(PictureBox1)
        Next
        
    End Sub

    ''' <summary>
    ''' Closing this form also closes frmStatValAnul, whose two list boxes feed every chart, and
    ''' then disposes this form.
    ''' </summary>
    Private Sub frmStatVal_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Runs whenever this form closes, including through the close button's Me.Close.
        frmStatValAnul.Close()
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' Sets the two toolbar combo boxes from the current state. Drawing is left to their change
    ''' handlers.
    ''' </summary>
    Private Sub frmStatVal_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Index 0 must be the "Histogramă" item and index 1 the "Pie" item, because the handlers
        ' map the box text back to bGraphType. The change event this raises is the one swallowed
        ' by bPrimaData.
        If bGraphType = True Then
            ToolStripComboBox2.SelectedIndex = 0
        Else
            ToolStripComboBox2.SelectedIndex = 1
        End If

        ' Starts with monthly periods. When this changes the index, the period handler runs and
        ' draws the first set of tabs.
        ToolStripComboBox1.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Saves the chart of the selected tab to an image file chosen by the user.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        SaveFileDialog1.FileName = "grafic"
        SaveFileDialog1.Title = "Exportă grafic"
        SaveFileDialog1.InitialDirectory = Application.StartupPath
        ' Seven output types are offered. FilterIndex is 1-based, so 1 preselects BMP.
        SaveFileDialog1.Filter = "BMP - Windows Bitmap|*.bmp|JPG - JPEG Bitmaps|*.jpg|GIF - CompuServe Bitmap|*.gif|PNG - Portable Network Graphics|*.png|TIF - Tagged Image File Format|*.tif|EMF - Enhanced Metafile Format|*.emf|WMF - Windows Metafile Format|*.wmf"
        SaveFileDialog1.FilterIndex = 1
        ' RestoreDirectory makes the dialog put the process's current directory back after it
        ' closes.
        SaveFileDialog1.RestoreDirectory = True

        Dim mformat As System.Drawing.Imaging.ImageFormat

        ' Nothing happens when the dialog is cancelled.
        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Try
                ' The image format is chosen by GetImageFormat from the full chosen file name. Its
                ' result is passed to every Save below.
                mformat = GetImageFormat(SaveFileDialog1.FileName)
                For Each c As Control In myPicBoxCollection
                    ' Matches the box named "PictureBox" plus the selected tab's text. If there is
                    ' no tab control or no selected tab, the resulting exception lands in the
                    ' Catch and is reported.
                    If c.Name = "PictureBox" & CType(Me.Controls.Item("TabControl1"), TabControl).SelectedTab.Text Then
                        ' A new bitmap the size of the box's client area. DrawToBitmap paints the
                        ' box into it as displayed, so the background colour and the chart image
                        ' both end up in the file.
                        Dim bm As Bitmap = New Bitmap(CType(c, PictureBox).ClientSize.Width, CType(c, PictureBox).ClientSize.Height)
                        CType(c, PictureBox).DrawToBitmap(bm, CType(c, PictureBox).ClientRectangle)
                        ' Overwrites an existing file of the same name. Any error from Save, or
                        ' from GetImageFormat above, goes to the message box below.
                        bm.Save(SaveFileDialog1.FileName, mformat)
                        bm.Dispose()
                        ' Only the first matching box is saved.
                        Exit For
                    End If
                Next
            Catch ex As Exception
                ' Every exception inside the Try shows this message with ex.Message appended. The
                ' form stays open and nothing is retried.
                MessageBox.Show("A apărut o eroare în timp ce încercam să export graficul." & vbNewLine & _
                                ex.Message, "Eroare la export", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Copies the selected tab's chart to the clipboard and then opens frmStatTip modally.
    ''' </summary>
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        Dim mformat As System.Drawing.Imaging.ImageFormat

        mformat = GetImageFormat(SaveFileDialog1.FileName)
        ' Uses the same name match as export: "PictureBox" plus the selected tab's text, first
        ' match only.
        For Each c As Control In myPicBoxCollection
            If c.Name = "PictureBox" & CType(Me.Controls.Item("TabControl1"), TabControl).SelectedTab.Text Then
                ' The box is rendered the same way as in export, so the copy includes the
                ' background colour.
                Dim bm As Bitmap = New Bitmap(CType(c, PictureBox).ClientSize.Width, CType(c, PictureBox).ClientSize.Height)
                CType(c, PictureBox).DrawToBitmap(bm, CType(c, PictureBox).ClientRectangle)
                ' The clipboard is emptied first, so only the formats set below remain on it.
                Clipboard.Clear()
                ' As in frmStat, also under the name frmStatTip reads, and not disposed.
                Dim oDate As New DataObject(bm)
                ' The same bitmap is stored a second time under a custom application format name,
                ' next to the standard bitmap format that the DataObject constructor sets.
                oDate.SetData("invoiceXP.Grafic", bm)
                ' Placed without the copy flag, so the data stays on the clipboard only while this
                ' application is running.
                Clipboard.SetDataObject(oDate)
                Exit For
            End If
        Next

        ' Shown even when no box matched, in which case the clipboard has just been emptied and
        ' holds nothing new.
        frmStatTip.ShowDialog()
    End Sub

    ''' <summary>
    ''' Opens the options dialog on the histogram or pie page, then redraws all tabs once the dialog
    ''' closes.
    ''' </summary>
    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        ' Page 0 of frmOptStat is opened for histograms and page 1 for pies.
        If bGraphType = True Then
            frmOptStat.TabControl1.SelectTab(0)
            frmOptStat.ShowDialog()
        Else
            frmOptStat.TabControl1.SelectTab(1)
            frmOptStat.ShowDialog()
        End If

        ' Runs after the modal dialog returns, so the redraw reads the colours as they are after
        ' the dialog.
        StergeTaburile(Me, myPicBoxCollection)

        ' Resyncs the shared bGraphType from the combo box text. Text other than the two known
        ' items leaves the flag as it was.
        Select Case ToolStripComboBox2.Text
            Case "Histogramă"
                bGraphType = True
            Case "Pie"
                bGraphType = False
        End Select
        ' The combo box index becomes the period size and must lie in 0 to 4 to choose a case.
        DeseneazaTaburile(CType(ToolStripComboBox1.SelectedIndex, Byte))
    End Sub

    ''' <summary>
    ''' Switches between histogram and pie, except on the first change, which is skipped.
    ''' </summary>
    Private Sub ToolStripComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripComboBox2.SelectedIndexChanged
        ' Clears the flag on its first use, so every later change reaches the redraw below.
        If bPrimaData = True Then
            bPrimaData = False
            Exit Sub
        End If

        ' Every redraw calls StergeTaburile with the form and the box collection before
        ' DeseneazaTaburile adds a fresh TabControl1.
        StergeTaburile(Me, myPicBoxCollection)

        ' "Histogramă" must match the combo box item exactly, including the final "ă". Otherwise
        ' the flag keeps its previous value.
        Select Case ToolStripComboBox2.Text
            Case "Histogramă"
                bGraphType = True
            Case "Pie"
                bGraphType = False
        End Select
        ' The period size is kept from ToolStripComboBox1, so only the chart type changes.
        DeseneazaTaburile(CType(ToolStripComboBox1.SelectedIndex, Byte))
    End Sub

    ''' <summary>
    ''' Redraws every tab for the newly chosen period size, keeping the current chart type.
    ''' </summary>
    Private Sub ToolStripComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripComboBox1.SelectedIndexChanged
        ' Same order as the other redraws: StergeTaburile first, then DeseneazaTaburile with the
        ' new index.
        StergeTaburile(Me, myPicBoxCollection)
        DeseneazaTaburile(CType(ToolStripComboBox1.SelectedIndex, Byte))
    End Sub

    ''' <summary>
    ''' Opens the help file named in HelpProvider1.HelpNamespace, with this form as parent.
    ''' </summary>
    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        System.Windows.Forms.Help.ShowHelp(Me, HelpProvider1.HelpNamespace)
    End Sub

    ''' <summary>
    ''' Closes the form, which raises FormClosing and so also closes frmStatValAnul.
    ''' </summary>
    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        Me.Close()
    End Sub

End Class
