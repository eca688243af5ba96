' Draws a circular arc through three points onto an image viewer's default overlay. It finds the
' circle through the points, turns each point into an angle about the centre, and uses the middle
' point to pick which of the two arcs between the ends to draw.
Imports Microsoft.VisualBasic.FileIO
Imports BaseStructure
Imports Vision
Imports Vision.KVGraphic
Imports VisionCommon

Namespace GALVANO
Partial Public Class DisControl
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' Nothing is drawn when the three points are collinear or nearly so.
    ''' </summary>
    Friend Shared Sub Image_Arc(ByVal viewer As ImageViewer, ByVal StartDot As XYPosition, ByVal PassDot As XYPosition, ByVal EndDot As XYPosition, ByVal Color As Rgb32Value)
        Dim drawArc As ArcContour = New ArcContour()
        Dim SD As Double = StartDot.X - PassDot.X
        Dim SE As Double = StartDot.Y - PassDot.Y
        Dim TD As Double = StartDot.X - EndDot.X
        Dim TE As Double = StartDot.Y - EndDot.Y

        ' Equal distance from the centre to S and P gives SD*X0 + SE*Y0 = SF, and S and E give
        ' TD*X0 + TE*Y0 = TF. DE is the negated determinant of this system.
        Dim SF As Double = (StartDot.X * StartDot.X - PassDot.X * PassDot.X + (StartDot.Y * StartDot.Y - PassDot.Y * PassDot.Y)) / 2
        Dim TF As Double = (StartDot.X * StartDot.X - EndDot.X * EndDot.X + (StartDot.Y * StartDot.Y - EndDot.Y * EndDot.Y)) / 2
        Dim DE As Double = SE * TD - SD * TE

        ' A determinant near zero means the points lie on a line, so no finite centre exists.
        If Math.Abs(DE) > 0.001 Then
            ' Cramer's rule, with signs flipped because DE is the negated determinant.
            Dim X0 As Double = -(TE * SF - SE * TF) / DE
            Dim Y0 As Double = -(SD * TF - TD * SF) / DE
            Dim Radius As Double = Math.Sqrt((StartDot.X - X0) * (StartDot.X - X0) + (StartDot.Y - Y0) * (StartDot.Y - Y0))

            Dim SingA As Double = (StartDot.Y - Y0) / Radius
            Dim CosA As Double = (StartDot.X - X0) / Radius

            ' Clamping keeps rounding from pushing the value outside Acos's domain. It also moves
            ' exact 0° or 180° by about 0.256°.
            If CosA >= 0.99999 Then
                CosA = 0.99999
            End If
            If CosA <= -0.99999 Then
                CosA = -0.99999
            End If
            Dim StartAngle As Double = Math.Acos(CosA) / Math.PI * 180

            ' Acos gives only 0 to 180, so a negative sine maps the angle to 180 to 360, giving 0
            ' to 360.
            If (SingA < 0) Then
                StartAngle = 360 - StartAngle
            End If


            Dim SingB As Double = (PassDot.Y - Y0) / Radius
            Dim CosB As Double = (PassDot.X - X0) / Radius

            If CosB >= 0.99999 Then
                CosB = 0.99999
            End If
            If CosB <= -0.99999 Then
                CosB = -0.99999
            End If
            Dim PassAngle As Double = Math.Acos(CosB) / Math.PI * 180

            If (SingB < 0) Then
                PassAngle = 360 - PassAngle
            End If

            Dim SingC As Double = (EndDot.Y - Y0) / Radius
            Dim CosC As Double = (EndDot.X - X0) / Radius

            If CosC >= 0.99999 Then
                CosC = 0.99999
            End If
            If CosC <= -0.99999 Then
                CosC = -0.99999
            End If
            Dim EndAngle As Double = Math.Acos(CosC) / Math.PI * 180

            If (SingC < 0) Then
                EndAngle = 360 - EndAngle
            End If

            ' Both values are increasing-angle sweeps from the start, in (0, 360].
            Dim Ang1 As Double = If(StartAngle >= EndAngle, EndAngle - StartAngle + 360, EndAngle - StartAngle)
            Dim Ang2 As Double = If(StartAngle >= PassAngle, PassAngle - StartAngle + 360, PassAngle - StartAngle)

            ' If the pass point comes before the end on the increasing sweep, the arc runs start
            ' to end. Otherwise it runs end to start. Example: S(1,0), P(0,1), E(-1,0) gives
            ' angles 0.256, 90 and 179.744. Ang1 is 179.49 and Ang2 is 89.74, so the arc starts at
            ' 0.256 with sweep 179.49.
            If Ang1 > Ang2 Then
                ' The extra 360 in the other branch wraps the sweep across 0°.
                If EndAngle > StartAngle Then
                    drawArc.Center.X = X0
                    drawArc.Center.Y = Y0
                    drawArc.Radius = Radius
                    drawArc.StartAngle = StartAngle
                    drawArc.SweepAngle = EndAngle - StartAngle
                    viewer.Image.Overlays.Default.AddArc(drawArc, Color)
                Else
                    drawArc.Center.X = X0
                    drawArc.Center.Y = Y0
                    drawArc.Radius = Radius
                    drawArc.StartAngle = StartAngle
                    drawArc.SweepAngle = EndAngle - StartAngle + 360
                    viewer.Image.Overlays.Default.AddArc(drawArc, Color)
                End If
            Else
                ' Same as above with the roles swapped: it starts at EndAngle and wraps when
                ' needed.
                If StartAngle > EndAngle Then
                    drawArc.Center.X = X0
                    drawArc.Center.Y = Y0
                    drawArc.Radius = Radius
                    drawArc.StartAngle = EndAngle
                    drawArc.SweepAngle = StartAngle - EndAngle
                    viewer.Image.Overlays.Default.AddArc(drawArc, Color)
                Else
                    drawArc.Center.X = X0
                    drawArc.Center.Y = Y0
                    drawArc.Radius = Radius
                    drawArc.StartAngle = EndAngle
                    drawArc.SweepAngle = StartAngle - EndAngle + 360
                    viewer.Image.Overlays.Default.AddArc(drawArc, Color)
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Returns the absolute value of a when |a| &gt;= |b|, otherwise b with its sign kept. For
    ''' example, Cmp(-3, 2) gives 3, and Cmp(1, -4) gives -4.
    ''' </summary>
    Private Shared Function Cmp(ByVal a As Double, ByVal b As Double) As Double
        Return If(Math.Abs(a) >= Math.Abs(b), Math.Abs(a), b)
    End Function
End Class
End Namespace
