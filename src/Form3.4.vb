' Paints one of nine dimensioned outline drawings into PictureBox1 each time it repaints, and the
' integer value of Tipologia chooses which one. Any other value draws nothing. Every coordinate is
' a fraction of PictureBox1's current Width and Height, so the figure is rebuilt from scratch on
' each paint and scales with the control. Inside a case, one pair of points walks along the
' outline, and each new segment starts where the last one ended. A second pair of points and two
' integers place the arrowed dimension lines and their text labels beside the segment just drawn.
' Many steps read coordinates left over by earlier steps, so reordering statements inside a case
' changes the picture.
Partial Public Class Form3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws directly on e.Graphics, so nothing is kept between paints. A new value of Tipologia
    ''' shows up only when PictureBox1 is repainted, for example after a call to its Invalidate
    ''' method. All pens and points are locals and start fresh on every call.
    ''' </summary>
    Private Sub PictureBox1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint

        ' pMuroP1 and pMuroP2 are the start and end of the outline segment being drawn. The usual
        ' step copies pMuroP2 into pMuroP1 and then moves pMuroP2, which chains the segments into
        ' one connected outline. Where a block reassigns only one field of pMuroP2, the other
        ' field keeps the value the previous step left, and the shape depends on that. Point is a
        ' structure, so copying its fields never links the two points.
        Dim pMuroP1 As New Point
        Dim pMuroP2 As New Point
        Dim pMuroPen As New Pen(Color.Black, 2)
        ' pQuotP1 and pQuotP2 are scratch endpoints for dimension lines and for the ground lines.
        ' Each block overwrites them, but some blocks deliberately keep a coordinate set by the
        ' block just before, as the slope triangles show.
        Dim pQuotP1 As New Point
        Dim pQuotP2 As New Point
        Dim pQuotPen As New Pen(Color.Green, 1)
        ' With arrowheads at both ends, every line drawn with this pen becomes a dimension line
        ' whose two arrows touch the measured points.
        pQuotPen.EndCap = Drawing2D.LineCap.ArrowAnchor
        pQuotPen.StartCap = Drawing2D.LineCap.ArrowAnchor
        'Puntale
        Dim pPuntPen As New Pen(Color.Magenta, 1)
        ' Only cases 7, 8 and 9 use this magenta pair. pPuntPen draws outline segments without
        ' arrows, pPuntQuotPen draws their arrowed dimension lines, and the matching labels use
        ' Brushes.Magenta so the whole group reads as one colour.
        Dim pPuntQuotPen As New Pen(Color.Magenta, 1)
        pPuntQuotPen.EndCap = Drawing2D.LineCap.ArrowAnchor
        pPuntQuotPen.StartCap = Drawing2D.LineCap.ArrowAnchor
        ' A chocolate pen, 2 pixels wide with no end caps, draws the ground lines on both sides of
        ' the figure.
        Dim pTerrenoQuotPen As New Pen(Color.Chocolate, 2)
        ' xt and yt hold the top-left corner of each text label. They are Integers filled from
        ' Double expressions, so label positions are rounded the same way as the points.
        Dim xt As Integer
        Dim yt As Integer
        ' The worked numbers below assume PictureBox1 is 400 wide and 300 high. In Visual Basic,
        ' '/' always divides in floating point. Storing the Double result in an Integer field
        ' (Point.X, Point.Y, xt, yt) rounds to the nearest whole number, and exact halves go to
        ' the even neighbour: 202.5 becomes 202 and 227.5 becomes 228. There is no Case Else, so
        ' any Tipologia outside 1 to 9 paints nothing. Screen Y grows downward, so subtracting a
        ' height fraction moves a point up.
        Select Case Tipologia
            'Tipologie con risvolto inferiore con quote (con quota volumetria superiore)
            Case 1
                ' Case 1 starts with the bottom line, from a quarter to three quarters of the
                ' width at four fifths of the height: (100,240) to (300,240). The last segment of
                ' the case drops back to this Y at this right-hand X, which closes the outline.
                pMuroP1.X = PictureBox1.Width / 2 - PictureBox1.Width / 4
                pMuroP2.X = PictureBox1.Width / 2 + PictureBox1.Width / 4
                pMuroP1.Y = PictureBox1.Height - PictureBox1.Height / 5
                pMuroP2.Y = pMuroP1.Y
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)

                'B
                pQuotP1.X = pMuroP1.X
                pQuotP2.X = pMuroP2.X
                ' Dimension B sits Height/16 below the bottom line: 240 + 18.75 = 258.75, rounded
                ' to 259. The label goes 5 pixels left of the midpoint and 16 pixels above the
                ' arrow line, at (195,243), so it sits roughly centred just over the line.
                pQuotP1.Y = pMuroP1.Y + PictureBox1.Height / 16
                pQuotP2.Y = pQuotP1.Y
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = (pQuotP1.X + pQuotP2.X) / 2 - 5
                yt = pQuotP1.Y - 16
                e.Graphics.DrawString("B", New Font("Arial", 10, FontStyle.Bold), Brushes.Blue, xt, yt)

                'Terreno
                pQuotP1.X = 0
                ' The left ground line runs from the left edge (X = 0) to the start of the bottom
                ' line, at the bottom line's Y: (0,240) to (100,240). It reads pMuroP2.Y, which
                ' still equals the base Y at this point.
                pQuotP1.Y = pMuroP2.Y
                pQuotP2.X = pMuroP1.X
                pQuotP2.Y = pQuotP1.Y
                e.Graphics.DrawLine(pTerrenoQuotPen, pQuotP1, pQuotP2)

                'Hf
                pMuroP2.X = pMuroP1.X
                ' pMuroP2.X was set to pMuroP1.X just above, so this segment is the vertical left
                ' edge rising Height/8. The top Y is 240 - 37.5 = 202.5, which rounds to 202,
                ' giving (100,240) to (100,202). Later steps build on this 202.
                pMuroP2.Y = pMuroP1.Y - PictureBox1.Height / 8
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)
                ' The Hf dimension stands Height/16 to the left of the edge: 100 - 18.75 = 81.25,
                ' rounded to 81. A height fraction is used as a horizontal distance here, so the
                ' gap scales with the height rather than the width. The label sits 20 pixels
                ' further left, halfway up.
                pQuotP1.X = pMuroP1.X - PictureBox1.Height / 16
                pQuotP2.X = pQuotP1.X
                pQuotP1.Y = pMuroP1.Y
                pQuotP2.Y = pMuroP2.Y
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = pQuotP1.X - 20
                yt = (pQuotP1.Y + pQuotP2.Y) / 2 - 5
                e.Graphics.DrawString("Hf", New Font("Arial", 10, FontStyle.Bold), Brushes.Blue, xt, yt)

                'S
                pMuroP1.X = pMuroP2.X
                ' Only X of pMuroP2 is reassigned in this block, so its Y stays at 202 from the Hf
                ' step and the segment is horizontal. It runs a tenth of the width, from (100,202)
                ' to (140,202).
                pMuroP1.Y = pMuroP2.Y
                pMuroP2.X = pMuroP1.X + PictureBox1.Width / 10
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)
                pQuotP1.X = pMuroP1.X
                pQuotP2.X = pMuroP2.X
                ' The S dimension sits Height/16 above the segment: 202 - 18.75 = 183.25, rounded
                ' to 183. Its label is centred 16 pixels above that, like B.
                pQuotP1.Y = pMuroP1.Y - PictureBox1.Height / 16
                pQuotP2.Y = pQuotP1.Y
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = (pQuotP1.X + pQuotP2.X) / 2 - 5
                yt = pQuotP1.Y - 16
                e.Graphics.DrawString("S", New Font("Arial", 10, FontStyle.Bold), Brushes.Blue, xt, yt)

                'Sommità1
                pMuroP1.X = pMuroP2.X
                ' The inclined face runs Width/16 to the right and Height/2 up from the end of S,
                ' from (140,202) to (165,52). The next several blocks take their start point from
                ' its top end.
                pMuroP1.Y = pMuroP2.Y
                pMuroP2.X = pMuroP1.X + PictureBox1.Width / 16
                pMuroP2.Y = pMuroP1.Y - PictureBox1.Height / 2
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)
                ' The next two dimension lines form a slope triangle on the inclined face, centred
                ' on the segment midpoint (152.5,127). Each leg sits a quarter of the X or Y span
                ' away from that centre. X is 152.5 - 25/4 = 146.25, rounded to 146. The Y span is
                ' negative (-150), so subtracting a quarter moves down: the vertical leg runs from
                ' 127 + 37.5 = 164.5 (rounded to 164) up to 127 - 37.5 = 89.5 (rounded to 90). Its
                ' label, 100, is in a smaller font 26 pixels to its left.
                pQuotP1.X = (pMuroP1.X + pMuroP2.X) / 2 - (pMuroP2.X - pMuroP1.X) / 4
                pQuotP2.X = pQuotP1.X
                pQuotP1.Y = (pMuroP1.Y + pMuroP2.Y) / 2 - (pMuroP2.Y - pMuroP1.Y) / 4
                pQuotP2.Y = (pMuroP1.Y + pMuroP2.Y) / 2 + (pMuroP2.Y - pMuroP1.Y) / 4
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = pQuotP1.X - 26
                yt = (pQuotP1.Y + pQuotP2.Y) / 2 - 5
                e.Graphics.DrawString("100", New Font("Arial", 8, FontStyle.Bold), Brushes.Blue, xt, yt)
                ' The horizontal leg starts at the top of the vertical one, (146,90). pQuotP2.Y is
                ' not reassigned here and still holds 90 from the previous leg, which keeps the
                ' line horizontal. It ends at X 152.5 + 6.25 = 158.75, rounded to 159. Reordering
                ' these assignments would tilt the leg.
                pQuotP1.X = (pMuroP1.X + pMuroP2.X) / 2 - (pMuroP2.X - pMuroP1.X) / 4
                pQuotP1.Y = (pMuroP1.Y + pMuroP2.Y) / 2 + (pMuroP2.Y - pMuroP1.Y) / 4
                pQuotP2.X = (pMuroP1.X + pMuroP2.X) / 2 + (pMuroP2.X - pMuroP1.X) / 4
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                ' The i% label sits 10 pixels left of the horizontal leg's midpoint and 20 above
                ' it: xt = 152.5 - 10 = 142.5, rounded to 142, and yt = 70.
                xt = (pQuotP1.X + pQuotP2.X) / 2 - 10
                yt = pQuotP1.Y - 20
                e.Graphics.DrawString("i%", New Font("Arial", 10, FontStyle.Bold), Brushes.Blue, xt, yt)

                'Sommità2
                pMuroP1.X = pMuroP2.X
                ' The top of the figure is a horizontal segment of Width/16 starting at the top of
                ' the inclined face: (165,52) to (190,52).
                pMuroP1.Y = pMuroP2.Y
                pMuroP2.X = pMuroP1.X + PictureBox1.Width / 16
                pMuroP2.Y = pMuroP1.Y
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)
                pQuotP1.X = pMuroP1.X
                pQuotP2.X = pMuroP2.X
                ' This dimension is offset upward by Width/16, not Height/16: 52 - 25 = 27. Its
                ' distance from the top segment therefore grows with the width, unlike the other
                ' short dimensions.
                pQuotP1.Y = pMuroP1.Y - PictureBox1.Width / 16
                pQuotP2.Y = pQuotP1.Y
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = (pQuotP1.X + pQuotP2.X) / 2 - 5
                yt = pQuotP1.Y - 16
                e.Graphics.DrawString("s", New Font("Arial", 10, FontStyle.Bold), Brushes.Blue, xt, yt)

                ' The right ground line runs from the end of the top segment to the right edge and
                ' rises Height/16 on the way: (190,52) to (400,33), since 52 - 18.75 = 33.25
                ' rounds to 33. It is drawn before pMuroP1 and pMuroP2 move on, because it reads
                ' their current end.
                pQuotP1.X = pMuroP2.X
                pQuotP1.Y = pMuroP2.Y
                pQuotP2.X = PictureBox1.Width
                pQuotP2.Y = pQuotP1.Y - PictureBox1.Height / 16
                e.Graphics.DrawLine(pTerrenoQuotPen, pQuotP1, pQuotP2)

                ' The second inclined face mirrors the first: Width/16 right and Height/2 down,
                ' from (190,52) to (215,202). It ends back on the Y reached by the Hf step, so the
                ' next horizontal run lines up with S.
                pMuroP1.X = pMuroP2.X
                pMuroP1.Y = pMuroP2.Y
                pMuroP2.X = pMuroP1.X + PictureBox1.Width / 16
                pMuroP2.Y = pMuroP1.Y + PictureBox1.Height / 2
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)
                ' This is the mirrored slope triangle. The vertical leg sits a quarter span to the
                ' right of the midpoint: 202.5 + 6.25 = 208.75, rounded to 209. The Y span is now
                ' positive (+150), so the signs flip and give the same Y range, 164 to 90. The 100
                ' label goes 5 pixels to the right of the leg instead of to the left.
                pQuotP1.X = (pMuroP1.X + pMuroP2.X) / 2 + (pMuroP2.X - pMuroP1.X) / 4
                pQuotP2.X = pQuotP1.X
                pQuotP1.Y = (pMuroP1.Y + pMuroP2.Y) / 2 + (pMuroP2.Y - pMuroP1.Y) / 4
                pQuotP2.Y = (pMuroP1.Y + pMuroP2.Y) / 2 - (pMuroP2.Y - pMuroP1.Y) / 4
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = pQuotP1.X + 5
                yt = (pQuotP1.Y + pQuotP2.Y) / 2 - 5
                e.Graphics.DrawString("100", New Font("Arial", 8, FontStyle.Bold), Brushes.Blue, xt, yt)
                ' The horizontal leg runs from X 202.5 - 6.25 = 196.25 (rounded to 196) to 209 at
                ' Y 90. As on the left face, pQuotP2.Y still holds 90 from the leg above.
                pQuotP1.X = (pMuroP1.X + pMuroP2.X) / 2 - (pMuroP2.X - pMuroP1.X) / 4
                pQuotP1.Y = (pMuroP1.Y + pMuroP2.Y) / 2 - (pMuroP2.Y - pMuroP1.Y) / 4
                pQuotP2.X = (pMuroP1.X + pMuroP2.X) / 2 + (pMuroP2.X - pMuroP1.X) / 4
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = (pQuotP1.X + pQuotP2.X) / 2 - 2
                yt = pQuotP1.Y - 20
                e.Graphics.DrawString("j%", New Font("Arial", 10, FontStyle.Bold), Brushes.Blue, xt, yt)

                ' He
                pQuotP1.X = pMuroP1.X + PictureBox1.Height / 6
                pQuotP2.X = pQuotP1.X
                pQuotP1.Y = pMuroP1.Y
                pQuotP2.Y = pMuroP2.Y
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = pQuotP1.X + 4
                yt = (pQuotP1.Y + pQuotP2.Y) / 2 - 5
                e.Graphics.DrawString("He", New Font("Arial", 10, FontStyle.Bold), Brushes.Blue, xt, yt)


                ' A horizontal run goes from the foot of the right face to three quarters of the
                ' width, (215,202) to (300,202), reaching the X where the bottom line ended.
                pMuroP1.X = pMuroP2.X
                pMuroP1.Y = pMuroP2.Y
                pMuroP2.X = PictureBox1.Width / 2 + PictureBox1.Width / 4
                pMuroP2.Y = pMuroP1.Y
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)

                ' The final vertical runs from (300,202) down to the bottom line's Y. That Y is
                ' recomputed with the same expression used at the start of the case, so the
                ' outline meets its first segment exactly.
                pMuroP1.X = pMuroP2.X
                pMuroP1.Y = pMuroP2.Y
                pMuroP2.X = pMuroP1.X
                pMuroP2.Y = PictureBox1.Height - PictureBox1.Height / 5
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)

                'Tipologie con terreno a spessore con quote
            Case 2
                pMuroP1.X = PictureBox1.Width / 2 - PictureBox1.Width / 4
                ' Case 2 ends the bottom line at W/2 + 3W/40 + W/16 = 51W/80, which is 255 here.
                ' That equals the start W/4 plus the later steps W/5 (S) + W/16 (face) + W/16
                ' (top) + W/16 (right face). So the right face lands directly over the bottom
                ' line's end, and the case needs no closing horizontal run. Each step rounds
                ' separately, so the two ends can differ by a pixel.
                pMuroP2.X = PictureBox1.Width / 2 + PictureBox1.Width * 3 / 40 + PictureBox1.Width / 16
                pMuroP1.Y = PictureBox1.Height - PictureBox1.Height / 5
                pMuroP2.Y = pMuroP1.Y
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)

                'B
                pQuotP1.X = pMuroP1.X
                pQuotP2.X = pMuroP2.X
                pQuotP1.Y = pMuroP1.Y + PictureBox1.Height / 16
                pQuotP2.Y = pQuotP1.Y
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = (pQuotP1.X + pQuotP2.X) / 2 - 5
                yt = pQuotP1.Y - 16
                e.Graphics.DrawString("B", New Font("Arial", 10, FontStyle.Bold), Brushes.Blue, xt, yt)

                'Terreno
                pQuotP1.X = 0
                pQuotP1.Y = pMuroP2.Y
                pQuotP2.X = pMuroP1.X
                pQuotP2.Y = pQuotP1.Y
                e.Graphics.DrawLine(pTerrenoQuotPen, pQuotP1, pQuotP2)

                'Hf
                pMuroP2.X = pMuroP1.X
                pMuroP2.Y = pMuroP1.Y - PictureBox1.Height / 8
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)
                pQuotP1.X = pMuroP1.X - PictureBox1.Height / 16
                pQuotP2.X = pQuotP1.X
                pQuotP1.Y = pMuroP1.Y
                pQuotP2.Y = pMuroP2.Y
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = pQuotP1.X - 20
                yt = (pQuotP1.Y + pQuotP2.Y) / 2 - 5
                e.Graphics.DrawString("Hf", New Font("Arial", 10, FontStyle.Bold), Brushes.Blue, xt, yt)

                'S
                pMuroP1.X = pMuroP2.X
                pMuroP1.Y = pMuroP2.Y
                ' In this case S is a fifth of the width, (100,202) to (180,202), and its label is
                ' drawn in gray rather than blue.
                pMuroP2.X = pMuroP1.X + PictureBox1.Width / 5
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)
                pQuotP1.X = pMuroP1.X
                pQuotP2.X = pMuroP2.X
                pQuotP1.Y = pMuroP1.Y - PictureBox1.Height / 16
                pQuotP2.Y = pQuotP1.Y
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = (pQuotP1.X + pQuotP2.X) / 2 - 5
                yt = pQuotP1.Y - 16
                e.Graphics.DrawString("S", New Font("Arial", 10, FontStyle.Bold), Brushes.Gray, xt, yt)

                'Sommità1
                pMuroP1.X = pMuroP2.X
                pMuroP1.Y = pMuroP2.Y
                pMuroP2.X = pMuroP1.X + PictureBox1.Width / 16
                pMuroP2.Y = pMuroP1.Y - PictureBox1.Height / 2
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)
                pQuotP1.X = (pMuroP1.X + pMuroP2.X) / 2 - (pMuroP2.X - pMuroP1.X) / 4
                pQuotP2.X = pQuotP1.X
                pQuotP1.Y = (pMuroP1.Y + pMuroP2.Y) / 2 - (pMuroP2.Y - pMuroP1.Y) / 4
                pQuotP2.Y = (pMuroP1.Y + pMuroP2.Y) / 2 + (pMuroP2.Y - pMuroP1.Y) / 4
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = pQuotP1.X - 26
                yt = (pQuotP1.Y + pQuotP2.Y) / 2 - 5
                e.Graphics.DrawString("100", New Font("Arial", 8, FontStyle.Bold), Brushes.Blue, xt, yt)
                pQuotP1.X = (pMuroP1.X + pMuroP2.X) / 2 - (pMuroP2.X - pMuroP1.X) / 4
                pQuotP1.Y = (pMuroP1.Y + pMuroP2.Y) / 2 + (pMuroP2.Y - pMuroP1.Y) / 4
                pQuotP2.X = (pMuroP1.X + pMuroP2.X) / 2 + (pMuroP2.X - pMuroP1.X) / 4
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = (pQuotP1.X + pQuotP2.X) / 2 - 10
                yt = pQuotP1.Y - 20
                e.Graphics.DrawString("i%", New Font("Arial", 10, FontStyle.Bold), Brushes.Blue, xt, yt)

                ' He
                pQuotP1.X = pMuroP1.X - PictureBox1.Height / 8
                pQuotP2.X = pQuotP1.X
                pQuotP1.Y = pMuroP1.Y
                pQuotP2.Y = pMuroP2.Y
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = pQuotP1.X - 20
                yt = (pQuotP1.Y + pQuotP2.Y) / 2 - 5
                e.Graphics.DrawString("He", New Font("Arial", 10, FontStyle.Bold), Brushes.Blue, xt, yt)

                'Sommità2
                pMuroP1.X = pMuroP2.X
                pMuroP1.Y = pMuroP2.Y
                ' The top segment runs from (205,52) to (230,52). The right ground line that
                ' follows starts at its end.
                pMuroP2.X = pMuroP1.X + PictureBox1.Width / 16
                pMuroP2.Y = pMuroP1.Y
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)
                pQuotP1.X = pMuroP1.X
                pQuotP2.X = pMuroP2.X
                pQuotP1.Y = pMuroP1.Y - PictureBox1.Width / 16
                pQuotP2.Y = pQuotP1.Y
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = (pQuotP1.X + pQuotP2.X) / 2 - 5
                yt = pQuotP1.Y - 16
                e.Graphics.DrawString("s", New Font("Arial", 10, FontStyle.Bold), Brushes.Blue, xt, yt)

                pQuotP1.X = pMuroP2.X
                pQuotP1.Y = pMuroP2.Y
                pQuotP2.X = PictureBox1.Width
                pQuotP2.Y = pQuotP1.Y - PictureBox1.Height / 16
                e.Graphics.DrawLine(pTerrenoQuotPen, pQuotP1, pQuotP2)

                pMuroP1.X = pMuroP2.X
                pMuroP1.Y = pMuroP2.Y
                ' The right face runs from (230,52) to (255,202). Its slope triangle is built with
                ' the same quarter-span steps as in case 1, including the reused pQuotP2.Y.
                pMuroP2.X = pMuroP1.X + PictureBox1.Width / 16
                pMuroP2.Y = pMuroP1.Y + PictureBox1.Height / 2
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)
                pQuotP1.X = (pMuroP1.X + pMuroP2.X) / 2 + (pMuroP2.X - pMuroP1.X) / 4
                pQuotP2.X = pQuotP1.X
                pQuotP1.Y = (pMuroP1.Y + pMuroP2.Y) / 2 + (pMuroP2.Y - pMuroP1.Y) / 4
                pQuotP2.Y = (pMuroP1.Y + pMuroP2.Y) / 2 - (pMuroP2.Y - pMuroP1.Y) / 4
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = pQuotP1.X + 5
                yt = (pQuotP1.Y + pQuotP2.Y) / 2 - 5
                e.Graphics.DrawString("100", New Font("Arial", 8, FontStyle.Bold), Brushes.Blue, xt, yt)
                pQuotP1.X = (pMuroP1.X + pMuroP2.X) / 2 - (pMuroP2.X - pMuroP1.X) / 4
                pQuotP1.Y = (pMuroP1.Y + pMuroP2.Y) / 2 - (pMuroP2.Y - pMuroP1.Y) / 4
                pQuotP2.X = (pMuroP1.X + pMuroP2.X) / 2 + (pMuroP2.X - pMuroP1.X) / 4
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = (pQuotP1.X + pQuotP2.X) / 2 - 2
                yt = pQuotP1.Y - 20
                e.Graphics.DrawString("j%", New Font("Arial", 10, FontStyle.Bold), Brushes.Blue, xt, yt)

                ' The closing vertical runs from (255,202) to (255,240) and meets the end of the
                ' bottom line computed at the start of the case.
                pMuroP1.X = pMuroP2.X
                pMuroP1.Y = pMuroP2.Y
                pMuroP2.X = pMuroP1.X
                pMuroP2.Y = PictureBox1.Height - PictureBox1.Height / 5
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)


                'Tipologie con risvolto superiore con quote
            Case 3
                ' Case 3 starts the bottom line at W/2 - W/6, a third of the width (133.33,
                ' rounded to 133). There is no horizontal step at the left: the inclined face
                ' rises straight from the top of the Hf edge.
                pMuroP1.X = PictureBox1.Width / 2 - PictureBox1.Width / 6
                pMuroP2.X = PictureBox1.Width / 2 + PictureBox1.Width / 4
                pMuroP1.Y = PictureBox1.Height - PictureBox1.Height / 5
                pMuroP2.Y = pMuroP1.Y
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)

                'B
                pQuotP1.X = pMuroP1.X
                pQuotP2.X = pMuroP2.X
                pQuotP1.Y = pMuroP1.Y + PictureBox1.Height / 16
                pQuotP2.Y = pQuotP1.Y
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = (pQuotP1.X + pQuotP2.X) / 2 - 5
                yt = pQuotP1.Y - 16
                e.Graphics.DrawString("B", New Font("Arial", 10, FontStyle.Bold), Brushes.Blue, xt, yt)

                'Terreno
                pQuotP1.X = 0
                pQuotP1.Y = pMuroP2.Y
                pQuotP2.X = pMuroP1.X
                pQuotP2.Y = pQuotP1.Y
                e.Graphics.DrawLine(pTerrenoQuotPen, pQuotP1, pQuotP2)

                'Hf
                pMuroP2.X = pMuroP1.X
                pMuroP2.Y = pMuroP1.Y - PictureBox1.Height / 8
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)
                pQuotP1.X = pMuroP1.X - PictureBox1.Height / 16
                pQuotP2.X = pQuotP1.X
                pQuotP1.Y = pMuroP1.Y
                pQuotP2.Y = pMuroP2.Y
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = pQuotP1.X - 20
                yt = (pQuotP1.Y + pQuotP2.Y) / 2 - 5
                e.Graphics.DrawString("Hf", New Font("Arial", 10, FontStyle.Bold), Brushes.Blue, xt, yt)

                'S
                pMuroP1.X = pMuroP2.X
                pMuroP1.Y = pMuroP2.Y
                ' The inclined face runs from (133,202) to (158,52). The slope triangle below uses
                ' the quarter-span construction from case 1.
                pMuroP2.X = pMuroP1.X + PictureBox1.Width / 16
                pMuroP2.Y = pMuroP1.Y - PictureBox1.Height / 2
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)
                pQuotP1.X = (pMuroP1.X + pMuroP2.X) / 2 - (pMuroP2.X - pMuroP1.X) / 4
                pQuotP2.X = pQuotP1.X
                pQuotP1.Y = (pMuroP1.Y + pMuroP2.Y) / 2 - (pMuroP2.Y - pMuroP1.Y) / 4
                pQuotP2.Y = (pMuroP1.Y + pMuroP2.Y) / 2 + (pMuroP2.Y - pMuroP1.Y) / 4
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = pQuotP1.X - 26
                yt = (pQuotP1.Y + pQuotP2.Y) / 2 - 5
                e.Graphics.DrawString("100", New Font("Arial", 8, FontStyle.Bold), Brushes.Blue, xt, yt)
                pQuotP1.X = (pMuroP1.X + pMuroP2.X) / 2 - (pMuroP2.X - pMuroP1.X) / 4
                pQuotP1.Y = (pMuroP1.Y + pMuroP2.Y) / 2 + (pMuroP2.Y - pMuroP1.Y) / 4
                pQuotP2.X = (pMuroP1.X + pMuroP2.X) / 2 + (pMuroP2.X - pMuroP1.X) / 4
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = (pQuotP1.X + pQuotP2.X) / 2 - 10
                yt = pQuotP1.Y - 20
                e.Graphics.DrawString("i%", New Font("Arial", 10, FontStyle.Bold), Brushes.Blue, xt, yt)

                'Sommità2
                pMuroP1.X = pMuroP2.X
                pMuroP1.Y = pMuroP2.Y
                ' The top segment runs from (158,52) to (183,52), and the right ground line is
                ' drawn from its end.
                pMuroP2.X = pMuroP1.X + PictureBox1.Width / 16
                pMuroP2.Y = pMuroP1.Y
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)
                pQuotP1.X = pMuroP1.X
                pQuotP2.X = pMuroP2.X
                pQuotP1.Y = pMuroP1.Y - PictureBox1.Width / 16
                pQuotP2.Y = pQuotP1.Y
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = (pQuotP1.X + pQuotP2.X) / 2 - 5
                yt = pQuotP1.Y - 16
                e.Graphics.DrawString("s", New Font("Arial", 10, FontStyle.Bold), Brushes.Blue, xt, yt)

                pQuotP1.X = pMuroP2.X
                pQuotP1.Y = pMuroP2.Y
                pQuotP2.X = PictureBox1.Width
                pQuotP2.Y = pQuotP1.Y - PictureBox1.Height / 16
                e.Graphics.DrawLine(pTerrenoQuotPen, pQuotP1, pQuotP2)

                pMuroP1.X = pMuroP2.X
                pMuroP1.Y = pMuroP2.Y
                ' The right face runs from (183,52) down to (208,202).
                pMuroP2.X = pMuroP1.X + PictureBox1.Width / 16
                pMuroP2.Y = pMuroP1.Y + PictureBox1.Height / 2
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)
                pQuotP1.X = (pMuroP1.X + pMuroP2.X) / 2 + (pMuroP2.X - pMuroP1.X) / 4
                pQuotP2.X = pQuotP1.X
                pQuotP1.Y = (pMuroP1.Y + pMuroP2.Y) / 2 + (pMuroP2.Y - pMuroP1.Y) / 4
                pQuotP2.Y = (pMuroP1.Y + pMuroP2.Y) / 2 - (pMuroP2.Y - pMuroP1.Y) / 4
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = pQuotP1.X + 5
                yt = (pQuotP1.Y + pQuotP2.Y) / 2 - 5
                e.Graphics.DrawString("100", New Font("Arial", 8, FontStyle.Bold), Brushes.Blue, xt, yt)
                pQuotP1.X = (pMuroP1.X + pMuroP2.X) / 2 - (pMuroP2.X - pMuroP1.X) / 4
                pQuotP1.Y = (pMuroP1.Y + pMuroP2.Y) / 2 - (pMuroP2.Y - pMuroP1.Y) / 4
                pQuotP2.X = (pMuroP1.X + pMuroP2.X) / 2 + (pMuroP2.X - pMuroP1.X) / 4
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = (pQuotP1.X + pQuotP2.X) / 2 - 2
                yt = pQuotP1.Y - 20
                e.Graphics.DrawString("j%", New Font("Arial", 10, FontStyle.Bold), Brushes.Blue, xt, yt)

                ' He
                pQuotP1.X = pMuroP1.X + PictureBox1.Height / 6
                pQuotP2.X = pQuotP1.X
                pQuotP1.Y = pMuroP1.Y
                pQuotP2.Y = pMuroP2.Y
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = pQuotP1.X + 4
                yt = (pQuotP1.Y + pQuotP2.Y) / 2 - 5
                e.Graphics.DrawString("He", New Font("Arial", 10, FontStyle.Bold), Brushes.Blue, xt, yt)

                'Sommità
                pMuroP1.X = pMuroP2.X
                pMuroP1.Y = pMuroP2.Y
                ' A horizontal run goes from the foot of the right face to three quarters of the
                ' width, (208,202) to (300,202). In this case that run is the span labelled S.
                pMuroP2.X = PictureBox1.Width / 2 + PictureBox1.Width / 4
                pMuroP2.Y = pMuroP1.Y
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)

                'S
                pQuotP1.X = pMuroP1.X
                ' S is measured along that run, Height/16 above it (202 - 18.75 = 183.25, rounded
                ' to 183), with a gray label.
                pQuotP2.X = pMuroP2.X
                pQuotP1.Y = pMuroP1.Y - PictureBox1.Height / 16
                pQuotP2.Y = pQuotP1.Y
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = (pQuotP1.X + pQuotP2.X) / 2 - 5
                yt = pQuotP1.Y - 16
                e.Graphics.DrawString("S", New Font("Arial", 10, FontStyle.Bold), Brushes.Gray, xt, yt)

                ' The closing vertical runs from (300,202) down to the bottom line at 240.
                pMuroP1.X = pMuroP2.X
                pMuroP1.Y = pMuroP2.Y
                pMuroP2.X = pMuroP1.X
                pMuroP2.Y = PictureBox1.Height - PictureBox1.Height / 5
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)


                'Tipologie con risvolto superiore con quote
            Case 4
                ' Case 4 repeats case 1 up to the right ground line. It then replaces the right
                ' inclined face with two vertical drops of Height/4, joined by a tread of
                ' Width/16.
                pMuroP1.X = PictureBox1.Width / 2 - PictureBox1.Width / 4
                pMuroP2.X = PictureBox1.Width / 2 + PictureBox1.Width / 4
                pMuroP1.Y = PictureBox1.Height - PictureBox1.Height / 5
                pMuroP2.Y = pMuroP1.Y

                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)

                'B
                pQuotP1.X = pMuroP1.X
                pQuotP2.X = pMuroP2.X
                pQuotP1.Y = pMuroP1.Y + PictureBox1.Height / 16
                pQuotP2.Y = pQuotP1.Y
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = (pQuotP1.X + pQuotP2.X) / 2 - 5
                yt = pQuotP1.Y - 16
                e.Graphics.DrawString("B", New Font("Arial", 10, FontStyle.Bold), Brushes.Blue, xt, yt)

                'Terreno
                pQuotP1.X = 0
                pQuotP1.Y = pMuroP2.Y
                pQuotP2.X = pMuroP1.X
                pQuotP2.Y = pQuotP1.Y
                e.Graphics.DrawLine(pTerrenoQuotPen, pQuotP1, pQuotP2)

                'Hf
                pMuroP2.X = pMuroP1.X
                pMuroP2.Y = pMuroP1.Y - PictureBox1.Height / 8
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)
                pQuotP1.X = pMuroP1.X - PictureBox1.Height / 16
                pQuotP2.X = pQuotP1.X
                pQuotP1.Y = pMuroP1.Y
                pQuotP2.Y = pMuroP2.Y
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = pQuotP1.X - 20
                yt = (pQuotP1.Y + pQuotP2.Y) / 2 - 5
                e.Graphics.DrawString("Hf", New Font("Arial", 10, FontStyle.Bold), Brushes.Blue, xt, yt)

                'S
                pMuroP1.X = pMuroP2.X
                pMuroP1.Y = pMuroP2.Y
                ' As in case 1, S is a tenth of the width: (100,202) to (140,202).
                pMuroP2.X = pMuroP1.X + PictureBox1.Width / 10

                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)
                pQuotP1.X = pMuroP1.X
                pQuotP2.X = pMuroP2.X
                pQuotP1.Y = pMuroP1.Y - PictureBox1.Height / 16
                pQuotP2.Y = pQuotP1.Y
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = (pQuotP1.X + pQuotP2.X) / 2 - 5
                yt = pQuotP1.Y - 16
                e.Graphics.DrawString("S", New Font("Arial", 10, FontStyle.Bold), Brushes.Blue, xt, yt)

                'Sommità1: p'
                pMuroP1.X = pMuroP2.X
                pMuroP1.Y = pMuroP2.Y
                ' The inclined face runs from (140,202) to (165,52), with the slope triangle built
                ' as in case 1.
                pMuroP2.X = pMuroP1.X + PictureBox1.Width / 16
                pMuroP2.Y = pMuroP1.Y - PictureBox1.Height / 2
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)
                pQuotP1.X = (pMuroP1.X + pMuroP2.X) / 2 - (pMuroP2.X - pMuroP1.X) / 4
                pQuotP2.X = pQuotP1.X
                pQuotP1.Y = (pMuroP1.Y + pMuroP2.Y) / 2 - (pMuroP2.Y - pMuroP1.Y) / 4
                pQuotP2.Y = (pMuroP1.Y + pMuroP2.Y) / 2 + (pMuroP2.Y - pMuroP1.Y) / 4
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = pQuotP1.X - 26
                yt = (pQuotP1.Y + pQuotP2.Y) / 2 - 5
                e.Graphics.DrawString("100", New Font("Arial", 8, FontStyle.Bold), Brushes.Blue, xt, yt)
                pQuotP1.X = (pMuroP1.X + pMuroP2.X) / 2 - (pMuroP2.X - pMuroP1.X) / 4
                pQuotP1.Y = (pMuroP1.Y + pMuroP2.Y) / 2 + (pMuroP2.Y - pMuroP1.Y) / 4
                pQuotP2.X = (pMuroP1.X + pMuroP2.X) / 2 + (pMuroP2.X - pMuroP1.X) / 4
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = (pQuotP1.X + pQuotP2.X) / 2 - 10
                yt = pQuotP1.Y - 20
                e.Graphics.DrawString("i%", New Font("Arial", 10, FontStyle.Bold), Brushes.Blue, xt, yt)

                'Sommità2: s
                pMuroP1.X = pMuroP2.X
                pMuroP1.Y = pMuroP2.Y
                ' The top segment runs from (165,52) to (190,52), with its s dimension Width/16
                ' above at Y 27.
                pMuroP2.X = pMuroP1.X + PictureBox1.Width / 16
                pMuroP2.Y = pMuroP1.Y
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)
                pQuotP1.X = pMuroP1.X
                pQuotP2.X = pMuroP2.X
                pQuotP1.Y = pMuroP1.Y - PictureBox1.Width / 16
                pQuotP2.Y = pQuotP1.Y
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = (pQuotP1.X + pQuotP2.X) / 2 - 5
                yt = pQuotP1.Y - 16
                e.Graphics.DrawString("s", New Font("Arial", 10, FontStyle.Bold), Brushes.Blue, xt, yt)

                pQuotP1.X = pMuroP2.X
                pQuotP1.Y = pMuroP2.Y
                pQuotP2.X = PictureBox1.Width
                pQuotP2.Y = pQuotP1.Y - PictureBox1.Height / 16
                e.Graphics.DrawLine(pTerrenoQuotPen, pQuotP1, pQuotP2)


                'Sommità3:prolungamento di pMuroP1 vs. basso
                pMuroP1.X = pMuroP2.X
                ' The first drop goes straight down Height/4 from the end of the top segment:
                ' (190,52) to (190,127).
                pMuroP1.Y = pMuroP2.Y
                pMuroP2.X = pMuroP1.X

                pMuroP2.Y = pMuroP1.Y + PictureBox1.Height / 4

                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)


                ' The tread runs Width/16 to the right at the same Y, because pMuroP2.Y is left
                ' unchanged: (190,127) to (215,127).
                pMuroP1.X = pMuroP2.X
                pMuroP1.Y = pMuroP2.Y
                pMuroP2.X = pMuroP1.X + PictureBox1.Width / 16
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)


                ' The sg dimension sits Height/16 above the tread: 127 - 18.75 = 108.25, rounded
                ' to 108. Its two-letter label is placed 8 pixels left of centre and 20 above.
                pQuotP1.X = pMuroP1.X
                pQuotP2.X = pMuroP2.X
                pQuotP1.Y = pMuroP1.Y - PictureBox1.Height / 16
                pQuotP2.Y = pQuotP1.Y
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = (pQuotP1.X + pQuotP2.X) / 2 - 8
                yt = pQuotP1.Y - 20
                e.Graphics.DrawString("sg", New Font("Arial", 10, FontStyle.Bold), Brushes.Blue, xt, yt)


                ' The second drop goes down Height/4 more, from (215,127) to (215,202), back to
                ' the Y of the Hf top.
                pMuroP1.X = pMuroP2.X
                pMuroP1.Y = pMuroP2.Y

                pMuroP2.X = pMuroP1.X
                pMuroP2.Y = pMuroP1.Y + PictureBox1.Height / 4


                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)


                'He
                pQuotP1.X = pMuroP1.X + PictureBox1.Height / 8


                ' He stands Height/8 to the right of the second drop: 215 + 37.5 = 252.5, rounded
                ' to 252. It runs from pMuroP2.Y - Height/2 = 52 down to 202, so it measures from
                ' the top segment to the lower level even though no single segment covers that
                ' height.
                pQuotP2.X = pQuotP1.X
                pQuotP1.Y = pMuroP2.Y - PictureBox1.Height / 2
                pQuotP2.Y = pMuroP2.Y

                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = pQuotP1.X + 4
                yt = (pQuotP1.Y + pQuotP2.Y) / 2 - 5

                e.Graphics.DrawString("He", New Font("Arial", 10, FontStyle.Bold), Brushes.Blue, xt, yt)

                'Hg
                pQuotP1.X = pMuroP1.X + PictureBox1.Height / 16
                ' Hg stands Height/16 to the right of the second drop (215 + 18.75 = 233.75,
                ' rounded to 234) and spans only that drop, Y 127 to 202.
                pQuotP2.X = pQuotP1.X
                pQuotP1.Y = pMuroP1.Y
                pQuotP2.Y = pMuroP2.Y
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = pQuotP1.X + 4
                yt = (pQuotP1.Y + pQuotP2.Y) / 2 - 5
                e.Graphics.DrawString("Hg", New Font("Arial", 10, FontStyle.Bold), Brushes.Blue, xt, yt)


                pMuroP1.X = pMuroP2.X
                pMuroP1.Y = pMuroP2.Y
                ' A horizontal run goes from (215,202) to three quarters of the width, and then
                ' the closing vertical comes down to the bottom line.
                pMuroP2.X = PictureBox1.Width / 2 + PictureBox1.Width / 4
                pMuroP2.Y = pMuroP1.Y
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)


                pMuroP1.X = pMuroP2.X
                pMuroP1.Y = pMuroP2.Y
                pMuroP2.X = pMuroP1.X
                pMuroP2.Y = PictureBox1.Height - PictureBox1.Height / 5
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)


                'Tipologie a spessore con con quote
            Case 5
                pMuroP1.X = PictureBox1.Width / 2 - PictureBox1.Width / 4
                ' Case 5 ends the bottom line at W/2 + 11W/80 = 51W/80, the same 255 as case 2.
                ' That equals W/4 + W/5 + W/16 (face) + W/16 (top) + W/16 (tread). The right side
                ' is a two-step drop that ends directly above this point.
                pMuroP2.X = PictureBox1.Width / 2 + PictureBox1.Width * 11 / 80
                pMuroP1.Y = PictureBox1.Height - PictureBox1.Height / 5
                pMuroP2.Y = pMuroP1.Y
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)

                'B
                pQuotP1.X = pMuroP1.X
                pQuotP2.X = pMuroP2.X
                pQuotP1.Y = pMuroP1.Y + PictureBox1.Height / 16
                pQuotP2.Y = pQuotP1.Y
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = (pQuotP1.X + pQuotP2.X) / 2 - 5
                yt = pQuotP1.Y - 16
                e.Graphics.DrawString("B", New Font("Arial", 10, FontStyle.Bold), Brushes.Blue, xt, yt)

                'Terreno
                pQuotP1.X = 0
                pQuotP1.Y = pMuroP2.Y
                pQuotP2.X = pMuroP1.X
                pQuotP2.Y = pQuotP1.Y
                e.Graphics.DrawLine(pTerrenoQuotPen, pQuotP1, pQuotP2)

                'Hf
                pMuroP2.X = pMuroP1.X
                pMuroP2.Y = pMuroP1.Y - PictureBox1.Height / 8
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)
                pQuotP1.X = pMuroP1.X - PictureBox1.Height / 16
                pQuotP2.X = pQuotP1.X
                pQuotP1.Y = pMuroP1.Y
                pQuotP2.Y = pMuroP2.Y
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = pQuotP1.X - 20
                yt = (pQuotP1.Y + pQuotP2.Y) / 2 - 5
                e.Graphics.DrawString("Hf", New Font("Arial", 10, FontStyle.Bold), Brushes.Blue, xt, yt)

                'S
                pMuroP1.X = pMuroP2.X
                pMuroP1.Y = pMuroP2.Y
                ' S is a fifth of the width, (100,202) to (180,202), and its label is gray, as in
                ' case 2.
                pMuroP2.X = pMuroP1.X + PictureBox1.Width / 5
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)
                pQuotP1.X = pMuroP1.X
                pQuotP2.X = pMuroP2.X
                pQuotP1.Y = pMuroP1.Y - PictureBox1.Height / 16
                pQuotP2.Y = pQuotP1.Y
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = (pQuotP1.X + pQuotP2.X) / 2 - 5
                yt = pQuotP1.Y - 16
                e.Graphics.DrawString("S", New Font("Arial", 10, FontStyle.Bold), Brushes.Gray, xt, yt)

                'Sommità1
                pMuroP1.X = pMuroP2.X
                pMuroP1.Y = pMuroP2.Y
                ' The inclined face runs from (180,202) to (205,52).
                pMuroP2.X = pMuroP1.X + PictureBox1.Width / 16
                pMuroP2.Y = pMuroP1.Y - PictureBox1.Height / 2
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)
                pQuotP1.X = (pMuroP1.X + pMuroP2.X) / 2 - (pMuroP2.X - pMuroP1.X) / 4
                pQuotP2.X = pQuotP1.X
                pQuotP1.Y = (pMuroP1.Y + pMuroP2.Y) / 2 - (pMuroP2.Y - pMuroP1.Y) / 4
                pQuotP2.Y = (pMuroP1.Y + pMuroP2.Y) / 2 + (pMuroP2.Y - pMuroP1.Y) / 4
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = pQuotP1.X - 26
                yt = (pQuotP1.Y + pQuotP2.Y) / 2 - 5
                e.Graphics.DrawString("100", New Font("Arial", 8, FontStyle.Bold), Brushes.Blue, xt, yt)
                pQuotP1.X = (pMuroP1.X + pMuroP2.X) / 2 - (pMuroP2.X - pMuroP1.X) / 4
                pQuotP1.Y = (pMuroP1.Y + pMuroP2.Y) / 2 + (pMuroP2.Y - pMuroP1.Y) / 4
                pQuotP2.X = (pMuroP1.X + pMuroP2.X) / 2 + (pMuroP2.X - pMuroP1.X) / 4
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = (pQuotP1.X + pQuotP2.X) / 2 - 10
                yt = pQuotP1.Y - 20
                e.Graphics.DrawString("i%", New Font("Arial", 10, FontStyle.Bold), Brushes.Blue, xt, yt)

                ' He
                pQuotP1.X = pMuroP1.X - PictureBox1.Height / 8
                pQuotP2.X = pQuotP1.X
                pQuotP1.Y = pMuroP1.Y
                pQuotP2.Y = pMuroP2.Y
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = pQuotP1.X - 20
                yt = (pQuotP1.Y + pQuotP2.Y) / 2 - 5
                e.Graphics.DrawString("He", New Font("Arial", 10, FontStyle.Bold), Brushes.Blue, xt, yt)

                'Sommità2
                pMuroP1.X = pMuroP2.X
                pMuroP1.Y = pMuroP2.Y
                ' The top segment runs from (205,52) to (230,52).
                pMuroP2.X = pMuroP1.X + PictureBox1.Width / 16
                pMuroP2.Y = pMuroP1.Y
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)
                pQuotP1.X = pMuroP1.X
                pQuotP2.X = pMuroP2.X
                pQuotP1.Y = pMuroP1.Y - PictureBox1.Width / 16
                pQuotP2.Y = pQuotP1.Y
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = (pQuotP1.X + pQuotP2.X) / 2 - 5
                yt = pQuotP1.Y - 16
                e.Graphics.DrawString("s", New Font("Arial", 10, FontStyle.Bold), Brushes.Blue, xt, yt)

                pQuotP1.X = pMuroP2.X
                pQuotP1.Y = pMuroP2.Y
                pQuotP2.X = PictureBox1.Width
                pQuotP2.Y = pQuotP1.Y - PictureBox1.Height / 16
                e.Graphics.DrawLine(pTerrenoQuotPen, pQuotP1, pQuotP2)

                'Sommità3
                pMuroP1.X = pMuroP2.X
                ' The first drop starts from the end of the top segment: (230,52) to (230,127).
                pMuroP1.Y = pMuroP2.Y
                pMuroP2.X = pMuroP1.X
                pMuroP2.Y = pMuroP1.Y + PictureBox1.Height / 4
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)

                ' The tread runs from (230,127) to (255,127), with the sg dimension above it at
                ' 108.
                pMuroP1.X = pMuroP2.X
                pMuroP1.Y = pMuroP2.Y
                pMuroP2.X = pMuroP1.X + PictureBox1.Width / 16
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)

                pQuotP1.X = pMuroP1.X
                pQuotP2.X = pMuroP2.X
                pQuotP1.Y = pMuroP1.Y - PictureBox1.Height / 16
                pQuotP2.Y = pQuotP1.Y
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = (pQuotP1.X + pQuotP2.X) / 2 - 8
                yt = pQuotP1.Y - 20
                e.Graphics.DrawString("sg", New Font("Arial", 10, FontStyle.Bold), Brushes.Blue, xt, yt)

                pMuroP1.X = pMuroP2.X
                pMuroP1.Y = pMuroP2.Y
                ' The second drop runs from (255,127) to (255,202).
                pMuroP2.X = pMuroP1.X
                pMuroP2.Y = pMuroP1.Y + PictureBox1.Height / 4
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)

                'Hg
                pQuotP1.X = pMuroP1.X + PictureBox1.Height / 16
                ' Hg stands Height/16 to the right of the second drop (255 + 18.75 = 273.75,
                ' rounded to 274) and spans Y 127 to 202.
                pQuotP2.X = pQuotP1.X
                pQuotP1.Y = pMuroP1.Y
                pQuotP2.Y = pMuroP2.Y
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = pQuotP1.X + 4
                yt = (pQuotP1.Y + pQuotP2.Y) / 2 - 5
                e.Graphics.DrawString("Hg", New Font("Arial", 10, FontStyle.Bold), Brushes.Blue, xt, yt)

                ' The closing vertical runs from (255,202) to (255,240) and meets the end of the
                ' bottom line without any horizontal run.
                pMuroP1.X = pMuroP2.X
                pMuroP1.Y = pMuroP2.Y
                pMuroP2.X = pMuroP1.X
                pMuroP2.Y = PictureBox1.Height - PictureBox1.Height / 5
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)

                'Hf
                pQuotP1.X = pMuroP1.X + PictureBox1.Height / 16
                ' A second Hf, at the same X as Hg, spans the closing vertical from 202 to 240. In
                ' this case Hf is dimensioned on both sides of the figure.
                pQuotP2.X = pQuotP1.X
                pQuotP1.Y = pMuroP1.Y
                pQuotP2.Y = pMuroP2.Y
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = pQuotP1.X + 4
                yt = (pQuotP1.Y + pQuotP2.Y) / 2 - 5
                e.Graphics.DrawString("Hf", New Font("Arial", 10, FontStyle.Bold), Brushes.Blue, xt, yt)


            Case 6
                ' Case 6 starts like case 3: the bottom line begins at a third of the width, and
                ' the face rises straight from the Hf top. It steps down on the right like case 4,
                ' then finishes with a gray S run like case 3.
                pMuroP1.X = PictureBox1.Width / 2 - PictureBox1.Width / 6
                pMuroP2.X = PictureBox1.Width / 2 + PictureBox1.Width / 4
                pMuroP1.Y = PictureBox1.Height - PictureBox1.Height / 5
                pMuroP2.Y = pMuroP1.Y
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)

                'B
                pQuotP1.X = pMuroP1.X
                pQuotP2.X = pMuroP2.X
                pQuotP1.Y = pMuroP1.Y + PictureBox1.Height / 16
                pQuotP2.Y = pQuotP1.Y
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = (pQuotP1.X + pQuotP2.X) / 2 - 5
                yt = pQuotP1.Y - 16
                e.Graphics.DrawString("B", New Font("Arial", 10, FontStyle.Bold), Brushes.Blue, xt, yt)

                'Terreno
                pQuotP1.X = 0
                pQuotP1.Y = pMuroP2.Y
                pQuotP2.X = pMuroP1.X
                pQuotP2.Y = pQuotP1.Y
                e.Graphics.DrawLine(pTerrenoQuotPen, pQuotP1, pQuotP2)

                'Hf
                pMuroP2.X = pMuroP1.X
                pMuroP2.Y = pMuroP1.Y - PictureBox1.Height / 8
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)
                pQuotP1.X = pMuroP1.X - PictureBox1.Height / 16
                pQuotP2.X = pQuotP1.X
                pQuotP1.Y = pMuroP1.Y
                pQuotP2.Y = pMuroP2.Y
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = pQuotP1.X - 20
                yt = (pQuotP1.Y + pQuotP2.Y) / 2 - 5
                e.Graphics.DrawString("Hf", New Font("Arial", 10, FontStyle.Bold), Brushes.Blue, xt, yt)

                'S
                pMuroP1.X = pMuroP2.X
                pMuroP1.Y = pMuroP2.Y
                ' The inclined face runs from (133,202) to (158,52), with its slope triangle.
                pMuroP2.X = pMuroP1.X + PictureBox1.Width / 16
                pMuroP2.Y = pMuroP1.Y - PictureBox1.Height / 2
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)
                pQuotP1.X = (pMuroP1.X + pMuroP2.X) / 2 - (pMuroP2.X - pMuroP1.X) / 4
                pQuotP2.X = pQuotP1.X
                pQuotP1.Y = (pMuroP1.Y + pMuroP2.Y) / 2 - (pMuroP2.Y - pMuroP1.Y) / 4
                pQuotP2.Y = (pMuroP1.Y + pMuroP2.Y) / 2 + (pMuroP2.Y - pMuroP1.Y) / 4
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = pQuotP1.X - 26
                yt = (pQuotP1.Y + pQuotP2.Y) / 2 - 5
                e.Graphics.DrawString("100", New Font("Arial", 8, FontStyle.Bold), Brushes.Blue, xt, yt)
                pQuotP1.X = (pMuroP1.X + pMuroP2.X) / 2 - (pMuroP2.X - pMuroP1.X) / 4
                pQuotP1.Y = (pMuroP1.Y + pMuroP2.Y) / 2 + (pMuroP2.Y - pMuroP1.Y) / 4
                pQuotP2.X = (pMuroP1.X + pMuroP2.X) / 2 + (pMuroP2.X - pMuroP1.X) / 4
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = (pQuotP1.X + pQuotP2.X) / 2 - 10
                yt = pQuotP1.Y - 20
                e.Graphics.DrawString("i%", New Font("Arial", 10, FontStyle.Bold), Brushes.Blue, xt, yt)

                'Sommità2
                pMuroP1.X = pMuroP2.X
                pMuroP1.Y = pMuroP2.Y
                ' The top segment runs from (158,52) to (183,52).
                pMuroP2.X = pMuroP1.X + PictureBox1.Width / 16
                pMuroP2.Y = pMuroP1.Y
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)
                pQuotP1.X = pMuroP1.X
                pQuotP2.X = pMuroP2.X
                pQuotP1.Y = pMuroP1.Y - PictureBox1.Width / 16
                pQuotP2.Y = pQuotP1.Y
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = (pQuotP1.X + pQuotP2.X) / 2 - 5
                yt = pQuotP1.Y - 16
                e.Graphics.DrawString("s", New Font("Arial", 10, FontStyle.Bold), Brushes.Blue, xt, yt)

                pQuotP1.X = pMuroP2.X
                pQuotP1.Y = pMuroP2.Y
                pQuotP2.X = PictureBox1.Width
                pQuotP2.Y = pQuotP1.Y - PictureBox1.Height / 16
                e.Graphics.DrawLine(pTerrenoQuotPen, pQuotP1, pQuotP2)

                ' The first drop runs from (183,52) to (183,127).
                pMuroP1.X = pMuroP2.X
                pMuroP1.Y = pMuroP2.Y
                pMuroP2.X = pMuroP1.X

                pMuroP2.Y = pMuroP1.Y + PictureBox1.Height / 4

                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)


                ' The tread runs from (183,127) to (208,127).
                pMuroP1.X = pMuroP2.X
                pMuroP1.Y = pMuroP2.Y
                pMuroP2.X = pMuroP1.X + PictureBox1.Width / 16
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)


                ' The sg dimension sits 108 high, above the tread.
                pQuotP1.X = pMuroP1.X
                pQuotP2.X = pMuroP2.X
                pQuotP1.Y = pMuroP1.Y - PictureBox1.Height / 16
                pQuotP2.Y = pQuotP1.Y
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = (pQuotP1.X + pQuotP2.X) / 2 - 8
                yt = pQuotP1.Y - 20
                e.Graphics.DrawString("sg", New Font("Arial", 10, FontStyle.Bold), Brushes.Blue, xt, yt)


                ' The second drop runs from (208,127) to (208,202).
                pMuroP1.X = pMuroP2.X
                pMuroP1.Y = pMuroP2.Y
                pMuroP2.X = pMuroP1.X
                pMuroP2.Y = pMuroP1.Y + PictureBox1.Height / 4

                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)


                'He
                pQuotP1.X = pMuroP1.X + PictureBox1.Height * 5 / 32


                ' He stands 5/32 of the height to the right of the second drop (208 + 46.875 =
                ' 254.875, rounded to 255). As in case 4, it spans from 202 - 150 = 52 to 202.
                pQuotP2.X = pQuotP1.X
                pQuotP1.Y = pMuroP2.Y - PictureBox1.Height / 2
                pQuotP2.Y = pMuroP2.Y

                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = pQuotP1.X + 4
                yt = (pQuotP1.Y + pQuotP2.Y) / 2 - 5

                e.Graphics.DrawString("He", New Font("Arial", 10, FontStyle.Bold), Brushes.Blue, xt, yt)

                'Hg
                pQuotP1.X = pMuroP1.X + PictureBox1.Height / 16
                ' Hg sits at 208 + 18.75 = 226.75, rounded to 227, and spans the second drop from
                ' 127 to 202.
                pQuotP2.X = pQuotP1.X
                pQuotP1.Y = pMuroP1.Y
                pQuotP2.Y = pMuroP2.Y
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = pQuotP1.X + 4
                yt = (pQuotP1.Y + pQuotP2.Y) / 2 - 5
                e.Graphics.DrawString("Hg", New Font("Arial", 10, FontStyle.Bold), Brushes.Blue, xt, yt)


                pMuroP1.X = pMuroP2.X
                pMuroP1.Y = pMuroP2.Y
                ' A horizontal run goes from (208,202) to (300,202).
                pMuroP2.X = PictureBox1.Width / 2 + PictureBox1.Width / 4
                pMuroP2.Y = pMuroP1.Y
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)

                'S
                pQuotP1.X = pMuroP1.X
                ' That run is measured as S at Y 183, with a gray label.
                pQuotP2.X = pMuroP2.X
                pQuotP1.Y = pMuroP1.Y - PictureBox1.Height / 16
                pQuotP2.Y = pQuotP1.Y
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = (pQuotP1.X + pQuotP2.X) / 2 - 5
                yt = pQuotP1.Y - 16
                e.Graphics.DrawString("S", New Font("Arial", 10, FontStyle.Bold), Brushes.Gray, xt, yt)

                ' The closing vertical runs from (300,202) down to the bottom line.
                pMuroP1.X = pMuroP2.X
                pMuroP1.Y = pMuroP2.Y
                pMuroP2.X = pMuroP1.X
                pMuroP2.Y = PictureBox1.Height - PictureBox1.Height / 5
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)


            Case 7
                'muro esistente con fondazione
                pMuroP1.X = PictureBox1.Width / 2 - PictureBox1.Width / 4
                ' Case 7 draws case 1's left part and top, then a single vertical drop of Height/2
                ' on the right. Below that drop it lays out the magenta St, Hn and Sb elements,
                ' and a black run at their lower Y reaches three quarters of the width.
                pMuroP2.X = PictureBox1.Width / 2 + PictureBox1.Width / 4
                pMuroP1.Y = PictureBox1.Height - PictureBox1.Height / 5
                pMuroP2.Y = pMuroP1.Y
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)

                'B
                pQuotP1.X = pMuroP1.X
                pQuotP2.X = pMuroP2.X
                pQuotP1.Y = pMuroP1.Y + PictureBox1.Height / 16
                pQuotP2.Y = pQuotP1.Y
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = (pQuotP1.X + pQuotP2.X) / 2 - 5
                yt = pQuotP1.Y - 16
                e.Graphics.DrawString("B", New Font("Arial", 10, FontStyle.Bold), Brushes.Blue, xt, yt)

                'Terreno
                pQuotP1.X = 0
                pQuotP1.Y = pMuroP2.Y
                pQuotP2.X = pMuroP1.X
                pQuotP2.Y = pQuotP1.Y
                e.Graphics.DrawLine(pTerrenoQuotPen, pQuotP1, pQuotP2)

                'Hf
                pMuroP2.X = pMuroP1.X
                pMuroP2.Y = pMuroP1.Y - PictureBox1.Height / 8
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)
                pQuotP1.X = pMuroP1.X - PictureBox1.Height / 16
                pQuotP2.X = pQuotP1.X
                pQuotP1.Y = pMuroP1.Y
                pQuotP2.Y = pMuroP2.Y
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = pQuotP1.X - 20
                yt = (pQuotP1.Y + pQuotP2.Y) / 2 - 5
                e.Graphics.DrawString("Hf", New Font("Arial", 10, FontStyle.Bold), Brushes.Blue, xt, yt)

                'S
                pMuroP1.X = pMuroP2.X
                pMuroP1.Y = pMuroP2.Y
                ' S is a tenth of the width: (100,202) to (140,202).
                pMuroP2.X = pMuroP1.X + PictureBox1.Width / 10
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)
                pQuotP1.X = pMuroP1.X
                pQuotP2.X = pMuroP2.X
                pQuotP1.Y = pMuroP1.Y - PictureBox1.Height / 16
                pQuotP2.Y = pQuotP1.Y
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = (pQuotP1.X + pQuotP2.X) / 2 - 5
                yt = pQuotP1.Y - 16
                e.Graphics.DrawString("S", New Font("Arial", 10, FontStyle.Bold), Brushes.Blue, xt, yt)

                'Sommità1
                pMuroP1.X = pMuroP2.X
                pMuroP1.Y = pMuroP2.Y
                ' The inclined face runs from (140,202) to (165,52), with its slope triangle.
                pMuroP2.X = pMuroP1.X + PictureBox1.Width / 16
                pMuroP2.Y = pMuroP1.Y - PictureBox1.Height / 2
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)
                pQuotP1.X = (pMuroP1.X + pMuroP2.X) / 2 - (pMuroP2.X - pMuroP1.X) / 4
                pQuotP2.X = pQuotP1.X
                pQuotP1.Y = (pMuroP1.Y + pMuroP2.Y) / 2 - (pMuroP2.Y - pMuroP1.Y) / 4
                pQuotP2.Y = (pMuroP1.Y + pMuroP2.Y) / 2 + (pMuroP2.Y - pMuroP1.Y) / 4
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = pQuotP1.X - 26
                yt = (pQuotP1.Y + pQuotP2.Y) / 2 - 5
                e.Graphics.DrawString("100", New Font("Arial", 8, FontStyle.Bold), Brushes.Blue, xt, yt)
                pQuotP1.X = (pMuroP1.X + pMuroP2.X) / 2 - (pMuroP2.X - pMuroP1.X) / 4
                pQuotP1.Y = (pMuroP1.Y + pMuroP2.Y) / 2 + (pMuroP2.Y - pMuroP1.Y) / 4
                pQuotP2.X = (pMuroP1.X + pMuroP2.X) / 2 + (pMuroP2.X - pMuroP1.X) / 4
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = (pQuotP1.X + pQuotP2.X) / 2 - 10
                yt = pQuotP1.Y - 20
                e.Graphics.DrawString("i%", New Font("Arial", 10, FontStyle.Bold), Brushes.Blue, xt, yt)

                'Sommità2: s
                pMuroP1.X = pMuroP2.X
                pMuroP1.Y = pMuroP2.Y
                ' The top segment runs from (165,52) to (190,52), followed by the right ground
                ' line.
                pMuroP2.X = pMuroP1.X + PictureBox1.Width / 16
                pMuroP2.Y = pMuroP1.Y
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)
                pQuotP1.X = pMuroP1.X
                pQuotP2.X = pMuroP2.X
                pQuotP1.Y = pMuroP1.Y - PictureBox1.Width / 16
                pQuotP2.Y = pQuotP1.Y
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = (pQuotP1.X + pQuotP2.X) / 2 - 5
                yt = pQuotP1.Y - 16
                e.Graphics.DrawString("s", New Font("Arial", 10, FontStyle.Bold), Brushes.Blue, xt, yt)

                pQuotP1.X = pMuroP2.X
                pQuotP1.Y = pMuroP2.Y
                pQuotP2.X = PictureBox1.Width
                pQuotP2.Y = pQuotP1.Y - PictureBox1.Height / 16
                e.Graphics.DrawLine(pTerrenoQuotPen, pQuotP1, pQuotP2)

                ' The right side drops straight down Height/2: (190,52) to (190,202).
                pMuroP1.X = pMuroP2.X
                pMuroP1.Y = pMuroP2.Y
                pMuroP2.X = pMuroP1.X
                pMuroP2.Y = pMuroP1.Y + PictureBox1.Height / 2
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)

                'He
                pQuotP1.X = pMuroP1.X + PictureBox1.Height * 7 / 32
                ' He stands 7/32 of the height to the right of that drop (190 + 65.625 = 255.625,
                ' rounded to 256) and spans it, Y 52 to 202.
                pQuotP2.X = pQuotP1.X
                pQuotP1.Y = pMuroP1.Y
                pQuotP2.Y = pMuroP2.Y
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = pQuotP1.X + 4
                yt = (pQuotP1.Y + pQuotP2.Y) / 2 - 5
                e.Graphics.DrawString("He", New Font("Arial", 10, FontStyle.Bold), Brushes.Blue, xt, yt)

                'Sommità3: st
                pMuroP1.Y = pMuroP1.Y + PictureBox1.Width / 8
                ' The statement just above moved pMuroP1.Y down by Width/8 (52 + 50 = 102), while
                ' pMuroP1.X stayed at 190. St therefore starts on the drop and runs Width/16 to
                ' the right in magenta: (190,102) to (215,102).
                pMuroP2.X = pMuroP1.X + PictureBox1.Width / 16
                pMuroP2.Y = pMuroP1.Y
                e.Graphics.DrawLine(pPuntPen, pMuroP1, pMuroP2)
                pQuotP1.X = pMuroP1.X
                pQuotP2.X = pMuroP2.X
                pQuotP1.Y = pMuroP1.Y - PictureBox1.Height / 16
                pQuotP2.Y = pQuotP1.Y
                ' The St dimension sits Height/16 above the segment: 102 - 18.75 = 83.25, rounded
                ' to 83.
                e.Graphics.DrawLine(pPuntQuotPen, pQuotP1, pQuotP2)
                xt = (pQuotP1.X + pQuotP2.X) / 2 - 8
                yt = pQuotP1.Y - 20
                e.Graphics.DrawString("St", New Font("Arial", 10, FontStyle.Bold), Brushes.Magenta, xt, yt)

                pMuroP1.X = pMuroP2.X
                pMuroP1.Y = pMuroP2.Y
                ' pMuroP2.X already equals pMuroP1.X here. Adding Width/32 gives 215 + 12.5 =
                ' 227.5, which rounds to the even 228. The segment drops 3/8 of the height, 102 +
                ' 112.5 = 214.5, rounded to 214, so it ends at (228,214).
                pMuroP2.X = pMuroP2.X + PictureBox1.Width / 32
                pMuroP2.Y = pMuroP1.Y + PictureBox1.Height * 3 / 8
                e.Graphics.DrawLine(pPuntPen, pMuroP1, pMuroP2)

                'Hn
                pQuotP1.X = pMuroP1.X + PictureBox1.Height * 1 / 10
                ' Hn spans that inclined magenta segment's height, Y 102 to 214, at X 215 + 30 =
                ' 245. Its label is placed 20 pixels to the left of the line.
                pQuotP2.X = pQuotP1.X
                pQuotP1.Y = pMuroP1.Y
                pQuotP2.Y = pMuroP2.Y
                e.Graphics.DrawLine(pPuntQuotPen, pQuotP1, pQuotP2)
                xt = pQuotP1.X - 20
                yt = (pQuotP1.Y + pQuotP2.Y) / 2 - 5
                e.Graphics.DrawString("Hn", New Font("Arial", 10, FontStyle.Bold), Brushes.Magenta, xt, yt)

                'Sb
                pMuroP1.X = pMuroP1.X - PictureBox1.Width / 16
                ' pMuroP1 moves back Width/16 (215 - 25 = 190, directly under the drop) and down
                ' to the foot of the inclined segment at Y 214. Only the Sb dimension is drawn
                ' between (190,214) and (228,214), Height/16 below (232.75, rounded to 233). No
                ' magenta line joins these two points.
                pMuroP1.Y = pMuroP2.Y
                pQuotP1.X = pMuroP1.X
                pQuotP2.X = pMuroP2.X
                pQuotP1.Y = pMuroP1.Y + PictureBox1.Height / 16
                pQuotP2.Y = pQuotP1.Y
                e.Graphics.DrawLine(pPuntQuotPen, pQuotP1, pQuotP2)
                xt = (pQuotP1.X + pQuotP2.X) / 2 - 8
                yt = pQuotP1.Y - 20
                e.Graphics.DrawString("Sb", New Font("Arial", 10, FontStyle.Bold), Brushes.Magenta, xt, yt)

                ' A black run goes from (190,214) to three quarters of the width and covers the Sb
                ' span. The closing vertical then drops to the bottom line at 240.
                pMuroP2.X = PictureBox1.Width / 2 + PictureBox1.Width / 4
                pMuroP2.Y = pMuroP1.Y
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)

                pMuroP1.X = pMuroP2.X
                pMuroP1.Y = pMuroP2.Y
                pMuroP2.X = pMuroP1.X
                pMuroP2.Y = PictureBox1.Height - PictureBox1.Height / 5
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)
            Case 8
                'muro esistente con fondazione

                pMuroP1.X = PictureBox1.Width / 2 - PictureBox1.Width / 4
                ' Case 8 ends the bottom line at W/2 + 3W/40 = 23W/40, which is 230 here. The
                ' final vertical comes down at this X, because the top segment built near the end
                ' of the case ends there.
                pMuroP2.X = PictureBox1.Width / 2 + PictureBox1.Width * 3 / 40
                pMuroP1.Y = PictureBox1.Height - PictureBox1.Height / 5
                pMuroP2.Y = pMuroP1.Y
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)

                'B
                pQuotP1.X = pMuroP1.X
                pQuotP2.X = pMuroP2.X
                pQuotP1.Y = pMuroP1.Y + PictureBox1.Height / 16
                pQuotP2.Y = pQuotP1.Y
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = (pQuotP1.X + pQuotP2.X) / 2 - 5
                yt = pQuotP1.Y - 16
                e.Graphics.DrawString("B", New Font("Arial", 10, FontStyle.Bold), Brushes.Blue, xt, yt)

                'Terreno
                pQuotP1.X = 0
                pQuotP1.Y = pMuroP2.Y
                pQuotP2.X = pMuroP1.X
                pQuotP2.Y = pQuotP1.Y
                e.Graphics.DrawLine(pTerrenoQuotPen, pQuotP1, pQuotP2)

                'Hf
                pMuroP2.X = pMuroP1.X
                pMuroP2.Y = pMuroP1.Y - PictureBox1.Height / 8
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)
                pQuotP1.X = pMuroP1.X - PictureBox1.Height / 16
                pQuotP2.X = pQuotP1.X
                pQuotP1.Y = pMuroP1.Y
                pQuotP2.Y = pMuroP2.Y
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = pQuotP1.X - 20
                yt = (pQuotP1.Y + pQuotP2.Y) / 2 - 5
                e.Graphics.DrawString("Hf", New Font("Arial", 10, FontStyle.Bold), Brushes.Blue, xt, yt)

                'S
                pMuroP1.X = pMuroP2.X
                pMuroP1.Y = pMuroP2.Y
                ' S is a fifth of the width, (100,202) to (180,202), with a gray label.
                pMuroP2.X = pMuroP1.X + PictureBox1.Width / 5
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)
                pQuotP1.X = pMuroP1.X
                pQuotP2.X = pMuroP2.X
                pQuotP1.Y = pMuroP1.Y - PictureBox1.Height / 16
                pQuotP2.Y = pQuotP1.Y
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = (pQuotP1.X + pQuotP2.X) / 2 - 5
                yt = pQuotP1.Y - 16
                e.Graphics.DrawString("S", New Font("Arial", 10, FontStyle.Bold), Brushes.Gray, xt, yt)

                'Sommità1
                pMuroP1.X = pMuroP2.X
                pMuroP1.Y = pMuroP2.Y
                ' The inclined face runs from (180,202) to (205,52), with the slope triangle built
                ' as in case 1.
                pMuroP2.X = pMuroP1.X + PictureBox1.Width / 16
                pMuroP2.Y = pMuroP1.Y - PictureBox1.Height / 2
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)
                pQuotP1.X = (pMuroP1.X + pMuroP2.X) / 2 - (pMuroP2.X - pMuroP1.X) / 4
                pQuotP2.X = pQuotP1.X
                pQuotP1.Y = (pMuroP1.Y + pMuroP2.Y) / 2 - (pMuroP2.Y - pMuroP1.Y) / 4
                pQuotP2.Y = (pMuroP1.Y + pMuroP2.Y) / 2 + (pMuroP2.Y - pMuroP1.Y) / 4
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = pQuotP1.X - 26
                yt = (pQuotP1.Y + pQuotP2.Y) / 2 - 5
                e.Graphics.DrawString("100", New Font("Arial", 8, FontStyle.Bold), Brushes.Blue, xt, yt)
                pQuotP1.X = (pMuroP1.X + pMuroP2.X) / 2 - (pMuroP2.X - pMuroP1.X) / 4
                pQuotP1.Y = (pMuroP1.Y + pMuroP2.Y) / 2 + (pMuroP2.Y - pMuroP1.Y) / 4
                pQuotP2.X = (pMuroP1.X + pMuroP2.X) / 2 + (pMuroP2.X - pMuroP1.X) / 4
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = (pQuotP1.X + pQuotP2.X) / 2 - 10
                yt = pQuotP1.Y - 20
                e.Graphics.DrawString("i%", New Font("Arial", 10, FontStyle.Bold), Brushes.Blue, xt, yt)

                ' He: obbligo per riutilizzo e per terreno di monte con bancale vs. via
                pQuotP1.X = pMuroP1.X - PictureBox1.Height / 5 - PictureBox1.Height / 16
                ' He spans the inclined face, Y 202 to 52. It is pushed further left than in cases
                ' 2 and 5: 180 - 60 - 18.75 = 101.25, rounded to 101. Its label sits 20 pixels
                ' left of that.
                pQuotP2.X = pQuotP1.X
                pQuotP1.Y = pMuroP1.Y
                pQuotP2.Y = pMuroP2.Y
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = pQuotP1.X - 20
                yt = (pQuotP1.Y + pQuotP2.Y) / 2 - 5
                e.Graphics.DrawString("He", New Font("Arial", 10, FontStyle.Bold), Brushes.Blue, xt, yt)

                'Sommità2: sb
                pMuroP2.X = pMuroP1.X
                ' pMuroP2 is parked on the foot of the inclined face, (180,202), and pMuroP1 moves
                ' Width/8 to the left, to (130,202). Only the Sb dimension is drawn between them,
                ' Height/16 below (202 + 18.75 = 220.75, rounded to 221). No outline segment runs
                ' along it.
                pMuroP2.Y = pMuroP1.Y
                pMuroP1.X = pMuroP1.X - PictureBox1.Width / 8
                pQuotP1.X = pMuroP1.X
                pQuotP2.X = pMuroP2.X
                pQuotP1.Y = pMuroP1.Y + PictureBox1.Height / 16
                pQuotP2.Y = pQuotP1.Y
                e.Graphics.DrawLine(pPuntQuotPen, pQuotP1, pQuotP2)
                xt = (pQuotP1.X + pQuotP2.X) / 2 - 8
                yt = pQuotP1.Y - 20
                e.Graphics.DrawString("Sb", New Font("Arial", 10, FontStyle.Bold), Brushes.Magenta, xt, yt)

                ' In Visual Basic, 7 / 8 is 0.875, not 0. The magenta line's end is taken 7/8 of
                ' the way up the inclined face and then shifted back Width/16. X is 180 + 21.875 =
                ' 201.875, rounded to 202, then 202 - 25 = 177. Y is 202 - 131.25 = 70.75, rounded
                ' to 71. X is rounded before the subtraction, so two roundings apply.
                pMuroP2.X = pMuroP2.X + 7 / 8 * (PictureBox1.Width / 16)
                pMuroP2.X = pMuroP2.X - PictureBox1.Width / 16
                pMuroP2.Y = pMuroP2.Y - 7 / 8 * (PictureBox1.Height / 2)
                ' The magenta line runs from (130,202) to (177,71).
                e.Graphics.DrawLine(pPuntPen, pMuroP1, pMuroP2)

                'Hn
                pQuotP1.X = pMuroP1.X - PictureBox1.Height * 1 / 32
                ' Hn stands Height/32 to the left of the magenta line's foot (130 - 9.375 =
                ' 120.625, rounded to 121) and spans its rise, Y 202 to 71.
                pQuotP2.X = pQuotP1.X
                pQuotP1.Y = pMuroP1.Y
                pQuotP2.Y = pMuroP2.Y
                e.Graphics.DrawLine(pPuntQuotPen, pQuotP1, pQuotP2)
                xt = pQuotP1.X - 20
                yt = (pQuotP1.Y + pQuotP2.Y) / 2 - 5
                e.Graphics.DrawString("Hn", New Font("Arial", 10, FontStyle.Bold), Brushes.Magenta, xt, yt)

                'Sommità3: st
                pMuroP1.X = pMuroP2.X
                ' St continues from the top of the magenta line, Width/16 to the right: (177,71)
                ' to (202,71). Its dimension sits only Height/32 above (71 - 9.375 = 61.625,
                ' rounded to 62).
                pMuroP1.Y = pMuroP2.Y
                pMuroP2.X = pMuroP2.X + PictureBox1.Width / 16
                e.Graphics.DrawLine(pPuntPen, pMuroP1, pMuroP2)
                pQuotP1.X = pMuroP1.X
                pQuotP2.X = pMuroP2.X
                pQuotP1.Y = pMuroP1.Y - PictureBox1.Height / 32
                pQuotP2.Y = pQuotP1.Y
                e.Graphics.DrawLine(pPuntQuotPen, pQuotP1, pQuotP2)
                xt = (pQuotP1.X + pQuotP2.X) / 2 - 8
                yt = pQuotP1.Y - 20
                e.Graphics.DrawString("St", New Font("Arial", 10, FontStyle.Bold), Brushes.Magenta, xt, yt)


                ' The top segment starts an eighth of Width/16 to the right of St's end and an
                ' eighth of Width/2 above it. That gives X 202 + 3.125 = 205.125, rounded to 205,
                ' and Y 71 - 25 = 46. Since 7/8 and 1/8 of Width/16 add up to a whole Width/16,
                ' this start X matches the top of the inclined face (205). The segment then ends
                ' at 230, the end of the bottom line.
                pMuroP1.X = pMuroP2.X + 1 / 8 * (PictureBox1.Width / 16)
                pMuroP1.Y = pMuroP2.Y - 1 / 8 * (PictureBox1.Width / 2)
                pMuroP2.X = pMuroP1.X + PictureBox1.Width / 16
                pMuroP2.Y = pMuroP1.Y
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)
                pQuotP1.X = pMuroP1.X
                pQuotP2.X = pMuroP2.X
                ' The s dimension sits Width/16 above the top segment: 46 - 25 = 21.
                pQuotP1.Y = pMuroP1.Y - PictureBox1.Width / 16
                pQuotP2.Y = pQuotP1.Y
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = (pQuotP1.X + pQuotP2.X) / 2 - 5
                yt = pQuotP1.Y - 16
                e.Graphics.DrawString("s", New Font("Arial", 10, FontStyle.Bold), Brushes.Blue, xt, yt)

                ' The right ground line runs from (230,46) to the right edge, rising to 46 - 18.75
                ' = 27.25, rounded to 27.
                pQuotP1.X = pMuroP2.X
                pQuotP1.Y = pMuroP2.Y
                pQuotP2.X = PictureBox1.Width
                pQuotP2.Y = pQuotP1.Y - PictureBox1.Height / 16
                e.Graphics.DrawLine(pTerrenoQuotPen, pQuotP1, pQuotP2)

                ' The closing vertical runs from (230,46) straight down to the bottom line at 240.
                pMuroP1.X = pMuroP2.X
                pMuroP1.Y = pMuroP2.Y
                pMuroP2.X = pMuroP1.X
                pMuroP2.Y = PictureBox1.Height - PictureBox1.Height / 5
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)

            Case 9
                'muro esistente con fondazione
                pMuroP1.X = PictureBox1.Width / 2 - PictureBox1.Width / 6
                ' Case 9 combines case 3's left side (bottom line from a third of the width, face
                ' rising straight from the Hf top) with case 7's right side. That right side is a
                ' vertical drop, the magenta St, Hn and Sb elements, and a black run measured as S
                ' in gray.
                pMuroP2.X = PictureBox1.Width / 2 + PictureBox1.Width / 4
                pMuroP1.Y = PictureBox1.Height - PictureBox1.Height / 5
                pMuroP2.Y = pMuroP1.Y
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)

                'B
                pQuotP1.X = pMuroP1.X
                pQuotP2.X = pMuroP2.X
                pQuotP1.Y = pMuroP1.Y + PictureBox1.Height / 16
                pQuotP2.Y = pQuotP1.Y
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = (pQuotP1.X + pQuotP2.X) / 2 - 5
                yt = pQuotP1.Y - 16
                e.Graphics.DrawString("B", New Font("Arial", 10, FontStyle.Bold), Brushes.Blue, xt, yt)

                'Terreno
                pQuotP1.X = 0
                pQuotP1.Y = pMuroP2.Y
                pQuotP2.X = pMuroP1.X
                pQuotP2.Y = pQuotP1.Y
                e.Graphics.DrawLine(pTerrenoQuotPen, pQuotP1, pQuotP2)

                'Hf
                pMuroP2.X = pMuroP1.X
                pMuroP2.Y = pMuroP1.Y - PictureBox1.Height / 8
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)
                pQuotP1.X = pMuroP1.X - PictureBox1.Height / 16
                pQuotP2.X = pQuotP1.X
                pQuotP1.Y = pMuroP1.Y
                pQuotP2.Y = pMuroP2.Y
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = pQuotP1.X - 20
                yt = (pQuotP1.Y + pQuotP2.Y) / 2 - 5
                e.Graphics.DrawString("Hf", New Font("Arial", 10, FontStyle.Bold), Brushes.Blue, xt, yt)

                'S
                pMuroP1.X = pMuroP2.X
                pMuroP1.Y = pMuroP2.Y
                ' The inclined face runs from (133,202) to (158,52), with its slope triangle.
                pMuroP2.X = pMuroP1.X + PictureBox1.Width / 16
                pMuroP2.Y = pMuroP1.Y - PictureBox1.Height / 2
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)
                pQuotP1.X = (pMuroP1.X + pMuroP2.X) / 2 - (pMuroP2.X - pMuroP1.X) / 4
                pQuotP2.X = pQuotP1.X
                pQuotP1.Y = (pMuroP1.Y + pMuroP2.Y) / 2 - (pMuroP2.Y - pMuroP1.Y) / 4
                pQuotP2.Y = (pMuroP1.Y + pMuroP2.Y) / 2 + (pMuroP2.Y - pMuroP1.Y) / 4
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = pQuotP1.X - 26
                yt = (pQuotP1.Y + pQuotP2.Y) / 2 - 5
                e.Graphics.DrawString("100", New Font("Arial", 8, FontStyle.Bold), Brushes.Blue, xt, yt)
                pQuotP1.X = (pMuroP1.X + pMuroP2.X) / 2 - (pMuroP2.X - pMuroP1.X) / 4
                pQuotP1.Y = (pMuroP1.Y + pMuroP2.Y) / 2 + (pMuroP2.Y - pMuroP1.Y) / 4
                pQuotP2.X = (pMuroP1.X + pMuroP2.X) / 2 + (pMuroP2.X - pMuroP1.X) / 4
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = (pQuotP1.X + pQuotP2.X) / 2 - 10
                yt = pQuotP1.Y - 20
                e.Graphics.DrawString("i%", New Font("Arial", 10, FontStyle.Bold), Brushes.Blue, xt, yt)

                pMuroP1.X = pMuroP2.X
                pMuroP1.Y = pMuroP2.Y
                ' The top segment runs from (158,52) to (183,52), followed by the right ground
                ' line.
                pMuroP2.X = pMuroP1.X + PictureBox1.Width / 16
                pMuroP2.Y = pMuroP1.Y
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)
                pQuotP1.X = pMuroP1.X
                pQuotP2.X = pMuroP2.X
                pQuotP1.Y = pMuroP1.Y - PictureBox1.Width / 16
                pQuotP2.Y = pQuotP1.Y
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = (pQuotP1.X + pQuotP2.X) / 2 - 5
                yt = pQuotP1.Y - 16
                e.Graphics.DrawString("s", New Font("Arial", 10, FontStyle.Bold), Brushes.Blue, xt, yt)

                pQuotP1.X = pMuroP2.X
                pQuotP1.Y = pMuroP2.Y
                pQuotP2.X = PictureBox1.Width
                pQuotP2.Y = pQuotP1.Y - PictureBox1.Height / 16
                e.Graphics.DrawLine(pTerrenoQuotPen, pQuotP1, pQuotP2)

                ' The right side drops Height/2: (183,52) to (183,202).
                pMuroP1.X = pMuroP2.X
                pMuroP1.Y = pMuroP2.Y
                pMuroP2.X = pMuroP1.X
                pMuroP2.Y = pMuroP1.Y + PictureBox1.Height / 2
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)

                'He
                pQuotP1.X = pMuroP1.X + PictureBox1.Height * 7 / 32
                ' He sits at 183 + 65.625 = 248.625, rounded to 249, and spans the drop from 52 to
                ' 202.
                pQuotP2.X = pQuotP1.X
                pQuotP1.Y = pMuroP1.Y
                pQuotP2.Y = pMuroP2.Y
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = pQuotP1.X + 4
                yt = (pQuotP1.Y + pQuotP2.Y) / 2 - 5
                e.Graphics.DrawString("He", New Font("Arial", 10, FontStyle.Bold), Brushes.Blue, xt, yt)

                'Sommità1
                pMuroP1.Y = pMuroP1.Y + PictureBox1.Width / 8

                ' As in case 7, pMuroP1.Y was moved down Width/8 to 102 at X 183. St runs from
                ' (183,102) to (208,102) in magenta.
                pMuroP2.X = pMuroP1.X + PictureBox1.Width / 16
                pMuroP2.Y = pMuroP1.Y
                e.Graphics.DrawLine(pPuntPen, pMuroP1, pMuroP2)
                pQuotP1.X = pMuroP1.X
                pQuotP2.X = pMuroP2.X
                pQuotP1.Y = pMuroP1.Y - PictureBox1.Height / 16
                pQuotP2.Y = pQuotP1.Y
                e.Graphics.DrawLine(pPuntQuotPen, pQuotP1, pQuotP2)
                xt = (pQuotP1.X + pQuotP2.X) / 2 - 8
                yt = pQuotP1.Y - 20
                e.Graphics.DrawString("St", New Font("Arial", 10, FontStyle.Bold), Brushes.Magenta, xt, yt)

                pMuroP1.X = pMuroP2.X
                pMuroP1.Y = pMuroP2.Y

                ' The inclined magenta segment goes Width/32 right and 3/8 of the height down. 208
                ' + 12.5 = 220.5 rounds to the even 220, and 214.5 rounds to 214, so it ends at
                ' (220,214).
                pMuroP2.X = pMuroP2.X + PictureBox1.Width / 32
                pMuroP2.Y = pMuroP1.Y + PictureBox1.Height * 3 / 8
                e.Graphics.DrawLine(pPuntPen, pMuroP1, pMuroP2)

                'Hn cambiata linea di quota
                pQuotP1.X = pMuroP1.X + PictureBox1.Height * 1 / 10

                ' Hn sits at 208 + 30 = 238 and spans Y 102 to 214, with its label 20 pixels to
                ' the left.
                pQuotP2.X = pQuotP1.X

                pQuotP1.Y = pMuroP1.Y

                pQuotP2.Y = pMuroP2.Y

                e.Graphics.DrawLine(pPuntQuotPen, pQuotP1, pQuotP2)
                xt = pQuotP1.X - 20
                yt = (pQuotP1.Y + pQuotP2.Y) / 2 - 5
                e.Graphics.DrawString("Hn", New Font("Arial", 10, FontStyle.Bold), Brushes.Magenta, xt, yt)

                ' pMuroP1 moves back to X 208 - 25 = 183 and down to Y 214. The Sb dimension from
                ' 183 to 220 is drawn 233 high, with no magenta line along it.
                pMuroP1.X = pMuroP1.X - PictureBox1.Width / 16
                pMuroP1.Y = pMuroP2.Y
                pQuotP1.X = pMuroP1.X
                pQuotP2.X = pMuroP2.X
                pQuotP1.Y = pMuroP1.Y + PictureBox1.Height / 16
                pQuotP2.Y = pQuotP1.Y
                e.Graphics.DrawLine(pPuntQuotPen, pQuotP1, pQuotP2)
                xt = (pQuotP1.X + pQuotP2.X) / 2 - 8
                yt = pQuotP1.Y - 20
                e.Graphics.DrawString("Sb", New Font("Arial", 10, FontStyle.Bold), Brushes.Magenta, xt, yt)

                ' A black run goes from (183,214) to three quarters of the width, (300,214).
                pMuroP2.X = PictureBox1.Width / 2 + PictureBox1.Width / 4
                pMuroP2.Y = pMuroP1.Y
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)


                ' That run is measured as S, Height/16 above it (214 - 18.75 = 195.25, rounded to
                ' 195), with a gray label.
                pQuotP1.X = pMuroP1.X
                pQuotP2.X = pMuroP2.X
                pQuotP1.Y = pMuroP1.Y - PictureBox1.Height / 16
                pQuotP2.Y = pQuotP1.Y
                e.Graphics.DrawLine(pQuotPen, pQuotP1, pQuotP2)
                xt = (pQuotP1.X + pQuotP2.X) / 2 - 5
                yt = pQuotP1.Y - 16
                e.Graphics.DrawString("S", New Font("Arial", 10, FontStyle.Bold), Brushes.Gray, xt, yt)

                ' The closing vertical runs from (300,214) down to the bottom line at 240.
                pMuroP1.X = pMuroP2.X
                pMuroP1.Y = pMuroP2.Y
                pMuroP2.X = pMuroP1.X
                pMuroP2.Y = PictureBox1.Height - PictureBox1.Height / 5
                e.Graphics.DrawLine(pMuroPen, pMuroP1, pMuroP2)

        End Select
    End Sub

End Class
