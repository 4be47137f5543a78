''' <summary>
''' Draws the contract charts into the shared Graphics g: a bar chart of monthly contract counts
''' from ContracteHistData, and a pie chart with a legend from ContractePie. The bar chart needs a
''' fixed order of calls. DrawVerticalAxis sets LungimeLinieVert and leaves the rounded maximum in
''' NrMaxContracte, Draw3DBars scales by both and sets LatimeBara, and WriteTheNames uses that width
''' to put each month name under its bar. GetGraphics builds bmap and returns a Graphics over it,
''' and every routine except DrawVerticalAxis draws through the field g, so g must be set before
''' they run. StergeTaburile clears the old chart tabs.
''' </summary>
Module Grafice
    'graph type -> bar or pie
    Public bGraphType As Boolean

    ''' <summary>
    ''' Recomputed by DrawVerticalAxis from the highest Contracte value and left at the top of the
    ''' axis, that value rounded up to a whole label step; Draw3DBars divides by it to scale bar heights.
    ''' </summary>
    Public NrMaxContracte As Double     'fixes the nr of graph lines based on the highest number of contracts in the year

    ''' <summary>
    ''' One pie slice; its sweep is its Amount's share of the total of all slices, and the legend
    ''' shows Description with the Amount.
    ''' </summary>
    Structure PieGraphData
        Public Amount As Single             'the value that'll dictate the pie sectors
        Public Clr As Color
        Public Description As String

        ''' <summary>
        ''' The Integer amount is widened to Single, so pie angles are computed in floating point.
        ''' </summary>
        Public Sub New(ByVal amt As Integer, ByVal col As Color, ByVal desc As String)
            Amount = amt
            Clr = col
            Description = desc
        End Sub
    End Structure

    ''' <summary>
    ''' One bar of the bar chart; the list order gives the order of the bars and labels from left to
    ''' right.
    ''' </summary>
    Structure HistGraphData
        Public Luna As String           'name of the month that the graph data represents
        Public Contracte As Integer     'nr of contracts that the graph shows

        Public Sub New(ByVal Luna As String, ByVal Contracte As Integer)
            Me.Luna = Luna
            Me.Contracte = Contracte
        End Sub
    End Structure

    ''' <summary>
    ''' Holds only PieGraphData items; the typed For Each loops cast each item, so any other type
    ''' fails at runtime.
    ''' </summary>
    Public ContractePie As New ArrayList
    Public ContracteHistData As New ArrayList

    ''' <summary>
    ''' Pixels per contract, set by Draw3DBars from the axis length and the rounded maximum.
    ''' </summary>
    Public ScaraVerticala As Double                 'mathematical scale for the vertical lines in the bar graph
    Public g As Graphics                            'object that is used for drawing both in the bar-chart and the pie-chart
    Public bmap As Bitmap
    ''' <summary>
    ''' Margins in pixels around the plot area, shared by the axis, bars and month labels so that
    ''' they line up.
    ''' </summary>
    Public MargineStanga As Integer = 35
    Public MargineDreapta As Integer = 15
    Public MargineJos As Integer = 35
    Public MargineSus As Integer = 35
    Public DistIntreBare As Integer = 12
    ''' <summary>
    ''' Set by DrawVerticalAxis (axis length) and Draw3DBars (bar width and base length);
    ''' WriteTheNames depends on LatimeBara.
    ''' </summary>
    Public LungimeLinieVert, LatimeBara, LungimeLinieBaza As Integer

    Public Sub DrawVerticalAxis(ByVal g As Graphics, ByVal PBBarChart As PictureBox, _
            ByVal colLineColor As System.Drawing.Color, ByVal colGradatie As Brush)
        Dim DrawVerticalLine As Point = New Point(MargineStanga, PBBarChart.Height - MargineJos)
        Dim HorizLineVert As Point = New Point(MargineStanga, MargineSus)

        g.DrawLine(New Pen(colLineColor, 2), DrawVerticalLine, HorizLineVert)
        ' Axis length in pixels between the top and bottom margins; Draw3DBars also scales bar
        ' heights by it.
        LungimeLinieVert = PBBarChart.Height - (MargineJos + MargineSus)

        ' Reset so that a maximum left from earlier data cannot affect this chart.
        NrMaxContracte = 0
        For Each HistSet As HistGraphData In ContracteHistData
            If HistSet.Contracte > NrMaxContracte Then NrMaxContracte = HistSet.Contracte
        Next
        ' Rounds the maximum up to a whole label step. For example, 37 becomes 40, 250 becomes 300 and
        ' 1190 becomes 2000.
        Dim NrMCtr As Integer = NrMaxContracte
        ' Mod 1 is always 0, so values under 10 keep their value and each unit gets its own line.
        If NrMaxContracte < 10 Then
            While NrMCtr Mod 1 <> 0
                NrMCtr += 1
            End While
        ElseIf NrMaxContracte < 100 Then
            While NrMCtr Mod 5 <> 0
                NrMCtr += 1
            End While
        ElseIf NrMaxContracte > 100 Then
            ' The divisor is the power of ten of the leading digit, so 250 counts up to the next
            ' multiple of 100 and 1190 to the next multiple of 1000.
            While NrMCtr Mod 10 ^ Int(Math.Log10(NrMaxContracte)) <> 0
                NrMCtr += 1
            End While
        End If

        Dim nLines As Integer
        ' Each later test overrides the earlier ones, so the smallest threshold above the maximum
        ' sets the step. For example, 300 gives 3 lines (100 to 300) and 40 gives 8 lines of 5.
        ' Maxima of 100000000 or more leave nLines at 0.
        If NrMaxContracte < 100000000 Then nLines = NrMCtr / 10000000
        If NrMaxContracte < 10000000 Then nLines = NrMCtr / 1000000
        If NrMaxContracte < 1000000 Then nLines = NrMCtr / 100000
        If NrMaxContracte < 100000 Then nLines = NrMCtr / 10000
        If NrMaxContracte < 10000 Then nLines = NrMCtr / 1000
        If NrMaxContracte < 1000 Then nLines = NrMCtr / 100
        If NrMaxContracte < 100 Then nLines = NrMCtr / 5
        If NrMaxContracte < 10 Then nLines = NrMCtr / 1
        'draw the graduations
        Dim NrParts As Integer
        ' With no lines there is nothing to divide, so there are no graduations and the loop below
        ' does not run.
        If nLines = 0 Then
            NrParts = LungimeLinieVert
        Else : NrParts = LungimeLinieVert / nLines
        End If
        ' The first tick sits one step above the base; ticks are 5 px long and end on the axis.
        Dim GradStart As New Point(MargineStanga - 5, DrawVerticalLine.Y - NrParts)
        Dim GradEnd As New Point(MargineStanga, DrawVerticalLine.Y - NrParts)
        Dim TextFont As New System.Drawing.Font("Arial", 8, FontStyle.Regular)

        ' Each label multiplies the tick number by the step used for nLines above, so the top tick
        ' shows the rounded maximum. Text is drawn 5 px above the tick to centre it on the tick.
        For LCtr As Integer = 1 To nLines
            g.DrawLine(New Pen(colLineColor), GradStart, GradEnd)
            If NrMaxContracte < 10 Then
                g.DrawString(LCtr * 1, TextFont, colGradatie, 2, GradStart.Y - 5)
            ElseIf NrMaxContracte < 100 Then
                g.DrawString(LCtr * 5, TextFont, colGradatie, 2, GradStart.Y - 5)
            ElseIf NrMaxContracte < 1000 Then
                g.DrawString(LCtr * 100, TextFont, colGradatie, 2, GradStart.Y - 5)
            ElseIf NrMaxContracte < 10000 Then
                g.DrawString(LCtr * 1000, TextFont, colGradatie, 2, GradStart.Y - 5)
            ElseIf NrMaxContracte < 100000 Then
                g.DrawString(LCtr * 10000, TextFont, colGradatie, 2, GradStart.Y - 5)
            ElseIf NrMaxContracte < 1000000 Then
                g.DrawString(LCtr * 100000, TextFont, colGradatie, 2, GradStart.Y - 5)
            ElseIf NrMaxContracte < 10000000 Then
                g.DrawString(LCtr * 1000000, TextFont, colGradatie, 2, GradStart.Y - 5)
            ElseIf NrMaxContracte < 100000000 Then
                g.DrawString(LCtr * 10000000, TextFont, colGradatie, 2, GradStart.Y - 5)
            End If
            ' Moves both tick ends up one step; the Integer assignment rounds the step the same
            ' way CInt does.
            GradStart.Y -= LungimeLinieVert / nLines
            GradEnd.Y -= CInt(LungimeLinieVert / nLines)
        Next
        NrMaxContracte = NrMCtr
    End Sub

    ''' <summary>
    ''' Takes the chart form's TabControl1 off the form and releases it with the charts of its
    ''' picture boxes, before the tabs are drawn again.
    ''' </summary>
    Public Sub StergeTaburile(ByVal frm As Form, ByVal colPictures As Collection)
        ' The string indexer returns Nothing when no control has that name, for example before the
        ' first chart is built.
        Dim oldTabControl As Control = frm.Controls("TabControl1")
        If oldTabControl Is Nothing Then Exit Sub
        frm.Controls.Remove(oldTabControl)
        ' Every item in colPictures must be a PictureBox; their chart images are released before
        ' the tab control goes.
        For Each pic As PictureBox In colPictures
            If pic.Image IsNot Nothing Then pic.Image.Dispose()
        Next
        oldTabControl.Dispose()
    End Sub

    Public Function GetGraphics(ByVal PBBarChart As PictureBox) As Graphics
        ' The bitmap matches the box size and takes its resolution from the box's screen Graphics;
        ' drawing through the returned Graphics changes bmap, not the box.
        bmap = New Bitmap(PBBarChart.Width, PBBarChart.Height, PBBarChart.CreateGraphics)
        Return Graphics.FromImage(bmap)
    End Function

    ''' <summary>
    ''' Must run after DrawVerticalAxis, and ContracteHistData must hold at least one entry. For
    ''' example, a width of 500 gives a base of 450 and, for 6 months, bars 63 px wide.
    ''' </summary>
    Public Sub Draw3DBars(ByVal PBBarChart As PictureBox, ByVal GrapBarColor As System.Drawing.Color)
        'draw the base line
        g.DrawLine(New Pen(Color.Black), MargineStanga, PBBarChart.Height - MargineJos, PBBarChart.Width - MargineDreapta, PBBarChart.Height - MargineJos)
        LungimeLinieBaza = PBBarChart.Width - (MargineStanga + MargineDreapta)

        LatimeBara = (LungimeLinieBaza / ContracteHistData.Count) - DistIntreBare
        Dim BaraStart As Integer = MargineStanga + DistIntreBare
        Dim BaraJos As Integer = PBBarChart.Height - MargineJos
        ' A bar as high as the top of the axis is as tall as the whole vertical line; for example,
        ' 12 on an axis labelled up to 15 gets four fifths of it. With no value above 0 every bar
        ' is flat.
        If NrMaxContracte > 0 Then ScaraVerticala = LungimeLinieVert / NrMaxContracte Else ScaraVerticala = 0

        For Each HistSet As HistGraphData In ContracteHistData
            'draw the front rectangle
            Dim BarArea(3) As Point
            ' Slanted quadrilateral 10 px high whose top edge is shifted 5 px left of its bottom
            ' edge, giving the depth effect.
            BarArea(0) = New Point(BaraStart, BaraJos - 10)
            BarArea(1) = New Point(BaraStart + LatimeBara - 5, BaraJos - 10)
            BarArea(2) = New Point(BaraStart + LatimeBara, BaraJos)
            BarArea(3) = New Point(BaraStart + 5, BaraJos)

            Dim BaraInaltime As Integer = HistSet.Contracte * ScaraVerticala
            'draw the front-face of the bar
            Dim HatchBarBrush As New Drawing2D.HatchBrush(Drawing2D.HatchStyle.Percent50, GrapBarColor)
            Dim SpareBarBrush As New SolidBrush(GrapBarColor)
            ' Stacks hatched copies 1 px apart for BaraInaltime minus 10 steps, then a solid cap
            ' on top. The bar top therefore ends BaraInaltime px above the base (50 px gives 40
            ' steps), and no bar is shorter than the 10 px cap, even at zero.
            For Cnt As Integer = 0 To BaraInaltime - 11
                g.FillPolygon(HatchBarBrush, BarArea)
                BarArea(0).Y -= 1
                BarArea(1).Y -= 1
                BarArea(2).Y -= 1
                BarArea(3).Y -= 1
            Next
            g.FillPolygon(SpareBarBrush, BarArea)

            ' Next bar starts one bar width plus the gap further right; the first starts one gap
            ' right of the axis.
            BaraStart += LatimeBara + DistIntreBare
            HatchBarBrush.Dispose()
            SpareBarBrush.Dispose()
        Next
    End Sub

    Public Sub WriteTheNames(ByVal PBBarChart As PictureBox, ByVal TextBrsh As Brush)
        ' Uses the same start and stride as the bars, 5 px in, so each month name falls under its
        ' bar; the text sits 4 px below the base line.
        Dim TextStart As Integer = MargineStanga + DistIntreBare + 5
        Dim FntSize As Integer = 10
        Dim TextFont As New Font("Arial", FntSize, FontStyle.Bold)

        For Each HistSet As HistGraphData In ContracteHistData
            g.DrawString(HistSet.Luna, TextFont, TextBrsh, TextStart, PBBarChart.Height - (MargineJos - 4))
            TextStart += LatimeBara + DistIntreBare
        Next
    End Sub

    Public Sub DrawThePie()
        ' Legend colours come from the private settings file as stored ARGB integers; an empty
        ' setting means black.
        Dim rStrInreg As New AppSettings(AppSettings.Config.PrivateFile)

        g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        Dim pieCharRect As New Rectangle(10, 10, 350, 350)

        'calculate the sum
        Dim TotalAmount As Single = 0
        For Each pieSet As PieGraphData In ContractePie
            TotalAmount += pieSet.Amount
        Next

        Dim StartAngle As Single = 0
        Dim SweepAngle As Single = 0
        For Each pieSet As PieGraphData In ContractePie
            ' Example: amounts 30 and 10 give a total of 40, so sweeps of 270 and 90 degrees, laid
            ' end to end clockwise from the x-axis.
            SweepAngle = (360 * pieSet.Amount) / TotalAmount
            g.FillPie(New SolidBrush(pieSet.Clr), pieCharRect, StartAngle, SweepAngle)
            g.DrawPie(New Pen(Color.Black), pieCharRect, StartAngle, SweepAngle)
            StartAngle += SweepAngle
        Next

        'draw the legend
        Dim clrText As Color
        If rStrInreg.GetSetting("PieGenInreg") = "" Then clrText = Color.Black Else clrText = Color.FromArgb(CInt(rStrInreg.GetSetting("PieGenInreg")))
        Dim LegendText As New SolidBrush(clrText)
        Dim LegendFont As New Font("Arial", 11, FontStyle.Bold)
        Dim clrLegenda As Color
        If rStrInreg.GetSetting("PieGenLegenda") = "" Then clrLegenda = Color.Black Else clrLegenda = Color.FromArgb(CInt(rStrInreg.GetSetting("PieGenLegenda")))
        Dim LegendTitle As New SolidBrush(clrLegenda)

        g.DrawString("Legendă", LegendFont, LegendTitle, 420, 15)
        Dim StartY As Integer = 45

        ' Legend rows start at y 45, 25 px apart, each a 15 px colour dot with the text 20 px to
        ' its right.
        For Each pieSet As PieGraphData In ContractePie
            g.FillEllipse(New SolidBrush(pieSet.Clr), 420, StartY, 15, 15)
            g.DrawEllipse(New Pen(pieSet.Clr), 420, StartY, 15, 15)
            g.DrawString(pieSet.Description & " (" & pieSet.Amount & ")", LegendFont, LegendText, 440, StartY)
            StartY += 25
        Next
        LegendText.Dispose()
        LegendTitle.Dispose()
        LegendFont.Dispose()
    End Sub

    ''' <summary>
    ''' Same pie as DrawThePie at a smaller size, with a smaller font, 18 px legend rows and legend
    ''' colours taken from the arguments instead of the settings file.
    ''' </summary>
    Public Sub DrawThePreviewPie(ByVal colLegenda As Color, ByVal colInregistrari As Color)
        g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        Dim pieCharRect As New Rectangle(10, 10, 200, 200)

        'calculate the sum
        Dim TotalAmount As Single = 0
        For Each pieSet As PieGraphData In ContractePie
            TotalAmount += pieSet.Amount
        Next

        Dim StartAngle As Single = 0
        Dim SweepAngle As Single = 0
        For Each pieSet As PieGraphData In ContractePie
            SweepAngle = (360 * pieSet.Amount) / TotalAmount
            g.FillPie(New SolidBrush(pieSet.Clr), pieCharRect, StartAngle, SweepAngle)
            g.DrawPie(New Pen(Color.Black), pieCharRect, StartAngle, SweepAngle)
            StartAngle += SweepAngle
        Next

        'draw the legend
        Dim LegendText As New SolidBrush(colInregistrari)
        Dim LegendFont As New Font("Arial", 8, FontStyle.Bold)
        Dim LegendTitle As New SolidBrush(colLegenda)

        g.DrawString("Legendă", LegendFont, LegendTitle, 220, 15)
        Dim StartY As Integer = 45

        For Each pieSet As PieGraphData In ContractePie
            g.FillEllipse(New SolidBrush(pieSet.Clr), 220, StartY, 15, 15)
            g.DrawEllipse(New Pen(pieSet.Clr), 220, StartY, 15, 15)
            g.DrawString(pieSet.Description & " (" & pieSet.Amount & ")", LegendFont, LegendText, 240, StartY)
            StartY += 18
        Next
        LegendText.Dispose()
        LegendTitle.Dispose()
        LegendFont.Dispose()
    End Sub
End Module
