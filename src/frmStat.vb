' Builds a statistics window with one tab per entry of frmMain.ListBox1, each holding a PictureBox
' that shows either a histogram or a pie chart of per-period totals. DeseneazaTaburile does the
' work. For each entry it sums NumaraInreg values over one-, two-, three-, four- or six-month
' buckets and refills the shared ContracteHistData or ContractePie list. It then renders through
' the shared g and bmap and records the box in myPicBoxCollection. The combo boxes and the options
' button call StergeTaburile and redraw, with the shared bGraphType choosing the chart kind and
' the first combo's index choosing the period. The export and copy buttons find the selected tab's
' box by name in that collection and render it to a fresh bitmap.
Imports System.Drawing.Text
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging

Public Class frmStat

    ''' <summary>
    ''' Holds the PictureBoxes of the latest drawing, in tab order. The export and copy buttons
    ''' search it by name, and it is passed to StergeTaburile before each redraw.
    ''' </summary>
    Dim myPicBoxCollection As New Collection

    ''' <summary>
    ''' PeriodicitateGrafic picks the bucketing: 0 gives twelve months, 1 six two-month groups, 2
    ''' four three-month groups, 3 three four-month groups, and 4 two six-month groups. The chart
    ''' kind is taken from bGraphType rather than from a parameter, so callers set bGraphType first.
    ''' </summary>
    Private Sub DeseneazaTaburile(ByVal PeriodicitateGrafic As Byte)
        ' A new TabControl is built on every call. Callers therefore run StergeTaburile before
        ' calling again, so that only one set of tabs is on the form.
        Dim objTabControl As New TabControl
        Dim nrInregistrari As Integer
        Dim newPic As PictureBox
        Dim newTab As TabPage
        ' A new AppSettings is made on each call, and every colour below is read through it at
        ' drawing time. A redraw after the options dialog therefore goes through it again.
        Dim settings As New AppSettings(AppSettings.Config.PrivateFile)

        ' Emptied first so that the collection holds only the boxes created by this call. The name
        ' lookups in the export and copy handlers then cannot reach a box from an earlier drawing.
        myPicBoxCollection.Clear()

        'creez un tabcontrol
        objTabControl.Name = "TabControl1"
        ' The 608x400 control placed at 12,37 leaves room above it for the toolbar. The 594x368
        ' box placed at 3,3 inside each page fits within it.
        objTabControl.Size = New Size(608, 400)
        objTabControl.Location = New Point(12, 37)
        ' The export and copy handlers look this control up as Controls("TabControl1"), so the
        ' name set above must stay in step with those lookups.
        Me.Controls.Add(objTabControl)

        'creez si adaug taburi
        For nrInregistrari = 0 To frmMain.ListBox1.Items.Count - 1

            'adaug taburile
            newTab = New TabPage
            ' The tab text is the raw ListBox entry. The box name below is "PictureBox" plus the
            ' same text, and that pairing is what lets the buttons find the box of the selected
            ' tab.
            newTab.Name = "TabPage" & frmMain.ListBox1.Items(nrInregistrari).ToString
            newTab.Text = frmMain.ListBox1.Items(nrInregistrari).ToString
            objTabControl.TabPages.Add(newTab)

            'adaug PictureBox la tabul respectiv
            newPic = New PictureBox
            newPic.Location = New Point(3, 3)
            newPic.Size = New Size(594, 368)
            ' Two ListBox entries with the same text give two boxes with the same name. The
            ' lookups stop at the first match, so only the earlier one is ever exported or copied.
            newPic.Name = "PictureBox" & frmMain.ListBox1.Items(nrInregistrari).ToString

            ' bGraphType True draws a histogram and False draws a pie. Both branches end the same
            ' way: the image goes into the box, g is disposed, and the box is added to its tab and
            ' to the collection.
            If bGraphType Then
                Me.Text = "Statistici - Histogramă"

                ' An empty setting falls back to white. Otherwise the stored text is passed to
                ' Color.FromArgb, so it must convert to the Integer ARGB value. The same rule
                ' holds for every colour setting read below.
                If Not (settings.GetSetting("CuloareFundal") = "") Then
                    newPic.BackColor = Color.FromArgb(settings.GetSetting("CuloareFundal"))
                Else : newPic.BackColor = Color.White
                End If

                ' g is not declared in this method and is shared with the drawing routines. It is
                ' fetched for this box before any drawing, and the title is drawn on it
                ' immediately.
                g = GetGraphics(newPic) 'obtin acces la suprafata grafica

                Dim drawFont As New Font("Arial", 16, FontStyle.Bold)

                'setez semnificatia denumirii
                Dim drawX As Integer = CInt((newPic.Width - g.MeasureString(frmMain.ListBox1.Items(nrInregistrari).ToString, drawFont).Width) / 2)

                If settings.GetSetting("CuloareTitlu") = "" Then
                    ' drawX is the left edge that centres the title in the box. DrawString uses it
                    ' as the left edge of the title, which is drawn 10 px from the top.
                    g.DrawString(frmMain.ListBox1.Items(nrInregistrari).ToString, drawFont, Brushes.Black, drawX, 10)
                Else
                    ' A brush is built only when a title colour is stored. It is disposed right
                    ' after use, whereas the shared Brushes.Black in the other branch is never
                    ' disposed.
                    Dim drawSolidBrush As New System.Drawing.SolidBrush(Color.FromArgb(settings.GetSetting("CuloareTitlu")))
                    g.DrawString(frmMain.ListBox1.Items(nrInregistrari).ToString, drawFont, drawSolidBrush, drawX, 10)
                    drawSolidBrush.Dispose()
                End If
                drawFont.Dispose()

                ' The list is cleared for each tab, so one entry's totals never carry over into
                ' the next tab's bars.
                ContracteHistData.Clear()
    
                ' Each bucket is the sum of NumaraInreg values for two-digit month codes "01" to
                ' "12", each taken for this tab's entry over frmMain.ListView1. An index outside 0
                ' to 4 matches no case and leaves the list empty.
                Select Case PeriodicitateGrafic
                    Case 0 'lunar
                        ' Monthly mode adds twelve entries, one per month code. The bar label is
                        ' the three-letter month name.
                        ContracteHistData.Add(New HistGraphData("Ian", NumaraInreg("01", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1)))
                        ContracteHistData.Add(New HistGraphData("Feb", NumaraInreg("02", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1)))
                        ContracteHistData.Add(New HistGraphData("Mar", NumaraInreg("03", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1)))
                        ContracteHistData.Add(New HistGraphData("Apr", NumaraInreg("04", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1)))
                        ContracteHistData.Add(New HistGraphData("Mai", NumaraInreg("05", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1)))
                        ContracteHistData.Add(New HistGraphData("Iun", NumaraInreg("06", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1)))
                        ContracteHistData.Add(New HistGraphData("Iul", NumaraInreg("07", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1)))
                        ContracteHistData.Add(New HistGraphData("Aug", NumaraInreg("08", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1)))
                        ContracteHistData.Add(New HistGraphData("Sep", NumaraInreg("09", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1)))
                        ContracteHistData.Add(New HistGraphData("Oct", NumaraInreg("10", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1)))
                        ContracteHistData.Add(New HistGraphData("Noi", NumaraInreg("11", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1)))
                        ContracteHistData.Add(New HistGraphData("Dec", NumaraInreg("12", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1)))
                    Case 1 'bimestrial
                        ' Two-month buckets pair the codes in order, 01+02 through 11+12. For
                        ' example, values 3 and 5 for January and February give 8 for the first
                        ' bucket.
                        ContracteHistData.Add(New HistGraphData("Bimestrul I", NumaraInreg("01", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                      NumaraInreg("02", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1)))

                        ContracteHistData.Add(New HistGraphData("Bimestrul II", NumaraInreg("03", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                      NumaraInreg("04", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1)))

                        ContracteHistData.Add(New HistGraphData("Bimestrul III", NumaraInreg("05", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                      NumaraInreg("06", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1)))

                        ContracteHistData.Add(New HistGraphData("Bimestrul IV", NumaraInreg("07", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                      NumaraInreg("08", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1)))

                        ContracteHistData.Add(New HistGraphData("Bimestrul V", NumaraInreg("09", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                      NumaraInreg("10", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1)))

                        ContracteHistData.Add(New HistGraphData("Bimestrul VI", NumaraInreg("11", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                      NumaraInreg("12", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1)))

                    Case 2 'trimestrial
                        ' Three-month buckets sum 01 to 03, 04 to 06, 07 to 09 and 10 to 12. For
                        ' example, 4, 0 and 3 give 7 for the first quarter.
                        ContracteHistData.Add(New HistGraphData("Trimestrul I", NumaraInreg("01", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                      NumaraInreg("02", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                      NumaraInreg("03", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1)))

                        ContracteHistData.Add(New HistGraphData("Trimestrul II", NumaraInreg("04", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                      NumaraInreg("05", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                      NumaraInreg("06", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1)))

                        ContracteHistData.Add(New HistGraphData("Trimestrul III", NumaraInreg("07", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                      NumaraInreg("08", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                      NumaraInreg("09", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1)))

                        ContracteHistData.Add(New HistGraphData("Trimestrul IV", NumaraInreg("10", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                      NumaraInreg("11", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                      NumaraInreg("12", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1)))
                    Case 3 ' cuaternar
                        ' Four-month buckets split the year into three groups: 01 to 04, 05 to 08
                        ' and 09 to 12.
                        ContracteHistData.Add(New HistGraphData("Cuaternarul I", NumaraInreg("01", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                      NumaraInreg("02", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                      NumaraInreg("03", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                      NumaraInreg("04", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1)))

                        ContracteHistData.Add(New HistGraphData("Cuaternarul II", NumaraInreg("05", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                      NumaraInreg("06", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                      NumaraInreg("07", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                      NumaraInreg("08", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1)))

                        ContracteHistData.Add(New HistGraphData("Cuaternarul III", NumaraInreg("09", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                      NumaraInreg("10", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                      NumaraInreg("11", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                      NumaraInreg("12", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1)))
                    Case 4 'semestrial
                        ' Six-month buckets split the year into two halves, 01 to 06 and 07 to 12,
                        ' so the histogram has two bars.
                        ContracteHistData.Add(New HistGraphData("Semestrul I", NumaraInreg("01", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                      NumaraInreg("02", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                      NumaraInreg("03", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                      NumaraInreg("04", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                      NumaraInreg("05", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                      NumaraInreg("06", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1)))

                        ContracteHistData.Add(New HistGraphData("Semestrul II", NumaraInreg("07", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                     NumaraInreg("08", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                     NumaraInreg("09", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                     NumaraInreg("10", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                     NumaraInreg("11", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                     NumaraInreg("12", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1)))
                End Select

                'culoarea axelor si gradatiei
                Dim culoare As Color

                'culoarea axelor
                If settings.GetSetting("CuloareAxe") = "" Then
                    ' The axis colour is used for the axis lines. The labelling brush is chosen
                    ' separately below from its own setting.
                    culoare = Color.Black
                Else : culoare = Color.FromArgb(settings.GetSetting("CuloareAxe"))
                End If

                'culoarea valorilor
                If settings.GetSetting("CuloareGradatie") = "" Then
                    ' DrawVerticalAxis is the only call here that receives g explicitly. The box
                    ' is passed as well, and the brush is used for the scale values.
                    DrawVerticalAxis(g, newPic, culoare, Brushes.Black)
                Else
                    Dim drawSolidBrush As New SolidBrush(Color.FromArgb(settings.GetSetting("CuloareGradatie")))
                    DrawVerticalAxis(g, newPic, culoare, drawSolidBrush)
                    drawSolidBrush.Dispose()
                End If

                'culoarea barelor
                If settings.GetSetting("CuloareBare") = "" Then
                    ' Draw3DBars is given only the box and a colour, with red as the default. It
                    ' runs after ContracteHistData is filled and before the image is taken from
                    ' bmap.
                    Draw3DBars(newPic, Color.Red)
                Else : Draw3DBars(newPic, Color.FromArgb(settings.GetSetting("CuloareBare")))
                End If

                'culoarea denumiri inreg
                If settings.GetSetting("CuloareInreg") = "" Then
                    ' The bucket labels are written last, after the bars, so they are drawn over
                    ' them.
                    WriteTheNames(newPic, Brushes.Black)
                Else
                    Dim drawSolidBrush As New SolidBrush(Color.FromArgb(settings.GetSetting("CuloareInreg")))
                    WriteTheNames(newPic, drawSolidBrush)
                    drawSolidBrush.Dispose()
                End If

                ' The box image is taken from the shared bmap only after every drawing step has
                ' finished. Assigning it earlier would show a partly drawn chart.
                newPic.Image = bmap ' transfer grafic in picture box
                ' g is disposed once per tab, because the next pass fetches a new one through
                ' GetGraphics for its own box.
                g.Dispose() 'efectuez un dipose pt obiectul grafic

                'adaug imaginea in tabul respectiv
                objTabControl.TabPages(nrInregistrari).Controls.Add(newPic)

                'adaug in colectie
                myPicBoxCollection.Add(newPic)

            Else
                ' The caption is set again on every pass. The value is the same each time, so the
                ' last tab leaves it unchanged.
                Me.Text = "Statistici - Pie"

                ' The pie background has its own setting, separate from the histogram's. When it
                ' is empty, the box is white.
                If Not (settings.GetSetting("PieGenFundal") = "") Then
                    newPic.BackColor = Color.FromArgb(settings.GetSetting("PieGenFundal"))
                Else : newPic.BackColor = Color.White
                End If

                ' The pie list is cleared for each tab, for the same reason as ContracteHistData.
                ' Each entry carries a value, a fixed slice colour and a full period name.
                ContractePie.Clear()
                ' The buckets match the histogram's month groupings exactly. Only the colours and
                ' labels differ, and the colours repeat across the different periodicities.
                Select Case PeriodicitateGrafic
                    Case 0 'lunar
                        ' Twelve slices, one per month code, each with its own fixed colour.
                        ContractePie.Add(New PieGraphData((NumaraInreg("01", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1)), Color.Blue, "Ianuarie"))
                        ContractePie.Add(New PieGraphData(NumaraInreg("02", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1), Color.Yellow, "Februarie"))
                        ContractePie.Add(New PieGraphData(NumaraInreg("03", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1), Color.LightGreen, "Martie"))
                        ContractePie.Add(New PieGraphData(NumaraInreg("04", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1), Color.Plum, "Aprilie"))
                        ContractePie.Add(New PieGraphData(NumaraInreg("05", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1), Color.Red, "Mai"))
                        ContractePie.Add(New PieGraphData(NumaraInreg("06", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1), Color.RosyBrown, "Iunie"))
                        ContractePie.Add(New PieGraphData(NumaraInreg("07", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1), Color.SeaGreen, "Iulie"))
                        ContractePie.Add(New PieGraphData(NumaraInreg("08", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1), Color.Turquoise, "August"))
                        ContractePie.Add(New PieGraphData(NumaraInreg("09", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1), Color.Tomato, "Septembrie"))
                        ContractePie.Add(New PieGraphData(NumaraInreg("10", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1), Color.DarkOrange, "Octombrie"))
                        ContractePie.Add(New PieGraphData(NumaraInreg("11", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1), Color.SaddleBrown, "Noiembrie"))
                        ContractePie.Add(New PieGraphData(NumaraInreg("12", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1), Color.HotPink, "Decembrie"))
                    Case 1 'bimestrial
                        ContractePie.Add(New PieGraphData((NumaraInreg("01", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                         NumaraInreg("02", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1)), Color.Blue, "Bimestrul I"))

                        ContractePie.Add(New PieGraphData((NumaraInreg("03", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                         NumaraInreg("04", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1)), Color.Yellow, "Bimestrul II"))

                        ContractePie.Add(New PieGraphData((NumaraInreg("05", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                         NumaraInreg("06", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1)), Color.LightGreen, "Bimestrul III"))

                        ContractePie.Add(New PieGraphData((NumaraInreg("07", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                         NumaraInreg("08", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1)), Color.Plum, "Bimestrul IV"))

                        ContractePie.Add(New PieGraphData((NumaraInreg("09", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                         NumaraInreg("10", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1)), Color.Red, "Bimestrul V"))

                        ContractePie.Add(New PieGraphData((NumaraInreg("11", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                         NumaraInreg("12", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1)), Color.RosyBrown, "Bimestrul VI"))
                    Case 2 'trimestrial
                        ' Quarter slices use cyan, magenta, yellow and black, unlike the two-month
                        ' set, which reuses the monthly colours in order.
                        ContractePie.Add(New PieGraphData((NumaraInreg("01", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                         NumaraInreg("02", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                         NumaraInreg("03", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1)), Color.Cyan, _
                                                         "Trimestrul I"))

                        ContractePie.Add(New PieGraphData((NumaraInreg("04", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                         NumaraInreg("05", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                         NumaraInreg("06", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1)), Color.Magenta, _
                                                         "Trimestrul II"))

                        ContractePie.Add(New PieGraphData((NumaraInreg("07", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                         NumaraInreg("08", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                         NumaraInreg("09", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1)), Color.Yellow, _
                                                         "Trimestrul III"))

                        ContractePie.Add(New PieGraphData((NumaraInreg("10", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                         NumaraInreg("11", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                         NumaraInreg("12", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1)), Color.Black, _
                                                         "Trimestrul IV"))
                    Case 3 'cuaternar
                        ' Four-month slices are red, green and blue.
                        ContractePie.Add(New PieGraphData((NumaraInreg("01", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                         NumaraInreg("02", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                         NumaraInreg("03", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                         NumaraInreg("04", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1)), Color.Red, _
                                                         "Cuaternarul I"))

                        ContractePie.Add(New PieGraphData((NumaraInreg("05", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                         NumaraInreg("06", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                         NumaraInreg("07", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                         NumaraInreg("08", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1)), Color.Green, _
                                                         "Cuaternarul II"))

                        ContractePie.Add(New PieGraphData((NumaraInreg("09", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                         NumaraInreg("10", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                         NumaraInreg("11", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                         NumaraInreg("12", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1)), Color.Blue, _
                                                         "Cuaternarul III"))

                    Case 4 'semestrial
                        ' The two halves of the year reuse red and blue.
                        ContractePie.Add(New PieGraphData((NumaraInreg("01", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                        NumaraInreg("02", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                        NumaraInreg("03", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                        NumaraInreg("04", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                        NumaraInreg("05", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                        NumaraInreg("06", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1)), Color.Red, _
                                                        "Semestrul I"))

                        ContractePie.Add(New PieGraphData((NumaraInreg("07", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                         NumaraInreg("08", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                         NumaraInreg("09", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                         NumaraInreg("10", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                         NumaraInreg("11", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1) + _
                                                         NumaraInreg("12", frmMain.ListBox1.Items(nrInregistrari).ToString, frmMain.ListView1)), Color.Blue, _
                                                         "Semestrul II"))
                End Select


                'obtin acces la suprafata grafica
                g = GetGraphics(newPic)

                'desenez pie
                DrawThePie()

                ' As in the histogram branch, bmap is assigned only after DrawThePie has run on
                ' the g fetched for this box.
                newPic.Image = bmap ' transfer grafic in picture box
                ' g is disposed per tab here as well. Note that the pie branch fetches g only
                ' after the data list is filled, not before as the histogram branch does.
                g.Dispose() 'efectuez un dipose pt obiectul grafic

                'adaug imaginea in tabul respectiv
                objTabControl.TabPages(nrInregistrari).Controls.Add(newPic)

                'adaug in colectie
                myPicBoxCollection.Add(newPic)
            End If

        Next nrInregistrari

    End Sub

    Private Sub frmMainStat_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Disposing while closing releases the form together with the boxes and bitmaps it owns.
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Load sets both combos. Setting the chart-kind combo raises its handler, which bPrimaData
    ''' skips. Setting the period combo to index 0 is what triggers the first drawing, through
    ''' ToolStripComboBox1_SelectedIndexChanged.
    ''' </summary>
    Private Sub frmMainStat_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Index 0 stands for histogram and 1 for pie. The handlers map the combo's text back to
        ' bGraphType, so item 0 must read "Histogramă" and item 1 "Pie".
        If bGraphType Then
            ToolStripComboBox2.SelectedIndex = 0
        Else
            ToolStripComboBox2.SelectedIndex = 1
        End If

        ToolStripComboBox1.SelectedIndex = 0 'set pe lunar
    End Sub
    ''' <summary>
    ''' Exports the chart on the selected tab to an image file chosen by the user. Any exception
    ''' from lookup, rendering or saving is shown in a message box.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        'salveaza imaginea
        Dim imgFrmt As ImageFormat

        ' The default name "grafic" has no extension. With the dialog's default AddExtension, the
        ' extension of the selected filter is appended.
        SaveFileDialog1.FileName = "grafic"
        SaveFileDialog1.Title = "Exportă grafic"
        SaveFileDialog1.InitialDirectory = Application.StartupPath()
        ' Filter indices run from 1 to 7: BMP, JPG, GIF, PNG, TIF, EMF and WMF. FilterIndex 1
        ' below makes BMP the default.
        SaveFileDialog1.Filter = "BMP - Windows Bitmap|*.bmp|JPG - JPEG Bitmaps|*.jpg|GIF - CompuServe Bitmap|*.gif|PNG - Portable Network Graphics|*.png|TIF - Tagged Image File Format|*.tif|EMF - Enhanced Metafile Format|*.emf|WMF - Windows Metafile Format|*.wmf"
        SaveFileDialog1.FilterIndex = 1
        ' RestoreDirectory puts the process's current directory back after the dialog closes, so
        ' browsing elsewhere does not change it.
        SaveFileDialog1.RestoreDirectory = True

        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Try
                ' The format is chosen by GetImageFormat from the file name the user entered.
                imgFrmt = GetImageFormat(SaveFileDialog1.FileName)

                'caut in colectie
                For Each ctrl As Control In myPicBoxCollection
                    ' The selected tab's text plus the "PictureBox" prefix rebuilds the name given
                    ' to that tab's box in DeseneazaTaburile.
                    If ctrl.Name = "PictureBox" & DirectCast(Controls("TabControl1"), TabControl).SelectedTab.Text Then
                        'obtin o copie pt imaginea curenta
                        Dim tmpBMap As New Bitmap(DirectCast(ctrl, PictureBox).ClientSize.Width, DirectCast(ctrl, PictureBox).ClientSize.Height)
                        ' DrawToBitmap renders the box as it appears on screen, with background
                        ' colour and image, into a bitmap of its client size. With no border that
                        ' size is 594x368.
                        DirectCast(ctrl, PictureBox).DrawToBitmap(tmpBMap, DirectCast(ctrl, PictureBox).ClientRectangle)

                        ' The temporary bitmap is saved and then disposed. The box keeps its own
                        ' image untouched.
                        tmpBMap.Save(SaveFileDialog1.FileName, imgFrmt)
                        tmpBMap.Dispose()
                        ' Leaves the loop after the first box whose name matches.
                        GoTo nextstep
                    End If
                Next
nextstep:

            Catch ex As Exception
                ' The message text adds the exception's message after a line break, so failures
                ' such as a write error are shown instead of ending the program.
                MessageBox.Show("A apărut o eroare în timp ce încercam să export graficul." & vbNewLine & ex.Message, "Eroare la export", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Renders the selected tab's box into a bitmap, puts it on the clipboard, then opens
    ''' frmStatTip modally. The dialog opens even when no box matched.
    ''' </summary>
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        Dim imgFrmt As ImageFormat

        imgFrmt = GetImageFormat(SaveFileDialog1.FileName)

        'caut in colectie
        For Each ctrl As Control In myPicBoxCollection
            ' Uses the same name-based lookup as the export button, so the same duplicate-name and
            ' first-match rules apply.
            If ctrl.Name = "PictureBox" & DirectCast(Controls("TabControl1"), TabControl).SelectedTab.Text Then
                'obtin o copie pt imaginea curenta
                Dim tmpBMap As New Bitmap(DirectCast(ctrl, PictureBox).ClientSize.Width, DirectCast(ctrl, PictureBox).ClientSize.Height)
                ' As in the export handler, the bitmap has the box's client size and shows its
                ' background as well as its image.
                DirectCast(ctrl, PictureBox).DrawToBitmap(tmpBMap, DirectCast(ctrl, PictureBox).ClientRectangle)

                'copiez imaginea in clipboard
                Clipboard.Clear()
                ' The chart reaches frmStatTip only through the clipboard; the dialog is shown
                ' with no image argument.
                ' Besides the image, the chart goes under the name frmStatTip reads, since Mono's
                ' clipboard gives no image back; it is read when asked for, so it is not disposed.
                Dim oDate As New DataObject(tmpBMap)
                oDate.SetData("invoiceXP.Grafic", tmpBMap)
                Clipboard.SetDataObject(oDate)
                ' Stops at the first matching box, so only one bitmap goes to the clipboard.
                GoTo nextstep
            End If
        Next
nextstep:
        'afisez formul de select tipografica
        frmStatTip.ShowDialog()
    End Sub


    ''' <summary>
    ''' Opens the options dialog on the tab for the current chart kind, with index 0 for histogram
    ''' and 1 for pie. ShowDialog is modal, so the redraw below starts only after the dialog closes
    ''' and reads the settings as they are then.
    ''' </summary>
    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        If bGraphType Then
            frmOptStat.TabControl1.SelectTab(0)
            frmOptStat.ShowDialog()
        Else
            frmOptStat.TabControl1.SelectTab(1)
            frmOptStat.ShowDialog()
        End If

        ' The old tabs are cleared and everything is redrawn, even if nothing was changed in the
        ' dialog.
        StergeTaburile(Me, myPicBoxCollection)

        ' bGraphType is set again from the combo's text. Text matching neither label leaves it
        ' unchanged.
        Select Case ToolStripComboBox2.Text
            Case "Histogramă"
                bGraphType = True
            Case "Pie"
                bGraphType = False
        End Select

        ' The period combo's index is passed as the Byte periodicity. Indices 0 to 4 map to the
        ' five bucket sizes in DeseneazaTaburile.
        DeseneazaTaburile(ToolStripComboBox1.SelectedIndex)
    End Sub

    ''' <summary>
    ''' Starts True so that the first selection change, which comes from Load at startup, is ignored
    ''' by the chart-kind handler.
    ''' </summary>
    Private bPrimaData As Boolean = True
    Private Sub ToolStripComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripComboBox2.SelectedIndexChanged

        ' Load sets this combo before the period combo. Skipping this first event leaves the first
        ' drawing to the period handler, once a period is selected.
        If bPrimaData Then
            bPrimaData = False
            Exit Sub
        End If

        ' DeseneazaTaburile adds a new TabControl1 on each call, and Controls("TabControl1")
        ' returns the first control of that name. StergeTaburile therefore runs with the form and
        ' the box collection before each redraw.
        StergeTaburile(Me, myPicBoxCollection)

        Select Case ToolStripComboBox2.Text
            Case "Histogramă"
                bGraphType = True
            Case "Pie"
                bGraphType = False
        End Select

        DeseneazaTaburile(ToolStripComboBox1.SelectedIndex)


    End Sub

    Private Sub ToolStripComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripComboBox1.SelectedIndexChanged

        ' Before the first drawing there is no control with this name, so the lookup returns
        ' Nothing and nothing is removed.
        StergeTaburile(Me, myPicBoxCollection)

        ' The new index chooses the bucketing. The chart kind stays whatever bGraphType already
        ' holds.
        DeseneazaTaburile(ToolStripComboBox1.SelectedIndex)

    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        ' Opens the help file named by HelpProvider1's HelpNamespace, with this form as the
        ' parent.
        Help.ShowHelp(Me, HelpProvider1.HelpNamespace)
    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        ' Closing raises FormClosing, which disposes the form.
        Me.Close()
    End Sub

End Class
