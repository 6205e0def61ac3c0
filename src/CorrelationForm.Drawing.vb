' Renders the correlation scatter plot onto a supplied Graphics surface: axes, ticks, grid lines,
' standard-deviation bands, zoom selection, data dots, trend line, title and fit statistics. All
' positions go through ToX/ToY and back through FromX/FromY, which map data values to the pixel
' rectangle Space using xMin, xSpan, yMin and ySpan, so those fields must be set before any
' drawing call. SetupGraph draws the frame and calls DrawDeviationBars before the axes are
' stroked, and PlotData walks the current subjects or labels and sends each subject to
' DrawSubject, which asks GetColor for each dot's colour. Highlighting is shared through
' subjectActive and labelActive: PlotData draws the active item last, and GetColor dims everything
' else.
Partial Public Class CorrelationForm
    Inherits DataForm

#Region "Graph Functions"
    Private Sub SetupGraph(ByRef g As Graphics)
        ' Draws axes, measurement indicators, etc.
        Dim f As Integer
        Dim pct As Double
        Dim X As Integer
        Dim Y As Integer
        Dim txt As String
        Dim sf As New StringFormat
        Dim vf As New StringFormat
        f = 5
        sf.Alignment = StringAlignment.Center
        vf.Alignment = StringAlignment.Far
        vf.LineAlignment = StringAlignment.Center

        ' A value of zero picks one interval per 55 pixels, so a 550-pixel width gives 10
        ' intervals and 11 ticks. Otherwise N ticks need N - 1 intervals, because the loop draws
        ' both ends. At least one interval is drawn, so a narrow plot or a count of one never
        ' divides by zero.
        f = IIf(numXTicks.Value = 0, Space.Width / 55, CInt(numXTicks.Value) - 1)
        ' Also catches a zero or negative result from the computed count, e.g. a plot under 55
        ' pixels wide gives 0 here.
        If f < 1 Then f = 1
        For i As Integer = 0 To f
            pct = i / f
            X = ToX(pct * xSpan + xMin)
            ' Labels come from the exact value at the tick, not from the rounded pixel, so they
            ' read as even steps of xSpan / f.
            txt = Format((pct * xSpan) + xMin, "0.###")
            If chkVerticalLines.Checked And chkVerticalLines.Enabled Then
                g.DrawLine(Pens.LightGray, X, Space.Y, X, Space.Y + Space.Height)
            End If
            g.DrawLine(Pens.Black, X, Space.Y + Space.Height, X, Space.Y + Space.Height + X_TICK)
            g.DrawString(txt, modGlobals.PlotFont, Brushes.Black, X, Space.Y + Space.Height + X_TICK + 2, sf)
        Next

        ' The axis title is centred under the whole plot width, with units added in brackets only
        ' when some are set.
        g.DrawString(cboX.Text & IIf(Len(strXUnits) > 0, " (" & strXUnits & ")", ""), modGlobals.PlotFont, Brushes.Black, Space.X + (Space.Width / 2), Space.Y + Space.Height + 22, sf)

        ' Automatic Y ticks use one interval per 20 pixels, e.g. a 300-pixel height gives 15
        ' intervals and 16 ticks.
        f = IIf(numYTicks.Value = 0, Space.Height / 20, CInt(numYTicks.Value) - 1)
        If f < 1 Then f = 1
        For i As Integer = 0 To f
            pct = i / f
            Y = ToY(pct * ySpan + yMin)
            txt = Format((pct * ySpan) + yMin, "0.###")
            If chkHorizontalLines.Checked And chkHorizontalLines.Enabled Then
                g.DrawLine(Pens.LightGray, Space.X, Y, Space.X + Space.Width, Y)
            End If
            g.DrawLine(Pens.Black, Space.X, Y, Space.X - Y_TICK, Y)
            g.DrawString(txt, modGlobals.PlotFont, Brushes.Black, Space.X - Y_TICK - 2, Y, vf)
        Next
        ' With units the name sits higher, at offset 6, leaving room for the units line at offset
        ' 20; without units the name alone takes offset 20.
        g.DrawString(cboY.Text, modGlobals.PlotFont, Brushes.Black, Space.X - LEFT_BUFFER, Space.Y - TOP_BUFFER + IIf(Len(strYUnits) > 0, 6, 20))
        If Len(strYUnits) > 0 Then _
            g.DrawString("(" & strYUnits & ")", modGlobals.PlotFont, Brushes.Black, Space.X - LEFT_BUFFER, Space.Y - TOP_BUFFER + 20)

        ' Bands are drawn before the zero lines, zoom overlay and axes so that all of those stay
        ' visible on top of the translucent fills.
        DrawDeviationBars(g)

        ' Sign differs when the range crosses zero or one end is exactly zero, so the zero line
        ' may fall on an edge of the plot.
        If System.Math.Sign(yMin) <> System.Math.Sign(yMax) Then
            g.DrawLine(Pens.DarkSlateGray, Space.X + 1, ToY(0), Space.X + Space.Width, ToY(0))
        End If
        If System.Math.Sign(xMin) <> System.Math.Sign(xMax) Then
            g.DrawLine(Pens.DarkSlateGray, ToX(0), Space.Y, ToX(0), Space.Y + Space.Height - 1)
        End If

        ' A coordinate of -1 marks an unset zoom edge. A vertical-range selection takes
        ' precedence, so a horizontal one is shown only when no Y selection is active.
        If yZoom1 <> yZoom2 And yZoom1 <> -1 And yZoom2 <> -1 Then
            g.FillRectangle(New Pen(Color.FromArgb(96, 128, 255, 255)).Brush, 0, System.Math.Min(yZoom1, yZoom2), Space.X + Space.Width + RIGHT_BUFFER, System.Math.Max(yZoom1, yZoom2) - System.Math.Min(yZoom1, yZoom2))
            g.DrawLine(New Pen(Color.FromArgb(224, 64, 255, 255)), 0, yZoom1, Space.X + Space.Width + RIGHT_BUFFER, yZoom1)
            g.DrawLine(New Pen(Color.FromArgb(224, 64, 255, 255)), 0, yZoom2, Space.X + Space.Width + RIGHT_BUFFER, yZoom2)

            ' Small opaque boxes sit just below the lower edge and just above the upper edge,
            ' behind the converted data values drawn over them.
            g.FillRectangle(New Pen(Color.FromArgb(224, 64, 255, 255)).Brush, 0, System.Math.Max(yZoom1, yZoom2), Space.X, 16)
            g.FillRectangle(New Pen(Color.FromArgb(224, 64, 255, 255)).Brush, 0, System.Math.Min(yZoom1, yZoom2) - 16, Space.X, 16)

            g.DrawString(Format(FromY(System.Math.Max(yZoom1, yZoom2)), "0.###"), modGlobals.PlotFont, Brushes.Black, Space.X - Y_TICK - 2, System.Math.Max(yZoom1, yZoom2) + 8, vf)
            g.DrawString(Format(FromY(System.Math.Min(yZoom1, yZoom2)), "0.###"), modGlobals.PlotFont, Brushes.Black, Space.X - Y_TICK - 2, System.Math.Min(yZoom1, yZoom2) - 8, vf)

        ElseIf xZoom1 <> xZoom2 And xZoom1 <> -1 And xZoom2 <> -1 Then
            g.FillRectangle(New Pen(Color.FromArgb(96, 128, 255, 255)).Brush, System.Math.Min(xZoom1, xZoom2), Space.Y - TOP_BUFFER, System.Math.Max(xZoom1, xZoom2) - System.Math.Min(xZoom1, xZoom2), TOP_BUFFER + Space.Height + X_TICK + BOTTOM_BUFFER)
            g.DrawLine(New Pen(Color.FromArgb(224, 64, 255, 255)), xZoom1, 0, xZoom1, TOP_BUFFER + Space.Height + X_TICK + BOTTOM_BUFFER)
            g.DrawLine(New Pen(Color.FromArgb(224, 64, 255, 255)), xZoom2, 0, xZoom2, TOP_BUFFER + Space.Height + X_TICK + BOTTOM_BUFFER)

            ' Each 55-pixel box starts 27 pixels left of the line so it is centred on it; the
            ' smaller value's box is at the top of the bottom margin and the larger one's at its
            ' foot, so the two labels never overlap.
            g.FillRectangle(New Pen(Color.FromArgb(224, 64, 255, 255)).Brush, System.Math.Min(xZoom1, xZoom2) - 27, Space.Y + Space.Height, 55, 16)
            g.FillRectangle(New Pen(Color.FromArgb(224, 64, 255, 255)).Brush, System.Math.Max(xZoom1, xZoom2) - 27, Space.Y + Space.Height + X_TICK + BOTTOM_BUFFER - 16, 55, 16)

            g.DrawString(Format(FromX(System.Math.Min(xZoom1, xZoom2)), "0.###"), modGlobals.PlotFont, Brushes.Black, System.Math.Min(xZoom1, xZoom2), Space.Y + Space.Height + 2, sf)
            g.DrawString(Format(FromX(System.Math.Max(xZoom1, xZoom2)), "0.###"), modGlobals.PlotFont, Brushes.Black, System.Math.Max(xZoom1, xZoom2), Space.Y + Space.Height + X_TICK + BOTTOM_BUFFER - 14, sf)
        End If

        ' Axes are stroked last so no band or overlay covers them.
        g.DrawLine(Pens.Black, Space.X, Space.Y, Space.X, Space.Y + Space.Height)
        g.DrawLine(Pens.Black, Space.X, Space.Y + Space.Height, Space.X + Space.Width, Space.Y + Space.Height)
    End Sub

    Private Sub PlotData(ByRef g As Graphics)
        'Draws datapoints on the graph
        If Me.DataMode = DataType.Subject Then

            For Each s As Bench.SubjectAddress In _CurrentSubjects
                If Not s.Equals(subjectActive) Then _
                     DrawSubject(g, s)
            Next
            ' A Cage of -1 means no active subject.
            If subjectActive.Cage > -1 Then _
                DrawSubject(g, subjectActive) ' Make sure the one which is active is drawn last

        ElseIf Me.DataMode = DataType.Label Then

            ' _CurrentLabels maps each file to the labels chosen in it; the active label is drawn
            ' after that file's other labels so its dots land on top, and DrawLabel draws nothing
            ' when no subject in the file carries it.
            For Each f As String In _CurrentLabels.Keys
                For Each l As String In _CurrentLabels(f)
                    If l <> labelActive Then _
                        DrawLabel(g, f, l)
                Next
                If labelActive <> "" Then _
                    DrawLabel(g, f, labelActive)
            Next

        End If
    End Sub


    ''' <summary>
    ''' Label is passed through to GetColor so that, in label mode, dots take the label's colour and
    ''' the active-label dimming can tell labels apart.
    ''' </summary>
    Private Sub DrawSubject(ByRef g As Graphics, ByVal Subject As Bench.SubjectAddress, Optional ByVal Label As String = "")
        'plots the points onto the graph for a given subject on the graph
        Dim c As Color
        Dim ax, ay, halfsize, intRecord As Integer
        ' Integer assignment rounds, so a dot size of 5 gives 2 and the 5-pixel ellipse starting
        ' at ax - 2 is centred on the point.
        halfsize = (intDotSize - 1) / 2

        ' ToX and ToY divide by these spans, so a flat axis range draws no dots at all.
        If ySpan = 0 Or xSpan = 0 Then Exit Sub
        If Not _XData.ContainsKey(Subject) Or Not _YData.ContainsKey(Subject) Then Exit Sub

        If boolUseCropping Then
            ' Cropping walks record numbers from intCropStart to intCropEnd inclusive; a number
            ' missing from either series is skipped.
            For j As Integer = intCropStart To intCropEnd
                ' Points outside the current axis range are left out rather than clipped, so
                ' zooming in hides dots beyond the edges.
                If _XData(Subject).ContainsKey(j) And _YData(Subject).ContainsKey(j) _
                  AndAlso (_XData(Subject)(j) <= xMax And _XData(Subject)(j) >= xMin And _YData(Subject)(j) <= yMax And _YData(Subject)(j) >= yMin) Then

                    'Draw a dot within the graph at the specified location
                    c = GetColor(Subject, j, Label)
                    ax = ToX(_XData(Subject)(j))
                    ay = ToY(_YData(Subject)(j))
                    g.FillEllipse(New Pen(c).Brush, ax - halfsize, ay - halfsize, intDotSize, intDotSize)
                End If
            Next j
        Else
            ' Without cropping every X record is tried, and the X and Y series are paired by
            ' record number.
            For Each intRecord In _XData(Subject).Keys
                If _XData(Subject).ContainsKey(intRecord) And _YData(Subject).ContainsKey(intRecord) _
                  AndAlso (_XData(Subject)(intRecord) <= xMax And _XData(Subject)(intRecord) >= xMin And _YData(Subject)(intRecord) <= yMax And _YData(Subject)(intRecord) >= yMin) Then

                    'Draw a dot within the graph at the specified location
                    c = GetColor(Subject, intRecord, Label)
                    ax = ToX(_XData(Subject)(intRecord))
                    ay = ToY(_YData(Subject)(intRecord))
                    g.FillEllipse(New Pen(c).Brush, ax - halfsize, ay - halfsize, intDotSize, intDotSize)
                End If
            Next intRecord
        End If
    End Sub

    Private Sub DrawLabel(ByRef g As Graphics, ByVal File As String, ByVal Label As String)
        For Each s As Bench.SubjectAddress In _CurrentSubjects
            ' A subject belongs to the label when its cage's label list in that file contains it.
            If s.File = File AndAlso Bench.DataFiles.C(File).Data.Labels(s.Cage).Contains(Label) Then
                DrawSubject(g, s, Label)
            End If
        Next
    End Sub


    Private Sub DrawTitle(ByRef g As Graphics, Optional ByVal ForPrinter As Boolean = False)
        Dim sf As New StringFormat
        Dim tfont As Font
        ' This default is never shown, because text is drawn only when both measurements are
        ' chosen.
        Dim txt As String = "Not Found?"
        Dim tagTxt As String = ""
        ' Printed titles are underlined instead of bold.
        tfont = New Font(modGlobals.PlotFont, IIf(ForPrinter, FontStyle.Underline, FontStyle.Bold))
        sf.Alignment = StringAlignment.Center
        sf.Trimming = StringTrimming.EllipsisWord

        ' Nothing is drawn until both measurement indexes are above zero.
        If intXMeasurement > 0 And intYMeasurement > 0 Then
            txt = cboY.Text & " vs " & cboX.Text & vbCrLf

            Select Case DataMode
                Case DataType.Subject
                    If _CurrentSubjects.Count > 0 Then
                        ' The plural is used when more than one subject is selected.
                        txt = txt & " for Subject" & IIf(_CurrentSubjects.Count > 1, "s ", " ")
                        For Each s As Bench.SubjectAddress In _CurrentSubjects
                            txt = txt & Bench.DataFiles.C(s.File).Header.CageConfig(s.Cage).SubjectID & ", "
                        Next
                    End If

                Case DataType.Label
                    ' Tags follow the order of Bench.AllLabels, and the Exit For lists each tag
                    ' once even when several files use it.
                    For Each l As String In Bench.AllLabels
                        For Each ll As List(Of String) In _CurrentLabels.Values
                            If ll.Contains(l) Then
                                tagTxt = tagTxt & l & ", "
                                Exit For
                            End If
                        Next ll
                    Next l
                    If Len(tagTxt) > 0 Then _
                        txt = txt & "for Tags " & tagTxt

            End Select

            'tidy up
            txt = txt.TrimEnd(" "c)
            ' Spaces go first so the trailing comma is exposed, e.g. "for Subjects A, B, " becomes
            ' "for Subjects A, B".
            txt = txt.TrimEnd(","c)
            ' The text box is inset 50 pixels on each side, and EllipsisWord shortens long titles
            ' at a word break.
            g.DrawString(txt, tfont, Brushes.Black, New Rectangle(Space.X + 50, Space.Y - TOP_BUFFER + 6, Space.Width - 100, Space.Height), sf)
        End If

    End Sub

    Private Sub DrawCorrelativeInfo(ByRef g As Graphics)
        Dim linecount As Integer

        ' The offset's sign becomes the operator and its absolute value is printed, e.g. offset
        ' -3.2 shows "y = 1.5x - 3.2".
        Dim txtBestFit As String = IIf(chkBestEquation.Checked, "y = " & Format(sngBestFitSlope, "0.####") & "x " & IIf(sngBestFitOffset < 0, "- ", "+ ") & Format(Math.Abs(sngBestFitOffset), "0.####"), "")
        Dim txtRSquared As String = IIf(chkRSquared.Checked, "R-Squared: " & Format(dblRSquared, "0.####"), "")
        Dim txtCorrelation As String = IIf(chkPearson.Checked, "Correlation Coefficient: " & Format(dblCorrelation, "0.####"), "")

        Dim txtAll As String = "" : linecount = 0

        ' TrendX and TrendY place the box as a fraction of the free space; the box is positioned
        ' with the size left from the previous draw, because its size is set only further down.
        TrendSpace.X = Space.X + ((Space.Width - TrendSpace.Width) * TrendX)
        TrendSpace.Y = Space.Y + ((Space.Height - TrendSpace.Height) * TrendY)

        ' Statistics are hidden when cropping is on and the end slider's maximum differs from
        ' intCropRecords, as well as when no fit exists or no statistic is ticked.
        If boolBestFit And (chkBestEquation.Checked Or chkRSquared.Checked Or chkPearson.Checked) And Not (boolUseCropping And Not trkEnd.Maximum = intCropRecords) Then
            If txtBestFit.Length > 0 Then
                txtAll = txtAll & txtBestFit & vbCrLf
                linecount = linecount + 1
            End If

            If txtRSquared.Length > 0 Then
                txtAll = txtAll & txtRSquared & vbCrLf
                linecount = linecount + 1
            End If

            If txtCorrelation.Length > 0 Then
                txtAll = txtAll & txtCorrelation
                linecount = linecount + 1
            End If

            TrendSpace.Width = 150
            ' Each line takes 13 pixels plus 6 of padding, e.g. three statistics give 45.
            TrendSpace.Height = 6 + (linecount * 13)
            g.DrawString(txtAll, modGlobals.PlotFont, Brushes.Black, TrendSpace.Left + 3, TrendSpace.Top + 3)
        End If
    End Sub

    Private Sub DrawTrendline(ByRef g As Graphics)
        ' And binds tighter than Or here, so the cropping test applies only when cropping is on;
        ' without a fit or with the line option off, nothing is drawn.
        If Not boolBestFit Or Not chkBestLine.Checked Or boolUseCropping And Not trkEnd.Maximum = intCropRecords Then
            Exit Sub
        End If


        'need to find the start of the trendline within the frame of the graph.

        'calculate the starting location of the line
        'find where y is within the frame
        Dim startX, startY, endX, endY As Single

        ' The line is clipped to the plot box: start from its height at xMin and, if that lies
        ' outside the Y range, move to where it crosses the edge it is heading toward.
        startY = (sngBestFitSlope * xMin) + sngBestFitOffset

        If startY > yMax Then
            ' A line already above the top that is flat or rising never enters the plot.
            If sngBestFitSlope >= 0 Then
                Exit Sub
            Else
                ' Example: slope -2, offset 20, xMin 0 and yMax 10 give startY 20, so the line
                ' enters where y = 10, at x = (10 - 20) / -2 = 5.
                startX = (yMax - sngBestFitOffset) / sngBestFitSlope
            End If
        ElseIf startY < yMin Then
            If sngBestFitSlope <= 0 Then
                Exit Sub
            Else
                startX = (yMin - sngBestFitOffset) / sngBestFitSlope
            End If
        Else
            startX = xMin
        End If

        ' An entry point past the right edge means the line crosses the box only outside the X
        ' range.
        If startX > xMax Then Exit Sub

        'for ending point, change start things into ends things, and xMin to xMax

        endY = (sngBestFitSlope * xMax) + sngBestFitOffset
        ' At the right end the line is clipped the same way, cut where it leaves through the top
        ' or bottom.
        If endY > yMax Then
            endX = (yMax - sngBestFitOffset) / sngBestFitSlope
        ElseIf endY < yMin Then
            endX = (yMin - sngBestFitOffset) / sngBestFitSlope
        Else
            endX = xMax
        End If

        ' Y is recomputed from the clipped X, so both ends lie on the fitted line.
        g.DrawLine(Pens.Black, ToX(startX), ToY((startX * sngBestFitSlope) + sngBestFitOffset), ToX(endX), ToY((endX * sngBestFitSlope) + sngBestFitOffset))
    End Sub

    Private Sub DrawDeviationBars(ByRef g As Graphics)
        Dim bars As Integer
        bars = numDeviationBars.Value

        If chkDeviationBars.Checked And chkDeviationBars.Enabled Then
            Dim axStd, ayStd, cX, cY As Integer

            cX = ToX(statX.Mean)
            cY = ToY(statY.Mean)
            ' The deviation is measured in pixels as the distance from the mean to one SD above
            ' it; Abs keeps it positive for the Y axis, which grows downward.
            axStd = Math.Abs(ToX(statX.Mean) - ToX(statX.Mean + statX.StdDev))
            ayStd = Math.Abs(ToY(statY.Mean) - ToY(statY.Mean + statY.StdDev))
            ' Capped at the plot size so the band arithmetic stays within the plot box when the
            ' spread is large relative to the axis range.
            If axStd > Space.Width Then axStd = Space.Width
            If ayStd > Space.Height Then ayStd = Space.Height

            ' Band i spans the mean ± i SD. At alpha 32 the bands overlap, so the middle darkens
            ' with each band. The branches clip a band that runs past the top or bottom edge, or
            ' past both.
            For i As Integer = 1 To bars
                If cY - (i * ayStd) < Space.Y Then
                    g.FillRectangle(New Pen(Color.FromArgb(32, 192, 192, 192)).Brush, Space.X, Space.Y, Space.Width, Math.Min((2 * i * ayStd) - (Space.Y - (cY - (i * ayStd))), Space.Height))
                ElseIf cY + (i * ayStd) > Space.Y + Space.Height Then
                    g.FillRectangle(New Pen(Color.FromArgb(32, 192, 192, 192)).Brush, Space.X, cY - (i * ayStd), Space.Width, (Space.Y + Space.Height) - (cY - (i * ayStd)))
                ElseIf cY + (i * ayStd) <= Space.Y + Space.Height And cY - (i * ayStd) >= Space.Y Then
                    g.FillRectangle(New Pen(Color.FromArgb(32, 192, 192, 192)).Brush, Space.X, Math.Max(cY - (i * ayStd), Space.Y), Space.Width, (2 * i * ayStd))
                End If
                If cX - (i * axStd) < Space.X Then
                    g.FillRectangle(New Pen(Color.FromArgb(32, 192, 192, 192)).Brush, Space.X, Space.Y, Math.Min((2 * i * axStd) - (Space.X - (cX - (i * axStd))), Space.Width), Space.Height)
                ElseIf cX + (i * axStd) > Space.X + Space.Width Then
                    g.FillRectangle(New Pen(Color.FromArgb(32, 192, 192, 192)).Brush, cX - (i * axStd), Space.Y, (Space.X + Space.Width) - (cX - (i * axStd)), Space.Height)
                ElseIf cX + (i * axStd) <= Space.X + Space.Width And cX - (i * axStd) >= Space.X Then
                    g.FillRectangle(New Pen(Color.FromArgb(32, 192, 192, 192)).Brush, cX - (i * axStd), Space.Y, axStd * 2 * i, Space.Height)
                End If
            Next

            ' Mean lines are drawn only when the mean lies strictly inside the plot.
            If cY > Space.Y And cY < Space.Y + Space.Height Then _
                g.DrawLine(New Pen(Color.FromArgb(160, 192, 192, 192)), Space.X + 1, cY, Space.X + Space.Width, cY)
            If cX > Space.X And cX < Space.X + Space.Width Then _
                g.DrawLine(New Pen(Color.FromArgb(160, 192, 192, 192)), cX, Space.Y, cX, Space.Y + Space.Height - 1)
        End If
    End Sub

    Private Function GetColor(ByVal Subject As Bench.SubjectAddress, ByVal Record As Integer, Optional ByVal Label As String = "") As Color
        Dim col1 As Color
        Dim pct As Double
        Dim red, green, blue As Integer

        ' Opacity 0 to 10 maps alpha from 32 to 255, e.g. opacity 5 gives 143.5.
        Dim sngAlpha = 32 + (223 * intDotOpacity / 10)

        ' And binds tighter than Or: a dot is greyed at a third of the alpha when another subject
        ' is active, or when another label is active.
        If subjectActive.Cage > -1 And Not (Subject.Equals(subjectActive)) Or labelActive <> "" And labelActive <> Label Then
            Return Color.FromArgb(sngAlpha / 3, 96, 96, 96)
        End If
        If Subject.Equals(subjectActive) Then
            ' The active subject moves halfway toward opaque, e.g. 143.5 becomes about 199.
            sngAlpha = sngAlpha + ((255 - sngAlpha) / 2)
        End If


        Select Case ColorMode
            Case Colorization.None
                col1 = Color.FromArgb(sngAlpha, Color.Black)

            Case Colorization.Subject
                If Me.DataMode = DataType.Subject Then
                    col1 = Color.FromArgb(sngAlpha, Color.FromArgb(Bench.DataFiles.C(Subject.File).Data.Colors(Subject.Cage)))
                ElseIf Me.DataMode = DataType.Label Then
                    If Bench.AllLabels.Contains(Label) Then
                        ' Label colours come from a 32-entry palette by the label's position in
                        ' Bench.AllLabels, so labels 32 apart share a colour.
                        col1 = Color.FromArgb(sngAlpha, Color.FromArgb(SubjectColors(Bench.AllLabels.IndexOf(Label) Mod 32)))
                    End If
                End If

            Case Colorization.Deviance
                ' Each axis adds up to 127 of red and 127 of green: within 1 SD red rises from 0
                ' while green stays full, from 1 to 2 SD green falls, and beyond 2 SD red alone
                ' remains. The sums reach at most 254, so the colour stays valid.
                If statX.StdDev > 0 Then
                    ' Example with SD 2: an X distance of 1 gives red about 64 and green 127, and
                    ' a Y distance of 3 then adds 127 red and about 63 green.
                    Dim xDev As Single = Math.Abs(_XData(Subject)(Record) - statX.Mean)
                    If xDev < statX.StdDev Then
                        red = (xDev / statX.StdDev) * 127
                        green = 127
                    ElseIf xDev < statX.StdDev * 2 Then
                        red = 127
                        green = 127 - (((xDev - statX.StdDev) / statX.StdDev) * 127)
                    Else
                        red = 127
                        green = 0
                    End If
                Else
                    ' A zero spread counts as no deviation, giving full green for that axis.
                    red = 0
                    green = 127
                End If

                If statY.StdDev > 0 Then
                    Dim yDev As Single = Math.Abs(_YData(Subject)(Record) - statY.Mean)
                    If yDev < statY.StdDev Then
                        red = red + ((yDev / statY.StdDev) * 127)
                        green = green + 127
                    ElseIf yDev < statY.StdDev * 2 Then
                        red = red + 127
                        green = green + 127 - (((yDev - statY.StdDev) / statY.StdDev) * 127)
                    Else
                        red = red + 127
                        green = green + 0
                    End If
                Else
                    red = red + 0
                    green = green + 127
                End If

                col1 = Color.FromArgb(sngAlpha, red, green, 0)

            Case Colorization.Time
                ' The record number is taken as its position in the run, up to the subject's last
                ' record number; records may be missing, so the count is not used. Blue ramps from
                ' 127 to 255 over the first third, then red ramps from 0 to 255. Example: pct 0.5
                ' gives blue 255 and red about 65.
                pct = Record / _XData(Subject).Keys(_XData(Subject).Count - 1)
                blue = 127 + IIf(pct >= 0.33, 128, (pct / 0.33) * 128)
                ' At the last record pct is 1, giving blue 255 and red 255.
                red = IIf(pct <= 0.33, 0, ((pct - 0.33) / 0.67) * 255)

                col1 = Color.FromArgb(sngAlpha, red, 0, blue)

            Case Colorization.LightDark
                If Bench.DataFiles.C(Subject.File).LightDarkTable.ContainsKey(Subject.Cage) Then
                    If Bench.DataFiles.C(Subject.File).LightDarkTable(Subject.Cage).ContainsKey(Record) Then
                        ' Light periods are yellow and dark periods purple; any other table state
                        ' is drawn red.
                        If Bench.DataFiles.C(Subject.File).LightDarkTable(Subject.Cage)(Record) = AmbientLightEnum.Light Then
                            col1 = Color.FromArgb(sngAlpha, 220, 220, 70)
                        ElseIf Bench.DataFiles.C(Subject.File).LightDarkTable(Subject.Cage)(Record) = AmbientLightEnum.Dark Then
                            col1 = Color.FromArgb(sngAlpha, 160, 60, 180)
                        Else
                            col1 = Color.FromArgb(sngAlpha, 200, 0, 0)
                        End If
                    End If
                End If

            Case Else  'Colorization.None
                col1 = Color.FromArgb(sngAlpha, Color.Black)

        End Select

        Return col1
    End Function

    ''' <summary>
    ''' Maps a data value to a pixel column, e.g. xMin 0, xSpan 10, Space.X 50 and width 500 put the
    ''' value 4 at 250.
    ''' </summary>
    Private Function ToX(ByVal value As Single) As Integer
        Dim p As Double
        p = (value - xMin) / xSpan
        Return CInt(Space.X + (Space.Width * p))
    End Function

    ''' <summary>
    ''' Inverse of ToX, used to label zoom edges with data values.
    ''' </summary>
    Private Function FromX(ByVal value As Integer) As Single
        Dim p As Double
        p = (value - Space.X) / Space.Width
        Return CSng(xMin + (xSpan * p))
    End Function

    Private Function ToY(ByVal value As Single) As Integer
        Dim p As Double
        p = (value - yMin) / ySpan
        ' The Y axis is flipped because pixel rows grow downward: with yMin 0, ySpan 20, Space.Y
        ' 30 and height 300, the value 5 maps to 255.
        Return CInt(Space.Y + Space.Height - (Space.Height * p))
    End Function


    Private Function FromY(ByVal value As Integer) As Single
        Dim p As Double
        ' Reverses the flip in ToY, so the row 255 in that example maps back to 5.
        p = 1 - (value - Space.Y) / Space.Height
        Return CSng(yMin + (ySpan * p))
    End Function

#End Region

End Class
