' Draws item-analysis graphs with GDI+ onto a Graphics surface the caller supplies. drawGraph1
' draws either a score histogram from a frequency array, or one of nine scatter plots that write
' each enabled item's ID at its statistic position; it also appends item numbers with zero, full
' or negative values to ByRef strings the caller gets back. drawGraph2 draws a quantile-difficulty
' chart for each listed item, two charts per row, and drawGraphIRT draws two logistic curves per
' item in the same two-column layout. All three read the shared items array through a 0-based
' index (item number minus one) along with inputFormat or runFormat settings. A runtime error
' jumps to a message box and ends the call, leaving whatever was already drawn.
Option Strict Off
Option Explicit On

Module graphModule
	
	''' <summary>
	''' graphType 0 draws the histogram and returns early; 1 to 9 index the title table xs and
	''' choose which item statistics become x and y. The five ByRef strings are only ever appended
	''' to, so the caller must clear them between graphs if each report should cover one graph only.
	''' </summary>
	Public Sub drawGraph1(ByVal graphType As Integer, ByRef g As Graphics, ByRef magnifyFactor As Single, ByVal plotW As Integer, ByVal plotH As Integer, ByRef negativeX As String, ByRef negativeY As String, ByRef zeroX As String, ByRef zeroY As String, ByRef fullX As String, ByRef fullY As String, Optional ByRef frequencies() As Single = Nothing, Optional ByVal maxFreq As Integer = 0, Optional ByVal gap As Integer = 0)
		'should set gap=1 if I want to vertically pan down whole window, but draw
		'scores w/o gap is for rubric; gap is for graph (when separate scores and graph)
		'magnifyFactor is to magnify 10pt to 15pt font when used for separate window
        Dim leftPix As Point = Nothing, rightPix As Point = Nothing
		' fontCourier10 is in fact set to Times New Roman further down and is used only for item
		' IDs in the scatter plots; font8 carries all titles and axis labels.
		Dim fontCourier10 As Font, font8 As Font
		Dim sf1 As StringFormat
		Dim i As Integer, itemNum As Integer
		Dim bPlotItem As Boolean
		Dim intY As Integer, xs() As String
		Dim graphTitle As String = "", xLabel As String = ""
		Dim yDes() As String, yDesc() As Object, yLeg2() As String
		Dim magX As Integer, magY As Integer
		Dim paintLine As Pen
		Dim amp1 As Single, amp2 As Single
		Dim yPlot As Single = 0, xPlot As Single = 0
		Dim zs As Integer
        ' Pen width for the histogram bars, which are drawn as single thick vertical lines, not
        ' rectangles.
        Const curveLW As Single = 6 '(for plotting curves in graph-maybe add slider later)

        ' Centring on both axes makes every label that uses sf1 sit centred on the tick coordinate
        ' passed in, not start from it.
        sf1 = New StringFormat(StringFormatFlags.NoClip)
        sf1.Alignment = StringAlignment.Center
        sf1.LineAlignment = StringAlignment.Center
        paintLine = New Pen(Color.Blue)
        paintLine.Width = curveLW
        ' From here on, any error skips the rest of the drawing, shows the message at label 888
        ' and returns normally to the caller.
        On Error GoTo 888


        '-----set size/offset for axes
        magX = CInt(40 * magnifyFactor)
        magY = CInt(25 * magnifyFactor)
        '------set font size-------
        If magnifyFactor = 1.5 Then
            font8 = New Font("courier new", 12)
        Else
            font8 = New Font("courier new", 8)
        End If
        If magnifyFactor = 1.5 Then
            fontCourier10 = New Font("Times New Roman", 8)
        Else
            fontCourier10 = New Font("Times New Roman", 6)
        End If

        If graphType = 0 Then  '-----------------score histogram-------
            ' Pixels per frequency percent: the y axis spans plotH minus both margins and is
            ' labelled up to maxFreq times 10. With plotH 300, magX 40 and maxFreq 5 that is 220 /
            ' 50 = 4.4 px per percent.
            amp2 = CSng((plotH - (2 * magX)) / (10 * maxFreq))
            graphTitle = "Histogram: X: Test Scores(%) vs Y: Freq(%)" & " N=" & inputFormat.numStudents
            g.DrawString(graphTitle, font8, Brushes.DarkBlue, CSng(40 * magnifyFactor), 1)
            ' Every histogram y coordinate adds gap, so a nonzero gap shifts the whole histogram
            ' down without changing its scale.
            g.DrawLine(Pens.Black, magY, plotH - magX + gap, plotW - magY, plotH - magX + gap) 'x axis
            g.DrawString("X", font8, Brushes.Black, plotW - 13, plotH - magX - 8 + gap)
            ' zs is the baseline for the two-line bin labels under the x axis, 32 px scaled above
            ' the bottom edge.
            zs = CInt(plotH - (32 * magnifyFactor) + gap) 'axis y coord for score labels
            ' Each bin gets a tick at i tenths of the axis width and a two-line label of its
            ' range. i = 1 gives "0-" over "10", i = 2 gives "11-" over "20", and i = 10 gives
            ' "91-" over "100".
            For i = 1 To 10
                g.DrawString("'", font8, Brushes.DarkBlue, magY + (((plotW - (2 * magY)) * 0.1 * i)), zs - 6, sf1)
                If i = 1 Then
                    xLabel = "0"
                Else
                    xLabel = CStr((i - 1) * 10 + 1)
                End If
                xLabel = xLabel & "-"
                g.DrawString(xLabel, font8, Brushes.DarkBlue, magY + ((plotW - (2 * magY)) * 0.1 * i), zs, sf1)
                xLabel = CStr(i * 10)
                If i = 10 Then xLabel = "100"
                g.DrawString(xLabel, font8, Brushes.DarkBlue, magY + ((plotW - (2 * magY)) * 0.1 * i), zs + (10 * magnifyFactor), sf1)
            Next i
            g.DrawLine(Pens.Black, magY, magX + gap, magY, plotH - magX + gap) 'y axis
            g.DrawString("Y", font8, Brushes.Black, magY - 3, magX - 12 + gap, sf1)
            '-----score histogram freqs-------
            For i = 1 To maxFreq
                xLabel = CStr(i * 10)
                g.DrawString(xLabel, font8, Brushes.DarkBlue, CSng(12), magX + gap + ((plotH - (2 * magX)) * (1 / maxFreq) * (maxFreq - i)), sf1)
                xLabel = "-"
                ' The short tick for each y label runs from x = 20 to x = 25, scaled, just left of
                ' the y axis at magY.
                leftPix.X = CInt(20 * magnifyFactor)
                leftPix.Y = CInt(magX + gap + ((plotH - (2 * magX)) * (1 / maxFreq) * (maxFreq - i)))
                rightPix.X = CInt(25 * magnifyFactor)
                rightPix.Y = leftPix.Y
                g.DrawLine(Pens.DarkBlue, leftPix, rightPix)
            Next i
            '-----score histogram bars-------
            For i = 0 To UBound(frequencies)
                xPlot = i + 1
                yPlot = frequencies(i)
                leftPix.X = CInt(magY + ((plotW - (2 * magY)) * 0.1 * xPlot))
                ' The bar starts on the x axis (plotH - magX + gap) and rises yPlot * amp2 pixels.
                ' A frequency of 20 with amp2 4.4 gives an 88 px bar.
                leftPix.Y = magX + gap + (plotH - (2 * magX))
                rightPix.X = leftPix.X
                rightPix.Y = CInt(magX + (plotH - (2 * magX)) - (yPlot * amp2) + gap)
                g.DrawLine(paintLine, leftPix, rightPix)
                ' Zero-frequency bins still get a zero-length line but no value label above them.
                If yPlot > 0 Then
                    xLabel = roundup(yPlot)
                    g.DrawString(xLabel, font8, Brushes.DarkBlue, rightPix.X, rightPix.Y - 7, sf1)
                End If
            Next i
            ' Returning here keeps the histogram from running on into the scatter-plot code, which
            ' needs xs(graphType) and a different scale.
            Exit Sub
        End If '------------end score histogram--------

        '---set title, xLabel, xDesc for 9 item analysis graphs; yLabel & yDes set later---
        ReDim xs(9), yDes(4), yDesc(4)
        yDes(1) = "Pt.Biserial"
        yDes(2) = "Correlation"
        yDes(3) = "Pt. Biserial / Correlation"
        yDes(4) = "Pt. Biserial / Correlation"
        yDesc(1) = "Biserial"
        yDesc(2) = "Correlation"
        yDesc(3) = "Biserial / Correlation"
        yDesc(4) = "Biserial / Correlation"
        ' For dataType 4 the mixed label collapses to the single statistic present. With no items
        ' counted by numConItems only the biserial wording is used; otherwise, with none counted
        ' by numDisItems, only the correlation wording is used.
        If inputFormat.numConItems = 0 Then
            yDes(4) = yDes(1)
            yDesc(4) = yDesc(1)
        Else
            If inputFormat.numDisItems = 0 Then
                yDes(4) = yDes(2)
                yDesc(4) = yDesc(2)
            End If
        End If

        xs(1) = "X: Difficulty Index vs Y: " & yDes(inputFormat.dataType)
        xs(2) = "X: Difficulty Index vs Y: Discrimination Index"
        xs(3) = "X: Discrimination Index vs Y: " & yDes(inputFormat.dataType)
        xs(4) = "X: Difficulty Index vs Y: " & yDesc(inputFormat.dataType)
        xs(5) = "X: Discrimination Index vs Y: " & yDesc(inputFormat.dataType)
        xs(6) = "X: Difficulty Index vs Y: Corrected " & yDes(inputFormat.dataType)
        ' For dataType 3, Replace rewrites every "Correlation" in the title, so "Corrected Pt.
        ' Biserial / Correlation" becomes "Corrected Pt. Biserial / Corrected Correlation". The
        ' same rewrite is repeated for titles 7 to 9 below.
        If inputFormat.dataType = 3 Then xs(6) = Replace(xs(6), "Correlation", "Corrected Correlation")
        xs(7) = "X: Discrimation Index vs Y: Corrected " & yDes(inputFormat.dataType)
        If inputFormat.dataType = 3 Then xs(7) = Replace(xs(7), "Correlation", "Corrected Correlation")
        xs(8) = "X: Difficulty Index vs Y: Corrected " & yDesc(inputFormat.dataType)
        If inputFormat.dataType = 3 Then xs(8) = Replace(xs(8), "Correlation", "Corrected Correlation")
        xs(9) = "X: Discrimation Index vs Y: Corrected " & yDesc(inputFormat.dataType)
        If inputFormat.dataType = 3 Then xs(9) = Replace(xs(9), "Correlation", "Corrected Correlation")

        '-----draw graph title-------
        graphTitle = xs(graphType)
        ' Both scatter axes run from 0 to 100, so amp1 and amp2 are pixels per unit. With plotW
        ' 400 and magY 25, amp1 is 350 / 100 = 3.5.
        amp1 = CSng((plotW - (2 * magY)) / 100)
        amp2 = CSng((plotH - (2 * magX)) / 100)
        If magnifyFactor = 1.5 Then
            font8 = New Font("courier new", 12)
        Else
            font8 = New Font("courier new", 8)
        End If
        ' Short titles go on one line, starting further right the shorter they are. A 45-character
        ' title gives temInteger 35 and starts at x = 36 when magnifyFactor is 1.
        If Len(xs(graphType)) < 65 Then
            temInteger = 80 - Len(xs(graphType))
            g.DrawString(graphTitle, font8, Brushes.DarkBlue, (1 + temInteger) * magnifyFactor, 1)
        Else
            ' Longer titles are split at the first " vs ". Both lines start at an x set by the
            ' length of the Y part, and the second line begins with " vs " again and sits 12 px
            ' lower, scaled.
            yLeg2 = Split(xs(graphType), " vs ")
            temInteger = 80 - Len(yLeg2(1))
            g.DrawString(yLeg2(0), font8, Brushes.DarkBlue, (1 + temInteger) * magnifyFactor, 1)
            g.DrawString(" vs " & yLeg2(1), font8, Brushes.DarkBlue, (1 + temInteger) * magnifyFactor, 12 * magnifyFactor)
        End If

        '-----draw x axis & x labels-------
        g.DrawLine(Pens.Black, magY, plotH - magX, plotW - magY, plotH - magX)
        g.DrawString("X", font8, Brushes.Black, plotW - 13, plotH - magX - 8, sf1)
        ' Unlike the histogram, the scatter plots ignore gap, so the axes here are always drawn
        ' without the vertical shift.
        zs = CInt(plotH - (32 * magnifyFactor))
        For i = 1 To 10
            xLabel = CStr(i * 10)
            If i = 10 Then xLabel = "100"
            g.DrawString("'", font8, Brushes.DarkBlue, magY + ((plotW - (2 * magY)) * 0.1 * i), zs - 6, sf1)
            g.DrawString(xLabel, font8, Brushes.DarkBlue, magY + ((plotW - (2 * magY)) * 0.1 * i), zs, sf1)
        Next i

        '-----draw y axis & labels-------
        g.DrawLine(Pens.Black, magY, magX, magY, plotH - magX)
        g.DrawString("Y", font8, Brushes.Black, magY - 3, magX - (14 * magnifyFactor))
        ' graphType 2 plots the discrimination index on its own 0 to 100 scale, so its labels read
        ' 10 to 100. The other graphs plot coefficients times 100, so they are labelled 0.1 to
        ' 1.0.
        For i = 1 To 10
            If graphType = 2 Then
                xLabel = CStr(i * 10)
            Else
                xLabel = CStr(i * 0.1)
            End If
            ' The top label is set explicitly so it reads "100" or "1.0" whatever the computed
            ' value formats as.
            If i = 10 Then
                If graphType = 2 Then
                    xLabel = "100"
                Else
                    xLabel = "1.0"
                End If
            End If
            ' Label i sits (10 - i) tenths of the span below the top margin, so label 10 lies on
            ' the axis top and label 1 lies 90 % of the way down.
            g.DrawString(xLabel, font8, Brushes.DarkBlue, (12 * magnifyFactor), magX + ((plotH - (2 * magX)) * 0.1 * (10 - i)), sf1)
            leftPix.X = CInt(26 * magnifyFactor)
            leftPix.Y = CInt(magX + ((plotH - (2 * magX)) * 0.1 * (10 - i)))
            rightPix.X = CInt(28 * magnifyFactor)
            rightPix.Y = leftPix.Y
            g.DrawLine(Pens.DarkBlue, leftPix, rightPix)
        Next i

        '-----draw item id's-------
        For itemNum = 0 To inputFormat.nItems - 1
            ' Only items with onFlag 1 are plotted or listed in any of the report strings.
            If items(itemNum).onFlag = 1 Then
                ' Graphs 1, 2, 4, 6 and 8 take x from difLev, while 3, 5, 7 and 9 take it from
                ' disInd. For y, itemType 0 uses the biserial-family field and any other itemType
                ' uses the correlation field. Coefficients are capped at 1 and then scaled by 100
                ' to match the 0 to 100 axis; negatives are not capped here but are filtered
                ' below.
                If graphType = 1 Then                         'assign xPlot, yPlot
                    If items(itemNum).itemType = 0 Then yPlot = items(itemNum).ptBiserial Else yPlot = items(itemNum).correlation
                    xPlot = items(itemNum).difLev
                    If yPlot > 1 Then yPlot = 1
                    yPlot = yPlot * 100
                ElseIf graphType = 2 Then
                    yPlot = items(itemNum).disInd
                    xPlot = items(itemNum).difLev
                    ' The discrimination index is already on the 0 to 100 scale, so it is only
                    ' capped at 100, not rescaled.
                    If yPlot > 100 Then yPlot = 100
                ElseIf graphType = 3 Then
                    If items(itemNum).itemType = 0 Then yPlot = items(itemNum).ptBiserial Else yPlot = items(itemNum).correlation 'plot unc
                    xPlot = items(itemNum).disInd
                    If yPlot > 1 Then yPlot = 1
                    yPlot = yPlot * 100
                ElseIf graphType = 4 Then
                    xPlot = items(itemNum).difLev
                    If items(itemNum).itemType = 0 Then yPlot = items(itemNum).biserial Else yPlot = items(itemNum).correlation 'plot unc
                    If yPlot > 1 Then yPlot = 1
                    yPlot = yPlot * 100
                ElseIf graphType = 5 Then
                    xPlot = items(itemNum).disInd
                    If items(itemNum).itemType = 0 Then yPlot = items(itemNum).biserial Else yPlot = items(itemNum).correlation 'plot unc
                    If yPlot > 1 Then yPlot = 1
                    yPlot = yPlot * 100
                ElseIf graphType = 6 Then 'also tell us this is n too small for FA
                    xPlot = items(itemNum).difLev
                    If items(itemNum).itemType = 0 Then yPlot = items(itemNum).ptBiserialc Else yPlot = items(itemNum).correlationc 'plot unc
                    If yPlot > 1 Then yPlot = 1
                    yPlot = yPlot * 100
                ElseIf graphType = 7 Then 'also tell us this is n too small for FA
                    xPlot = items(itemNum).disInd
                    If items(itemNum).itemType = 0 Then yPlot = items(itemNum).ptBiserialc Else yPlot = items(itemNum).correlationc 'plot unc
                    If yPlot > 1 Then yPlot = 1
                    yPlot = yPlot * 100
                ElseIf graphType = 8 Then 'also tell us this is n too small for FA
                    xPlot = items(itemNum).difLev
                    If items(itemNum).itemType = 0 Then yPlot = items(itemNum).biserialc Else yPlot = items(itemNum).correlationc 'plot unc
                    If yPlot > 1 Then yPlot = 1
                    yPlot = yPlot * 100
                ElseIf graphType = 9 Then 'also tell us this is n too small for FA
                    xPlot = items(itemNum).disInd
                    If items(itemNum).itemType = 0 Then yPlot = items(itemNum).biserialc Else yPlot = items(itemNum).correlationc 'plot unc
                    If yPlot > 1 Then yPlot = 1
                    yPlot = yPlot * 100
                End If

                ' The checks below list items that sit exactly on an axis edge or are negative,
                ' and turn off plotting for negative values only. Because + binds tighter than &,
                ' the 1-based number itemNum + 1 is what gets appended. Items 3 and 7 at
                ' difficulty 100 give "Items of Difficulty Index=100: 3, 7".
                bPlotItem = True
                If graphType = 1 Or graphType = 2 Or graphType = 4 Or graphType = 6 Or graphType = 8 Then
                    If xPlot = 100 Then
                        If Len(fullX) = 0 Then
                            fullX = "Items of Difficulty Index=100: "
                        Else
                            fullX = fullX & ", "
                        End If
                        fullX = fullX & itemNum + 1
                    End If
                    ' Difficulty values below 0 are not tested here, so they are still plotted.
                    If xPlot = 0 Then
                        If Len(zeroX) = 0 Then
                            zeroX = "Items of Difficulty Index=0: "
                        Else
                            zeroX = zeroX & ", "
                        End If
                        zeroX = zeroX & itemNum + 1
                    End If
                ElseIf graphType = 3 Or graphType = 5 Or graphType = 7 Or graphType = 9 Then
                    If xPlot = 0 Then
                        If Len(zeroX) = 0 Then
                            zeroX = "Items of Discrimination Index=0: "
                        Else
                            zeroX = zeroX & ", "
                        End If
                        zeroX = zeroX & itemNum + 1
                    End If
                    ' A negative discrimination index is listed and suppressed, since the x axis
                    ' starts at 0.
                    If xPlot < 0 Then
                        If Len(negativeX) = 0 Then
                            negativeX = "Items of negative Discrimination Index (not plotted): "
                        Else
                            negativeX = negativeX & ", "
                        End If
                        negativeX = negativeX & itemNum + 1
                        bPlotItem = False
                    End If
                End If
                ' yPlot is compared after scaling, so zero means the statistic itself was exactly
                ' 0. Values above 1 were capped earlier, so no "full" list exists for y.
                If graphType = 1 Or graphType = 3 Then
                    If yPlot = 0 Then
                        If Len(zeroY) = 0 Then
                            zeroY = "Items of " & yDes(inputFormat.dataType) & "=0: "
                        Else
                            zeroY = zeroY & ", "
                        End If
                        zeroY = zeroY & itemNum + 1
                    End If
                    If yPlot < 0 Then
                        If Len(negativeY) = 0 Then
                            negativeY = "Items of negative " & yDes(inputFormat.dataType) & " (not plotted): "
                        Else
                            negativeY = negativeY & ", "
                        End If
                        negativeY = negativeY & itemNum + 1
                        bPlotItem = False
                    End If
                ElseIf graphType = 2 Then
                    If yPlot = 0 Then
                        If Len(zeroY) = 0 Then
                            zeroY = "Items of Discrimination Index=0: "
                        Else
                            zeroY = zeroY & ", "
                        End If
                        zeroY = zeroY & itemNum + 1
                    End If
                    If yPlot < 0 Then
                        If Len(negativeY) = 0 Then
                            negativeY = "Items of negative Discrimination Index (not plotted): "
                        Else
                            negativeY = negativeY & ", "
                        End If
                        negativeY = negativeY & itemNum + 1
                        bPlotItem = False
                    End If
                ElseIf graphType = 4 Or graphType = 5 Then
                    If yPlot = 0 Then
                        If Len(zeroY) = 0 Then
                            zeroY = "Items of " & yDesc(inputFormat.dataType) & "=0: "
                        Else
                            zeroY = zeroY & ", "
                        End If
                        zeroY = zeroY & itemNum + 1
                    End If
                    If yPlot < 0 Then
                        If Len(negativeY) = 0 Then
                            negativeY = "Items of negative " & yDesc(inputFormat.dataType) & " (not plotted): "
                        Else
                            negativeY = negativeY & ", "
                        End If
                        negativeY = negativeY & itemNum + 1
                        bPlotItem = False
                    End If
                ElseIf graphType = 6 Or graphType = 7 Then
                    If yPlot = 0 Then
                        If Len(zeroY) = 0 Then
                            zeroY = "Items of Corrected " & Replace(yDes(inputFormat.dataType), "Correlation", "Corrected Correlation") & "=0: "
                        Else
                            zeroY = zeroY & ", "
                        End If
                        zeroY = zeroY & itemNum + 1
                    End If
                    If yPlot < 0 Then
                        If Len(negativeY) = 0 Then
                            negativeY = "Items of negative Corrected " & Replace(yDes(inputFormat.dataType), "Correlation", "Corrected Correlation") & " (not plotted): "
                        Else
                            negativeY = negativeY & ", "
                        End If
                        negativeY = negativeY & itemNum + 1
                        bPlotItem = False
                    End If
                ElseIf graphType = 8 Or graphType = 9 Then
                    If yPlot = 0 Then
                        If Len(zeroY) = 0 Then
                            zeroY = "Items of Corrected " & Replace(yDesc(inputFormat.dataType), "Correlation", "Corrected Correlation") & "=0: "
                        Else
                            zeroY = zeroY & ", "
                        End If
                        zeroY = zeroY & itemNum + 1
                    End If
                    If yPlot < 0 Then
                        If Len(negativeY) = 0 Then
                            negativeY = "Items of negative Corrected " & Replace(yDesc(inputFormat.dataType), "Correlation", "Corrected Correlation") & " (not plotted): "
                        Else
                            negativeY = negativeY & ", "
                        End If
                        negativeY = negativeY & itemNum + 1
                        bPlotItem = False
                    End If
                End If

                ' The item ID is centred at the data point. With amp1 3.5, magY 25 and difLev 60,
                ' x is 235. With plotH 300, magX 40, amp2 2.2 and a coefficient of 0.45 (yPlot
                ' 45), y is 40 + 220 - 99 = 161.
                If bPlotItem = True Then
                    intY = CInt(xPlot * amp1 + magY)
                    zs = CInt(magX + (plotH - (2 * magX)) - yPlot * amp2)
                    g.DrawString(CStr(items(itemNum).itemID), fontCourier10, Brushes.DarkBlue, intY, zs, sf1)
                End If

            End If
        Next itemNum

        ' Without this exit, a normal run would fall through into the error handler and show a
        ' message.
        Exit Sub
888:    MsgBox("graphModule:" & System.Reflection.MethodBase.GetCurrentMethod().Name & "::" & Err.Description, MsgBoxStyle.OkOnly)
	End Sub
	
	''' <summary>
	''' Each positive entry of itemIds is a 1-based item number. Charts alternate between a left
	''' slot (x 20 to 270) and a right slot (x 330 to 580), and a new row starts after each right
	''' chart.
	''' </summary>
	Public Sub drawGraph2(ByRef g As Graphics, ByRef itemIds() As Integer)
        Dim i As Integer, yTemp As Integer
		Dim quintileTxt As String
		Const myFontName As String = "Courier New"
		Dim fontCourier10 As Font, font15 As Font
		Dim sf1 As StringFormat
		Dim j As Integer
		Dim itemNum As Long
		Dim magX As Single
		Dim yTemp2 As Integer
		Dim plotOffsetY As Long
		Dim itemCt As Integer
		Dim label0 As String, label1 As String = ""
		Dim rowTop As Integer, barX2 As Long
		Dim barXOffset As Integer
		Dim plotOffsetX As Long
		Dim pixPerUnit As Single
		Dim pixPerBar As Single
		Dim barY2 As Long
		Dim xTemp As Integer
		Dim graphTitle As String
		Dim yAxisTitle As String
		Dim x3(3) As Integer, spaceY(3) As Integer
		rowTop = 0
		j = 0

		sf1 = New StringFormat(StringFormatFlags.NoClip)
		sf1.Alignment = StringAlignment.Center
		sf1.LineAlignment = StringAlignment.Center
        On Error GoTo 888

        '------------set quantile label text-------------
        If runFormat.quintiles = 5 Then quintileTxt = "Quintiles" Else quintileTxt = "Quantiles"
        '------set item bar pix size & other item-independent stuff----
        itemCt = CInt(100 / runFormat.quintiles)
        fontCourier10 = New System.Drawing.Font(myFontName, 8)
		font15 = New System.Drawing.Font(myFontName, 12)
		magX = 1
		barX2 = Int(300 * magX)
		barY2 = Int(100 * magX)
		plotOffsetY = 20 * magX
		plotOffsetX = 20 * magX
        ' x3 holds the start and end x of the left and right charts. spaceY(0) and spaceY(1) are
        ' the top of the y axis and the x-axis baseline, measured from rowTop.
        x3(0) = 20
        x3(1) = 270
        x3(2) = 330
        x3(3) = 580
        spaceY(0) = 20
        spaceY(1) = 130

        '---------------plot item graph for quantile bar on upper left on new page------------
        For i = 0 To UBound(itemIds)
            itemNum = itemIds(i)

            ' Skipped entries do not advance j, so they do not disturb the left/right alternation.
            If itemNum > 0 Then 'don't try to plot item 0
                j = j + 1 'vertical segment no.
                If j Mod 2 = 0 Then 'if on 2nd seg. of new page
                    barXOffset = barX2 + 20
                End If
                pixPerUnit = CSng((barX2 - (2 * plotOffsetX)) / 100) 'pix per part of x (difLev or disInd)
                pixPerBar = CSng((barY2 - (2 * plotOffsetY)) / (runFormat.quintiles * 100)) 'pix per part of y (popSize)
                ' The x scale is fixed at 25 px per tick. Ten ticks therefore cover 250 px, the
                ' length of each x axis and the same 250 used when placing the points.
                pixPerUnit = 25
                yAxisTitle = quintileTxt
                graphTitle = "Performance(Dif)(Difficulty Index)"

                ' Determine Part of connectBar label with pt bis or correlation
                If items(itemNum - 1).itemType = 0 Then
                    label0 = quintileTxt & "  Item:" & itemNum & "  Pt.Bis=" & items(itemNum - 1).ptBiserial & _
                             "  DisInd=" & items(itemNum - 1).disInd
                Else
                    label0 = quintileTxt & "  Item:" & itemNum & "  Corr=" & items(itemNum - 1).correlation & _
                             "  DisInd=" & items(itemNum - 1).disInd
                End If
                ' Odd j, counting plotted items from 1, draws in the left slot and even j in the
                ' right slot. The heading starts 8 px left of that slot's y axis.
                If j Mod 2 = 1 Then
                    xTemp = x3(0) - 8
                Else
                    xTemp = x3(2) - 8
                End If
                g.DrawString(label0, fontCourier10, Brushes.DarkBlue, xTemp, rowTop + 5)
                '****draw y axis****
                If j Mod 2 = 1 Then
                    xTemp = x3(0)
                Else
                    xTemp = x3(2)
                End If
				g.DrawLine(Pens.Black, xTemp, rowTop + spaceY(0), xTemp, rowTop + spaceY(1)) 'y-axis
				'****y axis labels****
				For yTemp = 1 To runFormat.quintiles ' label each section
					' Band labels run from 1 at the bottom to the quantile count at the top. Label
					' k sits k * itemCt above the baseline, so with 5 quantiles label 5 lands at
					' rowTop + 30.
					label1 = CStr(yTemp) & "-"
					If j Mod 2 = 1 Then
						xTemp = 14 ' axis labels for left graph
					Else
						xTemp = x3(2) - 6 ' axis labels for right graph
					End If
                    ' quintiles decrease from top to bottom
                    g.DrawString(label1, fontCourier10, Brushes.DarkBlue, xTemp, rowTop + spaceY(1) - (yTemp * itemCt), sf1)
                Next yTemp
                '****draw x axis for quantile chart & labels****
                If j Mod 2 = 1 Then
                    g.DrawLine(Pens.Black, x3(0), rowTop + spaceY(1), x3(1), rowTop + spaceY(1))
                    g.DrawString("Dif", fontCourier10, Brushes.Black, x3(1) + 4, rowTop + spaceY(1) - 10)
                Else
                    g.DrawLine(Pens.Black, x3(2), rowTop + spaceY(1), x3(3), rowTop + spaceY(1))
                    g.DrawString("Dif", fontCourier10, Brushes.Black, x3(3) + 4, rowTop + spaceY(1) - 10)
                End If
				For yTemp = 1 To 10
                    If j Mod 2 = 1 Then
                        ' Ticks are apostrophe glyphs just below the baseline, with the value
                        ' labels 10 to 100 drawn 7 px lower at the same x.
                        g.DrawString("'", fontCourier10, Brushes.Black, x3(0) + (yTemp * pixPerUnit), rowTop + spaceY(1) + 1, sf1)
                    Else
                        g.DrawString("'", fontCourier10, Brushes.Black, x3(2) + (yTemp * pixPerUnit), rowTop + spaceY(1) + 1, sf1)
                    End If
                    label1 = CStr(yTemp * 10)
                    If j Mod 2 = 1 Then
                        g.DrawString(label1, fontCourier10, Brushes.Black, x3(0) + (yTemp * pixPerUnit), rowTop + spaceY(1) + 7, sf1)
                    Else
                        g.DrawString(label1, fontCourier10, Brushes.Black, x3(2) + (yTemp * pixPerUnit), rowTop + spaceY(1) + 7, sf1)
                    End If
                Next yTemp
                '****plot the quantile difficulty points for this item****
				For yTemp = runFormat.quintiles - 1 To 0 Step -1 ' draw starting with highest quintile
                    ' quintDifs(0) is drawn in the top row, labelled with the quantile count, and
                    ' the last entry in the bottom row, labelled 1. Negative entries draw nothing.
                    ' With 5 quantiles, a value of 60 in quintDifs(0) on the left chart lands at x
                    ' 170, y rowTop + 32.
                    If items(itemNum - 1).quintDifs(runFormat.quintiles - 1 - yTemp) >= 0 Then
                        If j Mod 2 = 1 Then
                            xTemp = CInt(x3(0) + items(itemNum - 1).quintDifs(runFormat.quintiles - 1 - yTemp) / 100 * 250)
                        Else
                            xTemp = CInt(x3(2) + items(itemNum - 1).quintDifs(runFormat.quintiles - 1 - yTemp) / 100 * 250)
                        End If
                        yTemp2 = rowTop + spaceY(1) - ((yTemp + 1) * itemCt) ' yTemp2 from top to bottom
                        ' The larger 12-pt font makes the star stand out from the 8-pt labels; it
                        ' is drawn 2 px below the band line.
                        g.DrawString("*", font15, Brushes.DarkRed, xTemp, yTemp2 + 2, sf1)
                    End If
                Next yTemp
                ' Rows are 160 px apart, enough for a 130 px chart plus its tick labels.
                If j Mod 2 = 0 Then rowTop = rowTop + 160
            End If
        Next i
        Exit Sub
