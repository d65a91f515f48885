''' <summary>
''' Draws a horizontal significance scale with a triangular marker that shows the stored pvalue. The
''' values 100, 50, 25 and 10 fall on the boundaries labelled 0,100, 0,050, 0,025 and 0,010. Setting
''' pvalue repaints the control, and OnPaint redraws everything each time: background, gradient bar,
''' five cells, vertical labels, then the marker. Values above 100 or below 10 pin the marker to an
''' end of the bar as an outward arrow.
''' </summary>
Public Class HypothesisTestsScale

    ''' <summary>
    ''' Starts negative, so no marker is drawn until a value is assigned.
    ''' </summary>
    Private ipvalue As Integer = -1

    Public Property pvalue() As Integer

        Get
            Return ipvalue
        End Get
        Set(ByVal Value As Integer)
            ipvalue = Value
            ' Forces OnPaint so the marker follows every change.
            Invalidate()
        End Set
    End Property


    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)

        Dim h As Single = 10.0F
        Dim w As Single = 150.0F
        Dim x As Single = 30.0F
        Dim i As Integer

        Dim g As Graphics = e.Graphics


        g.Clear(MyBase.BackColor)


        Dim rectFill As Rectangle = New Rectangle(0, 27, w, h)

        ' Draw gradient fill
        Dim paint As Drawing2D.LinearGradientBrush = _
          New Drawing2D.LinearGradientBrush(rectFill, _
          Color.LightGreen, Color.LightCoral, _
          Drawing2D.LinearGradientMode.Horizontal)

        g.FillRectangle(paint, rectFill)


        For i = 0 To 4
            ' Outlines are drawn after the gradient so they stay visible, and five cells of width
            ' x exactly span w.
            g.DrawRectangle(Pens.Gray, i * x, 27, x, h)
        Next i

        Dim fon As Font = New Font("Arial", 7, FontStyle.Regular)

        Dim sf As New StringFormat
        Dim sopt As New SolidBrush(Color.Black)
        sf.FormatFlags = StringFormatFlags.DirectionVertical

        g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
        ' Each label sits 6 pixels left of a cell boundary at x, 2x, 3x and 4x.
        g.DrawString("0,100", fon, sopt, New PointF(x - 6, 0), sf)
        g.DrawString("0,050", fon, sopt, New PointF(2 * x - 6, 0), sf)
        g.DrawString("0,025", fon, sopt, New PointF(3 * x - 6, 0), sf)
        g.DrawString("0,010", fon, sopt, New PointF(4 * x - 6, 0), sf)


        ' Draw slider marker
        Dim slider(2) As Point
        Dim markerLength, markerHalfWidth, markerX, markerY As Single
        markerLength = 8
        markerHalfWidth = 4
        ' The marker sits just below the bar, whose bottom edge is at 27 + h.
        markerY = 28 + h

        ' Above 100, the arrow sits at the left end and points left.
        If pvalue > 100 Then
            markerX = markerLength
            slider(0) = New Point(markerX, markerY)
            slider(1) = New Point(markerX, markerY + 2 * markerHalfWidth)
            slider(2) = New Point(0, markerY + markerHalfWidth)
        ElseIf pvalue > 50 And pvalue <= 100 Then
            ' Maps 100..50 linearly onto x..2x; for example, pvalue 75 gives 30*(-25)/-50+30 = 45.
            markerX = x * (pvalue - 100) / -50 + x
            slider(0) = New Point(markerX, markerY)
            slider(1) = New Point(markerX + markerHalfWidth, markerY + markerLength)
            slider(2) = New Point(markerX - markerHalfWidth, markerY + markerLength)
            ' A brown tick joins the marker tip to the bar.
            g.DrawLine(Pens.Brown, markerX, markerY - 2, markerX, 28)
        ElseIf pvalue > 25 And pvalue <= 50 Then
            ' For example, pvalue 40 gives 30*(-10)/-25+60 = 72.
            markerX = x * (pvalue - 50) / -25 + 2 * x
            slider(0) = New Point(markerX, markerY)
            slider(1) = New Point(markerX + markerHalfWidth, markerY + markerLength)
            slider(2) = New Point(markerX - markerHalfWidth, markerY + markerLength)
            g.DrawLine(Pens.Brown, markerX, markerY - 2, markerX, 28)
        ElseIf pvalue >= 10 And pvalue <= 25 Then
            ' For example, pvalue 16 gives 30*(-9)/-15+90 = 108.
            markerX = x * (pvalue - 25) / -15 + 3 * x
            slider(0) = New Point(markerX, markerY)
            slider(1) = New Point(markerX + markerHalfWidth, markerY + markerLength)
            slider(2) = New Point(markerX - markerHalfWidth, markerY + markerLength)
            g.DrawLine(Pens.Brown, markerX, markerY - 2, markerX, 28)
        Else
            ' Values below 10, negatives included, get a right-pointing arrow at the right end.
            markerX = w - markerLength
            slider(0) = New Point(markerX, markerY)
            slider(1) = New Point(w, markerY + markerHalfWidth)
            slider(2) = New Point(markerX, markerY + 2 * markerHalfWidth)
        End If

        ' Negative values, such as the initial -1, skip the marker.
        If pvalue < 0 Then

        Else
            g.FillPolygon(Brushes.LightGray, slider)
            g.DrawPolygon(Pens.DimGray, slider)
        End If
        paint.Dispose() : fon.Dispose() : sopt.Dispose() : sf.Dispose()


    End Sub

End Class
