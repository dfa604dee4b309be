' Draws a small chart onto a paint event's Graphics from the shared gvReportValues, gvReportGroups
' and gvReportSeries arrays. XYSetup draws the axes, tick labels and an optional shaded
' background. MapValues_Line or MapValues_Bar then plots series 1 in red and series 2 in blue, and
' XYKey writes the scale caption and legend. The plot methods and XYKey each call GetMaxScale, so
' they agree on one scale only when given the same show flags. Each method creates and disposes
' its own pens, brushes and fonts.
Imports System.Windows.Forms
Imports System.Drawing

''' <summary>
''' Draws up to two series of ten values from gvReportValues. The plot origin is at (20, 170), and y
''' grows downwards.
''' </summary>
Public Class Chart
    Public Shared Sub XYSetup(ByVal e As System.Windows.Forms.PaintEventArgs, ByVal MyBackGround As Boolean)
        Dim mybrush As System.Drawing.Brush = New System.Drawing.SolidBrush(System.Drawing.Color.Black)
        Dim mybrush2 As System.Drawing.Brush = New System.Drawing.SolidBrush(System.Drawing.Color.LightSkyBlue)
        Dim mypen As System.Drawing.Pen = New System.Drawing.Pen(System.Drawing.Color.Black)
        Dim mypen2 As System.Drawing.Pen = New System.Drawing.Pen(System.Drawing.Color.White)
        Dim i As Short
        Dim j As Short
        Dim myfont As System.Drawing.Font = New System.Drawing.Font("Arial", 7, FontStyle.Regular)
        Dim strYscale As String = 100
        Dim strXscale As String = "ABCDEFGHIJ"

        ' Draw lines to the panel
        e.Graphics.DrawLine(mypen, 20, 170, 230, 170)
        e.Graphics.DrawLine(mypen, 20, 170, 20, 10)

        ' i takes 10, 50, 90, 130 and 170, because 210 passes 200, giving five ticks labelled 100,
        ' 75, 50, 25 and 0, the last on the x axis. The labels are percentages of the GetMaxScale
        ' value.
        For i = 10 To (200) Step 40
            e.Graphics.DrawLine(mypen, 17, i, 20, i)
            e.Graphics.DrawString(strYscale, myfont, mybrush, 2, i - 5)
            strYscale = CDbl(strYscale) - 25
        Next i

        j = 0
        ' Ten ticks at x = 30, 50 … 210 are lettered A to J through j. These are the x positions,
        ' 20 * i + 10, where MapValues_Line places point i.
        For i = 30 To (210) Step 20
            j = j + 1
            e.Graphics.DrawLine(mypen, i, 170, i, 172)
            e.Graphics.DrawString(Mid(strXscale, j, 1), myfont, mybrush, i - 2, 174)
        Next i

        ' The fill starts one pixel inside the axes, so they stay visible, but it covers the plot
        ' area, so XYSetup must run before a plot method. The white lines continue the ticks
        ' labelled 75, 50 and 25.
        If MyBackGround Then
            e.Graphics.FillRectangle(mybrush2, 21, 10, 210, 160)
            e.Graphics.DrawLine(mypen2, 21, 50, 230, 50)
            e.Graphics.DrawLine(mypen2, 21, 90, 230, 90)
            e.Graphics.DrawLine(mypen2, 21, 130, 230, 130)
        End If

        mybrush.Dispose()
        mybrush2.Dispose()
        mypen.Dispose()
        mypen2.Dispose()
        myfont.Dispose()
    End Sub

    Public Shared Sub XYKey(ByVal e As System.Windows.Forms.PaintEventArgs, ByVal MyShow1 As Boolean, ByVal MyShow2 As Boolean)
        Dim mybrush1 As System.Drawing.Brush = New System.Drawing.SolidBrush(System.Drawing.Color.Black)
        Dim mybrush2 As System.Drawing.Brush = New System.Drawing.SolidBrush(System.Drawing.Color.Red)
        Dim mybrush3 As System.Drawing.Brush = New System.Drawing.SolidBrush(System.Drawing.Color.Blue)
        Dim mypen As System.Drawing.Pen = New System.Drawing.Pen(System.Drawing.Color.Black)
        Dim myfont As System.Drawing.Font = New System.Drawing.Font("Arial", 7, FontStyle.Regular)

        ' The caption shows the full-scale value that the label 100 stands for.
        Dim MaxScale As String = GetMaxScale(MyShow1, MyShow2)

        e.Graphics.DrawString("x scale 100 = " & MaxScale, myfont, mybrush1, 10, 185)

        ' A key row is drawn only when gvReportGroups(1) holds text and its series is shown. Red and
        ' blue match the series colours in the plot methods.
        If gvReportGroups(1) <> "" And MyShow1 Then
            e.Graphics.DrawRectangle(mypen, 10, 195, 20, 10)
            e.Graphics.FillRectangle(mybrush2, 11, 196, 19, 9)
            e.Graphics.DrawString(gvReportSeries(1), myfont, mybrush1, 40, 196)
        End If

        If gvReportGroups(1) <> "" And MyShow2 Then
            e.Graphics.DrawRectangle(mypen, 10, 205, 20, 10)
            e.Graphics.FillRectangle(mybrush3, 11, 206, 19, 9)
            e.Graphics.DrawString(gvReportSeries(2), myfont, mybrush1, 40, 206)
        End If

        mybrush1.Dispose()
        mybrush2.Dispose()
        mybrush3.Dispose()
        mypen.Dispose()
        myfont.Dispose()
    End Sub

    Public Shared Sub MapValues_Line(ByVal e As System.Windows.Forms.PaintEventArgs, ByVal MyShow1 As Boolean, ByVal MyShow2 As Boolean)
        Dim mybrush As System.Drawing.Brush = New System.Drawing.SolidBrush(System.Drawing.Color.Black)
        Dim mypen As System.Drawing.Pen = New System.Drawing.Pen(System.Drawing.Color.Red)
        Dim mypen2 As System.Drawing.Pen = New System.Drawing.Pen(System.Drawing.Color.Blue)

        Dim i As Short
        Dim AxisOriginX As Integer = 21
        Dim AxisOriginY As Integer = 169
        Dim Y1 As Long
        Dim Y2 As Long
        Dim LastOne As Long
        Dim MaxScale As Long = 0
        MaxScale = GetMaxScale(MyShow1, MyShow2)
        ' With no value above 0 the scale is 0; 1 keeps the division finite.
        If MaxScale = 0 Then MaxScale = 1

        If MyShow1 Then
            ' A Long used as a condition is True when nonzero, so a zero value gets no segment and
            ' no dot. The first segment runs from the origin to column 1.
            If gvReportValues(1, 1) Then
                ' Pixel height is value * 161 / MaxScale, rounded on conversion to Long. With a
                ' largest value of 200, MaxScale is 230, and 200 maps to 140 pixels, drawn at y =
                ' 30.
                Y1 = gvReportValues(1, 1) * 161 / MaxScale
                If Y1 < 1 Then Y1 = 1
                e.Graphics.DrawLine(mypen, AxisOriginX, AxisOriginY, 30, 170 - Y1)
            End If

            For i = 2 To 10
                ' A zero leaves Y1 unchanged, so the next drawn segment starts at column i - 1 at
                ' the last drawn height. A leading zero starts the line on the axis, because Y1
                ' begins at 0.
                If gvReportValues(1, i) Then
                    LastOne = Y1
                    Y1 = gvReportValues(1, i) * 161 / MaxScale
                    If Y1 < 1 Then Y1 = 1
                    e.Graphics.DrawLine(mypen, (20 * (i - 1)) + 10, 170 - LastOne, (20 * i) + 10, 170 - Y1)
                End If
            Next i
        End If

        If MyShow2 Then
            If gvReportValues(2, 1) Then
                Y2 = gvReportValues(2, 1) * 161 / MaxScale
                If Y2 < 1 Then Y2 = 1
                e.Graphics.DrawLine(mypen2, AxisOriginX, AxisOriginY, 30, 170 - Y2)
            End If

            For i = 2 To 10
                If gvReportValues(2, i) Then
                    LastOne = Y2
                    Y2 = gvReportValues(2, i) * 161 / MaxScale
                    If Y2 < 1 Then Y2 = 1
                    e.Graphics.DrawLine(mypen2, (20 * (i - 1)) + 10, 170 - LastOne, (20 * i) + 10, 170 - Y2)
                End If
            Next i
        End If

        ' The dots are drawn after all the lines so they sit on top. FillEllipse takes a top-left
        ' corner, so each 3-pixel dot lies right of and below its point.
        For i = 1 To 10
            If MyShow1 Then
                If gvReportValues(1, i) Then
                    Y1 = gvReportValues(1, i) * 161 / MaxScale
                    If Y1 < 1 Then Y1 = 1
                    e.Graphics.FillEllipse(mybrush, (20 * i) + 10, 170 - Y1, 3, 3)
                End If
            End If
            If MyShow2 Then
                If gvReportValues(2, i) Then
                    Y2 = gvReportValues(2, i) * 161 / MaxScale
                    If Y2 < 1 Then Y2 = 1
                    e.Graphics.FillEllipse(mybrush, (20 * i) + 10, 170 - Y2, 3, 3)
                End If
            End If
        Next i

        mybrush.Dispose()
        mypen.Dispose()
        mypen2.Dispose()
    End Sub


    Public Shared Sub MapValues_Bar(ByVal e As System.Windows.Forms.PaintEventArgs, ByVal MyShow1 As Boolean, ByVal MyShow2 As Boolean)
        Dim mybrush As System.Drawing.Brush = New System.Drawing.SolidBrush(System.Drawing.Color.Red)
        Dim mybrush2 As System.Drawing.Brush = New System.Drawing.SolidBrush(System.Drawing.Color.Blue)
        Dim mypen As System.Drawing.Pen = New System.Drawing.Pen(System.Drawing.Color.Black)

        Dim i As Short
        Dim Y1 As Long
        Dim Y2 As Long
        Dim MaxScale As Long = 0
        MaxScale = GetMaxScale(MyShow1, MyShow2)
        If MaxScale = 0 Then MaxScale = 1

        For i = 1 To 10
            ' Series 2 bars at 20 * i + 5 are drawn first. The 13-pixel-wide series 1 bar at 20 *
            ' i then overlaps 8 pixels of each one and lies on top.
            If MyShow2 Then
                If gvReportValues(2, i) Then
                    ' The value is first made a rounded percentage of MaxScale, then scaled to
                    ' pixels. With 200 against 230, Y2 is 87 and the height is Int(140.07) = 140.
                    Y2 = gvReportValues(2, i) * 100 / MaxScale
                    If Y2 < 1 Then Y2 = 1
                    e.Graphics.DrawRectangle(mypen, (20 * i) + 5, 170 - CInt(Int(Y2 * 161 / 100)), 13, CInt(Int(Y2 * 161 / 100)))
                    ' The fill is inset one pixel inside the outline. A bar clamped to Y = 1 is 1
                    ' pixel high and gets a fill height of 0.
                    e.Graphics.FillRectangle(mybrush2, (20 * i) + 6, 170 - CInt(Int(Y2 * 161 / 100)) + 1, 12, CInt(Int(Y2 * 161 / 100)) - 1)
                End If
            End If
            If MyShow1 Then
                If gvReportValues(1, i) Then
                    Y1 = gvReportValues(1, i) * 100 / MaxScale
                    If Y1 < 1 Then Y1 = 1
                    e.Graphics.DrawRectangle(mypen, 20 * i, 170 - CInt(Int(Y1 * 161 / 100)), 13, CInt(Int(Y1 * 161 / 100)))
                    e.Graphics.FillRectangle(mybrush, 20 * i + 1, 170 - CInt(Int(Y1 * 161 / 100)) + 1, 12, CInt(Int(Y1 * 161 / 100)) - 1)
                End If
            End If
        Next i

        mybrush.Dispose()
        mybrush2.Dispose()
        mypen.Dispose()
    End Sub


    ''' <summary>
    ''' Returns the largest value among the shown series plus 15 %, rounded down: 200 gives 230 and
    ''' 5 gives 5. Negative values never raise the result above 0, and 0 is returned when neither
    ''' flag is set.
    ''' </summary>
    Private Shared Function GetMaxScale(ByVal MyShow1 As Boolean, ByVal MyShow2 As Boolean) As Long
        Dim i As Short
        Dim MaxValue As Long = 0
        For i = 1 To 10
            If MyShow1 Then
                If gvReportValues(1, i) > MaxValue Then
                    MaxValue = gvReportValues(1, i)
                End If
            End If
            If MyShow2 Then
                If gvReportValues(2, i) > MaxValue Then
                    MaxValue = gvReportValues(2, i)
                End If
            End If
        Next i

        GetMaxScale = MaxValue + Int(MaxValue * 15 / 100)
    End Function

End Class