888:    MsgBox("graphModule:" & System.Reflection.MethodBase.GetCurrentMethod().Name & "::" & Err.Description, MsgBoxStyle.OkOnly)
	End Sub
	

	''' <summary>
	''' Draws two logistic curves for each 1-based item number in itemIds, over theta from -3 to 3.
	''' Both are centred on the difficulty index as a fraction. The black curve has slope 1; the red
	''' one has slope 1.7 times the discrimination index as a fraction. Entries of 0 or less are
	''' passed over.
	''' </summary>
	Public Sub drawGraphIRT(ByRef g As Graphics, ByRef itemIds() As Integer)
		Dim fontCourier8 As Font
		Dim barX2 As Long, barY2 As Long
		Dim yTemp As Integer
		Dim itemNum As Long
		Dim label1 As String = ""
		Dim itemLabel As String
		Dim magX As Single
		Dim rowTop As Integer
		Dim plotOffsetY As Long
		Dim scaleX As Single
		Dim scaleXInt As Integer
		Dim i As Integer, j As Integer
		Dim yP2 As Integer
		Dim minPlotY As Single, maxPlotY As Single
		Dim plotX As Integer
		Dim theta As Single
		Dim calcProp1 As Single
		Dim diffLev As Single
		Dim disInd As Single
        Dim calcProp2 As Single
        Dim eBase As Single
        Dim midX As Integer, tickX As Integer
		Dim plotOffsetX As Long
        On Error GoTo 888

        fontCourier8 = New Font("Courier New", 8)
        magX = 1
        'this creates plotBox:
        barX2 = Int(240 * magX)
        ' The plot box is 240 px wide. The 0 to 1 proportion scale is 100 px tall, from the
        ' baseline at spaceY(1) = 120 up to spaceY(0) = 20.
        barY2 = Int(100 * magX) '=100
        plotOffsetX = 20 * magX
        plotOffsetY = 20 * magX
        rowTop = 0
        j = 0
        Dim x3(3) As Integer, spaceY(3) As Integer
        x3(0) = 20
        x3(1) = 260
        x3(2) = 330
        x3(3) = 580
        spaceY(0) = 20
        spaceY(1) = 120
        spaceY(2) = 130
        scaleXInt = 60
        ' scaleX is 240 / 60 = 4 px per 0.1 step of theta, so the sweep from -3 to 3 spans the 240
        ' px box. midX (120) marks theta 0, and tickX (40) is one theta unit.
        scaleX = barX2 / scaleXInt
        midX = CInt(barX2 / 2)
        tickX = CInt(barX2 / 6)
        For i = 0 To UBound(itemIds)
            itemNum = itemIds(i)
            If itemNum > 0 Then 'don't try to plot item 0
                ' Layout follows the parity of the item number, not a count of plotted items. Odd
                ' numbers start a new row 140 px lower in the left column (20 to 260), and even
                ' numbers go to the right column starting at 320. The first entry always stays at
                ' rowTop 0 with the initial left range, whatever its parity.
                If i > 0 Then
                    If itemNum Mod 2 = 1 Then
                        rowTop = rowTop + (barY2 + 40)
                        x3(0) = 20
                        x3(1) = 260
                    Else
                        x3(0) = 320
                        x3(1) = 580
                    End If
                End If
                ' difLev is divided by 100, so a difficulty between 0 and 100 puts the curve
                ' centre between theta 0 and 1. The label shows this fraction, next to the raw
                ' discrimination index.
                diffLev = items(itemNum - 1).difLev / 100
                itemLabel = "Item: " & itemNum & " DL: " & diffLev & "  DI:" & items(itemNum - 1).disInd
                g.DrawString(itemLabel, fontCourier8, Brushes.Blue, x3(0) - 8, rowTop + 5)
                ' The vertical line at midX is the theta 0 axis. Its labels 0.2 to 1.0 sit 20 px
                ' apart, so proportion p is labelled 100 * p px above the baseline, the same scale
                ' the curves use.
                g.DrawLine(Pens.Black, x3(0) + midX, rowTop + spaceY(0), x3(0) + midX, rowTop + spaceY(1)) 'draw middle
                'draw vertical labels on beta=0
                For yTemp = 1 To 5
                    label1 = CStr(yTemp * 0.2)
                    g.DrawString(label1, fontCourier8, Brushes.Blue, x3(0) + barX2 / 2, rowTop + spaceY(1) - (yTemp * 20))
                Next yTemp
                'draw horizontal axis dif lev
                g.DrawLine(Pens.Black, x3(0), rowTop + spaceY(1), x3(1), rowTop + spaceY(1))
                'draw tick marks & xaxis labels logit
                For yTemp = 0 To 6
                    ' Tick k sits k * 40 px from the left edge and is labelled -3 + k, giving -3
                    ' to 3 across the box.
                    g.DrawLine(Pens.Black, x3(0) + (yTemp * tickX), rowTop + spaceY(1), x3(0) + (yTemp * tickX), rowTop + spaceY(1) + 5)
                    label1 = CStr(-3 + yTemp)
                    g.DrawString(label1, fontCourier8, Brushes.Black, x3(0) + (yTemp * tickX), rowTop + spaceY(1) + 5)
                Next yTemp
                '---plot item curve---
                eBase = 2.7182817
                disInd = items(itemNum - 1).disInd / 100
                disInd = disInd * 1.7
                ' Starting at -1 means the first point, at theta -3, falls exactly on x3(0), and
                ' each later step moves 4 px right.
                yTemp = -1
                For theta = -3 To 3 Step 0.1
                    yTemp = yTemp + 1
                    plotX = CInt(x3(0) + (yTemp * scaleX))
                    ' Each curve is 1 / (1 + e^(-a(theta - b))), and a proportion p is drawn 100 * p
                    ' pixels above the axis, as the labels are. With difLev 50 and disInd 40, b is 0.5
                    ' and a is 0.68. Both curves then pass 0.5 at theta 0.5, drawn 50 pixels above the axis.
                    calcProp1 = (1 + eBase ^ (-1 * disInd * (theta - diffLev))) ^ -1
                    calcProp2 = (1 + eBase ^ (-1 * (theta - diffLev))) ^ -1
                    If calcProp2 > maxPlotY Then maxPlotY = calcProp2
                    If calcProp2 < minPlotY Then minPlotY = calcProp2
                    yP2 = CInt(rowTop + spaceY(1) - (100 * calcProp2))
                    ' Each point is drawn as a short 1 px segment rather than joined to the last,
                    ' so the curves show as dotted traces.
                    g.DrawLine(Pens.Black, plotX, yP2, plotX, yP2 + 1)
                    yP2 = CInt(rowTop + spaceY(1) - (100 * calcProp1))
                    g.DrawLine(Pens.Red, plotX, yP2, plotX, yP2 + 1)
                Next theta
            End If
        Next i
        Exit Sub
888:    MsgBox("IRTGraphModule:" & System.Reflection.MethodBase.GetCurrentMethod().Name & "::" & Err.Description, MsgBoxStyle.OkOnly)
	End Sub

End Module
