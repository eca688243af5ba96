' Draws a side-view sketch of a dispensing needle and of a tilted steel sheet with a product onto
' the overlays of an ImageViewer subclass. NeedleDisplay owns one Needle and one Product, and each
' holds a reference back to it so it can read the image, the scale T and TiltAngle. Needle.Draw
' builds its outline directly from DispensingCCM sizes. Product.Draw first derives Offset by
' clamping Thickness to limits scaled by the clamped tilt. It then turns each rectangle corner
' about Product.Pos through OperationPos and Angle. Both Draw methods need Image to be set, and
' they only add overlays.
Imports Vision
Namespace GALVANO
	Public Class NeedleDisplay
		Inherits ImageViewer
		Public NeedleObj As Needle
		Public ProductObj As Product
		''' <summary>
		''' Scale from model units to image pixels that both Draw methods multiply every length by,
		''' so with 100 a length of 1 spans 100 pixels.
		''' </summary>
		Public T As Double = 100
		''' <summary>
		''' Tilt in degrees; Product.Draw compares it with MinAngle and MaxAngle and converts it
		''' with PI / 180 before rotating corners.
		''' </summary>
		Public TiltAngle As Double = 45
		Public Sub New()
			NeedleObj = New Needle(Me)
			ProductObj = New Product(Me)
		End Sub
		Public Class Needle
			Public ImageViewer As NeedleDisplay
			''' <summary>
			''' Image point marked by the small oval; Draw places the needle tip SuspendedHeight × T
			''' above it.
			''' </summary>
			Public Pos As PointContour = New PointContour
			Public Length As Double = 1
			Public ReadOnly Property DiameterExt As Double
				Get
					' Only the wall term is divided by sin(23.5°), because / binds tighter than +;
					' with DiameterInt 0.5 and WallTHK 0.1 this gives 0.5 + 0.2 / 0.3987 ≈ 1.002.
					Return DispensingCCM.DiameterInt.Value + DispensingCCM.WallTHK.Value * 2 / Math.Sin(23.5 * Math.PI / 180)
				End Get
			End Property
			Public Sub New(ImageViewer As NeedleDisplay)
				Me.ImageViewer = ImageViewer
			End Sub

			''' <summary>
			''' Adds two wall polygons that narrow from DiameterExt at the top to DiameterInt / 2 +
			''' WallTHK at the tip, a silver bore rectangle between them and a marker. With T 100,
			''' Length 1 and SuspendedHeight 0.2, the top edge is at Pos.Y − 120 and the tip at
			''' Pos.Y − 20.
			''' </summary>
			Public Sub Draw()
				' Without an image there are no overlays to add to, so nothing is drawn.
				If ImageViewer Is Nothing OrElse ImageViewer.Image Is Nothing OrElse IsNothing(ImageViewer.Image) = True Then Exit Sub
				Dim Poly As PolygonContour = New PolygonContour
				Poly.Points.Add(New PointContour(Pos.X - DispensingCCM.DiameterInt.Value / 2 * ImageViewer.T, Pos.Y - (Length + DispensingCCM.SuspendedHeight.Value) * ImageViewer.T, PointContour.PointSymbolType.Circle))
				Poly.Points.Add(New PointContour(Pos.X - DiameterExt / 2 * ImageViewer.T, Pos.Y - (Length + DispensingCCM.SuspendedHeight.Value) * ImageViewer.T, PointContour.PointSymbolType.Circle))
				Poly.Points.Add(New PointContour(Pos.X - DiameterExt / 2 * ImageViewer.T, Pos.Y - (Length + DispensingCCM.SuspendedHeight.Value) * ImageViewer.T, PointContour.PointSymbolType.Circle))
				Poly.Points.Add(New PointContour(Pos.X - (DispensingCCM.DiameterInt.Value / 2 + DispensingCCM.WallTHK.Value) * ImageViewer.T, Pos.Y - DispensingCCM.SuspendedHeight.Value * ImageViewer.T, PointContour.PointSymbolType.Circle))
				Poly.Points.Add(New PointContour(Pos.X - DispensingCCM.DiameterInt.Value / 2 * ImageViewer.T, Pos.Y - DispensingCCM.SuspendedHeight.Value * ImageViewer.T, PointContour.PointSymbolType.Circle))
				ImageViewer.Image.Overlays.Default.AddPolygon(Poly, Rgb32Value.WhiteColor, Overlay.DrawingMode.DrawValue)
				' Mirrors the left wall by adding the X offsets instead of subtracting them.
				Poly = New PolygonContour
				Poly.Points.Add(New PointContour(Pos.X + DispensingCCM.DiameterInt.Value / 2 * ImageViewer.T, Pos.Y - (Length + DispensingCCM.SuspendedHeight.Value) * ImageViewer.T, PointContour.PointSymbolType.Circle))
				Poly.Points.Add(New PointContour(Pos.X + DiameterExt / 2 * ImageViewer.T, Pos.Y - (Length + DispensingCCM.SuspendedHeight.Value) * ImageViewer.T, PointContour.PointSymbolType.Circle))
				Poly.Points.Add(New PointContour(Pos.X + DiameterExt / 2 * ImageViewer.T, Pos.Y - (Length + DispensingCCM.SuspendedHeight.Value) * ImageViewer.T, PointContour.PointSymbolType.Circle))
				Poly.Points.Add(New PointContour(Pos.X + (DispensingCCM.DiameterInt.Value / 2 + DispensingCCM.WallTHK.Value) * ImageViewer.T, Pos.Y - DispensingCCM.SuspendedHeight.Value * ImageViewer.T, PointContour.PointSymbolType.Circle))
				Poly.Points.Add(New PointContour(Pos.X + DispensingCCM.DiameterInt.Value / 2 * ImageViewer.T, Pos.Y - DispensingCCM.SuspendedHeight.Value * ImageViewer.T, PointContour.PointSymbolType.Circle))
				ImageViewer.Image.Overlays.Default.AddPolygon(Poly, Rgb32Value.WhiteColor, Overlay.DrawingMode.DrawValue)
				Poly = New PolygonContour
				Poly.Points.Add(New PointContour(Pos.X - DispensingCCM.DiameterInt.Value / 2 * ImageViewer.T, Pos.Y - (Length + DispensingCCM.SuspendedHeight.Value) * ImageViewer.T, PointContour.PointSymbolType.Circle))
				Poly.Points.Add(New PointContour(Pos.X - DispensingCCM.DiameterInt.Value / 2 * ImageViewer.T, Pos.Y - DispensingCCM.SuspendedHeight.Value * ImageViewer.T, PointContour.PointSymbolType.Circle))
				Poly.Points.Add(New PointContour(Pos.X + DispensingCCM.DiameterInt.Value / 2 * ImageViewer.T, Pos.Y - DispensingCCM.SuspendedHeight.Value * ImageViewer.T, PointContour.PointSymbolType.Circle))
				Poly.Points.Add(New PointContour(Pos.X + DispensingCCM.DiameterInt.Value / 2 * ImageViewer.T, Pos.Y - (Length + DispensingCCM.SuspendedHeight.Value) * ImageViewer.T, PointContour.PointSymbolType.Circle))
				ImageViewer.Image.Overlays.Default.AddPolygon(Poly, New Rgb32Value(System.Drawing.Color.Silver), Overlay.DrawingMode.DrawValue)
				' A 4 by 4 oval marks Pos itself and is not scaled by T.
				Dim O As OvalContour = New OvalContour
				O.Center.X = Pos.X
				O.Center.Y = Pos.Y
				O.Width = 4
				O.Height = 4
				ImageViewer.Image.Overlays.Default.AddOval(O, Rgb32Value.WhiteColor, Overlay.DrawingMode.DrawValue)
			End Sub
		End Class

		Public Class Product
			Public ImageViewer As NeedleDisplay
			Public Pos As PointContour = New PointContour
			''' <summary>
			''' Requested sheet thickness; Draw clamps it only when computing Offset, and draws the
			''' sheet rectangle with the unclamped value.
			''' </summary>
			Public Thickness As Double = 0.3
			Public SteelSheetW As Double = 2.9
			Public ProductWidth As Double = 4
			Public ProductTHK As Double = 2
			''' <summary>
			''' Recomputed by each Draw, in model units; because it is a field, assigning Offset.X
			''' or Offset.Y changes it in place, which a property of this structure type would not
			''' allow.
			''' </summary>
			Public Offset As System.Drawing.PointF
			Public Sub New(ImageViewer As NeedleDisplay)
				Me.ImageViewer = ImageViewer
			End Sub
			''' <summary>
			''' Offset is computed first because every corner of both rectangles is placed relative
			''' to it; each corner is then scaled by T, rotated by TiltAngle and moved to Pos.
			''' </summary>
			Public Sub Draw()
				If ImageViewer Is Nothing OrElse ImageViewer.Image Is Nothing OrElse IsNothing(ImageViewer.Image) = True Then Exit Sub
				Dim DeviationAngle As Double = ImageViewer.TiltAngle
				Dim MaxSteelSheetTHK As Double
				Dim MinSteelSheetTHK As Double
				' The lower limit scales ThicknessBase by the tilt clamped to MinAngle..MaxAngle;
				' with ThicknessBase 0.3, AngleBase 45 and tilt 60 over a MaxAngle of 50 it is 0.3
				' × 50 / 45 ≈ 0.333.
				If DeviationAngle >= DispensingCCM.MinAngle.Value AndAlso DeviationAngle <= DispensingCCM.MaxAngle.Value Then
					MinSteelSheetTHK = DispensingCCM.ThicknessBase.Value * ImageViewer.TiltAngle / DispensingCCM.AngleBase.Value
				ElseIf DeviationAngle > DispensingCCM.MaxAngle.Value Then
					MinSteelSheetTHK = DispensingCCM.ThicknessBase.Value * DispensingCCM.MaxAngle.Value / DispensingCCM.AngleBase.Value
				ElseIf DeviationAngle < DispensingCCM.MinAngle.Value Then
					MinSteelSheetTHK = DispensingCCM.ThicknessBase.Value * DispensingCCM.MinAngle.Value / DispensingCCM.AngleBase.Value
				End If
				MaxSteelSheetTHK = DispensingCCM.MaxSteelSheetTHK.Value
				' Cases are tried in order: a Thickness inside the inclusive range is used as is,
				' above the range MaxSteelSheetTHK is used and below it MinSteelSheetTHK. Offset.Y
				' adds half the excess over SteelSheetTHK, so 0.4 against 0.3 adds 0.05.
				Select Case Thickness
					Case MinSteelSheetTHK To MaxSteelSheetTHK
						Offset.Y = DispensingCCM.NeedleOffset.Y + (Thickness - DispensingCCM.SteelSheetTHK.Value) / 2
					Case Is > MaxSteelSheetTHK
						Offset.Y = DispensingCCM.NeedleOffset.Y + (MaxSteelSheetTHK - DispensingCCM.SteelSheetTHK.Value) / 2
					Case Is < MinSteelSheetTHK
						Offset.Y = DispensingCCM.NeedleOffset.Y + (MinSteelSheetTHK - DispensingCCM.SteelSheetTHK.Value) / 2
				End Select


				' For X, both limits are rescaled from their settings by the same clamped tilt,
				' replacing the values used for Y.
				If DeviationAngle >= DispensingCCM.MinAngle.Value AndAlso DeviationAngle <= DispensingCCM.MaxAngle.Value Then
					MaxSteelSheetTHK = DispensingCCM.MaxSteelSheetTHK.Value * ImageViewer.TiltAngle / DispensingCCM.AngleBase.Value
					MinSteelSheetTHK = DispensingCCM.MinSteelSheetTHK.Value * ImageViewer.TiltAngle / DispensingCCM.AngleBase.Value
				ElseIf DeviationAngle > DispensingCCM.MaxAngle.Value Then
					MaxSteelSheetTHK = DispensingCCM.MaxSteelSheetTHK.Value * DispensingCCM.MaxAngle.Value / DispensingCCM.AngleBase.Value
					MinSteelSheetTHK = DispensingCCM.MinSteelSheetTHK.Value * DispensingCCM.MaxAngle.Value / DispensingCCM.AngleBase.Value
				ElseIf DeviationAngle < DispensingCCM.MinAngle.Value Then
					MaxSteelSheetTHK = DispensingCCM.MaxSteelSheetTHK.Value * DispensingCCM.MinAngle.Value / DispensingCCM.AngleBase.Value
					MinSteelSheetTHK = DispensingCCM.MinSteelSheetTHK.Value * DispensingCCM.MinAngle.Value / DispensingCCM.AngleBase.Value
				End If
				' Offset.X adds DiameterInt / 2 × ThicknessBase / clamped thickness, so
				' DiameterInt 0.4, ThicknessBase 0.3 and a clamped 0.6 add 0.1.
				Select Case Thickness
					Case MinSteelSheetTHK To MaxSteelSheetTHK
						Offset.X = DispensingCCM.NeedleOffset.X + (DispensingCCM.DiameterInt.Value / 2 / (Thickness / DispensingCCM.ThicknessBase.Value))
					Case Is > MaxSteelSheetTHK
						Offset.X = DispensingCCM.NeedleOffset.X + (DispensingCCM.DiameterInt.Value / 2 / (MaxSteelSheetTHK / DispensingCCM.ThicknessBase.Value))
					Case Is < MinSteelSheetTHK
						Offset.X = DispensingCCM.NeedleOffset.X + (DispensingCCM.DiameterInt.Value / 2 / (MinSteelSheetTHK / DispensingCCM.ThicknessBase.Value))
				End Select




				' Reusing P for every corner works because OperationPos returns a new point, so
				' later edits to P do not move points already added.
				Dim P As PointContour = New PointContour
				Dim Poly As PolygonContour = New PolygonContour
				' Sheet rectangle, SteelSheetW wide, spanning from Offset.Y − Thickness down by
				' SteelSheetTHK in the local frame.
				P.X = Offset.X * ImageViewer.T
				P.Y = (Offset.Y - (Thickness - DispensingCCM.SteelSheetTHK.Value)) * ImageViewer.T
				Poly.Points.Add(OperationPos(P, ImageViewer.TiltAngle * Math.PI / 180))

				P.X = Offset.X * ImageViewer.T
				P.Y = (Offset.Y - (Thickness)) * ImageViewer.T
				Poly.Points.Add(OperationPos(P, ImageViewer.TiltAngle * Math.PI / 180))



				P.X = (Offset.X + SteelSheetW) * ImageViewer.T
				P.Y = (Offset.Y - (Thickness)) * ImageViewer.T
				Poly.Points.Add(OperationPos(P, ImageViewer.TiltAngle * Math.PI / 180))

				P.X = (Offset.X + SteelSheetW) * ImageViewer.T
				P.Y = (Offset.Y - (Thickness - DispensingCCM.SteelSheetTHK.Value)) * ImageViewer.T
				Poly.Points.Add(OperationPos(P, ImageViewer.TiltAngle * Math.PI / 180))

				ImageViewer.Image.Overlays.Default.AddPolygon(Poly, Rgb32Value.CyanBlueColor, Overlay.DrawingMode.DrawValue)


				' Product rectangle, ProductWidth wide and ProductTHK high from Offset.Y, whose
				' far edge lines up with the sheet's at Offset.X + SteelSheetW.
				Poly = New PolygonContour
				P.X = (Offset.X + SteelSheetW) * ImageViewer.T
				P.Y = (Offset.Y) * ImageViewer.T
				Poly.Points.Add(OperationPos(P, ImageViewer.TiltAngle * Math.PI / 180))

				P.X = (Offset.X + SteelSheetW) * ImageViewer.T
				P.Y = (Offset.Y + ProductTHK) * ImageViewer.T
				Poly.Points.Add(OperationPos(P, ImageViewer.TiltAngle * Math.PI / 180))

				P.X = (Offset.X - ProductWidth + SteelSheetW) * ImageViewer.T
				P.Y = (Offset.Y + ProductTHK) * ImageViewer.T
				Poly.Points.Add(OperationPos(P, ImageViewer.TiltAngle * Math.PI / 180))

				P.X = (Offset.X - ProductWidth + SteelSheetW) * ImageViewer.T
				P.Y = (Offset.Y) * ImageViewer.T
				Poly.Points.Add(OperationPos(P, ImageViewer.TiltAngle * Math.PI / 180))
				ImageViewer.Image.Overlays.Default.AddPolygon(Poly, Rgb32Value.CyanBlueColor, Overlay.DrawingMode.DrawValue)


				' Labels sit at fixed, unrotated image positions and show Offset in model units to
				' three decimals.
				P.X = 0
				P.Y = 0
				ImageViewer.Image.Overlays.Default.AddText("X:" & Offset.X.ToString("0.000"), P)


				P.X = 0
				P.Y = 20
				ImageViewer.Image.Overlays.Default.AddText("Y:" & Offset.Y.ToString("0.000"), P)

			End Sub
			Public Enum Arc_Mode As Short
				象限1 = 0
				象限2 = 1
				象限3 = 2
				象限4 = 3
				X正轴 = 4
				X负轴 = 5
				Y正轴 = 6
				Y负轴 = 7
				圆心 = 8
			End Enum
			''' <summary>
			''' Rotates Pos about the origin by DeviationAngle radians, then shifts it by the
			''' product's own Pos; Me.Pos is needed because the parameter hides the field. For
			''' example, (100, 0) at PI / 4 becomes Me.Pos + (70.71, 70.71), and a zero-length point
			''' maps to Me.Pos.
			''' </summary>
			Public Function OperationPos(ByVal Pos As PointContour, ByVal DeviationAngle As Double) As PointContour
				Dim ResultPos As PointContour = New PointContour
				Dim ST As PointContour = New PointContour
				Dim Length As Double = Math.Sqrt((Pos.X ^ 2) + (Pos.Y ^ 2))
				If Length > 0 Then
					Dim ITheta As Double = Angle(Pos, Length)
					' Wraps the angle into (−PI, PI]; the cosine and sine are unchanged by this.
					If ITheta > Math.PI Then ITheta -= 2 * Math.PI
					Dim DDsa As Double = ITheta + DeviationAngle
					ST.X = Length * Math.Cos(DDsa)
					ST.Y = Length * Math.Sin(DDsa)
				Else
					ST.X = 0
					ST.Y = 0
				End If

				ResultPos.X = Me.Pos.X + ST.X
				ResultPos.Y = Me.Pos.Y + ST.Y
				Return ResultPos
			End Function

			''' <summary>
			''' Returns P's polar angle in [0, 2·PI), with L taken as its distance from the origin.
			''' Asin gives the reference angle and the position class adds the quadrant offset, so
			''' (−1, 1) with L √2 gives PI − PI / 4 = 3·PI / 4; the origin gives 0.
			''' </summary>
			Public Function Angle(ByVal P As PointContour, ByVal L As Double) As Double
				Dim PointAngle As Double
				Dim Mode As Arc_Mode
				If P.X > 0 And P.Y > 0 Then
					'象限1
					Mode = Arc_Mode.象限1
				End If
				If P.X < 0 And P.Y > 0 Then
					'象限2
					Mode = Arc_Mode.象限2
				End If
				If P.X < 0 And P.Y < 0 Then
					'象限3
					Mode = Arc_Mode.象限3
				End If
				If P.X > 0 And P.Y < 0 Then
					'象限4
					Mode = Arc_Mode.象限4
				End If
				If P.X > 0 And P.Y = 0 Then
					'X正轴
					Mode = Arc_Mode.X正轴
				End If
				If P.X < 0 And P.Y = 0 Then
					'X负轴
					Mode = Arc_Mode.X负轴
				End If
				If P.X = 0 And P.Y > 0 Then
					'Y正轴
					Mode = Arc_Mode.Y正轴
				End If
				If P.X = 0 And P.Y < 0 Then
					'Y负轴
					Mode = Arc_Mode.Y负轴
				End If
				If P.X = 0 And P.Y = 0 Then
					'圆心
					Mode = Arc_Mode.圆心
				End If
				' Together with the wrap in OperationPos, the result matches Math.Atan2(P.Y, P.X).
				Select Case Mode
					Case Arc_Mode.象限1
						PointAngle = Math.Asin(P.Y / L) '象限1
					Case Arc_Mode.象限2
						PointAngle = Math.PI - Math.Asin(P.Y / L) '象限2
					Case Arc_Mode.象限3
						PointAngle = Math.PI + Math.Abs(Math.Asin(P.Y / L)) '象限3
					Case Arc_Mode.象限4
						PointAngle = Math.PI * 2 - Math.Abs(Math.Asin(P.Y / L)) '象限4
					Case Arc_Mode.X正轴
						PointAngle = 0 'X正轴 
					Case Arc_Mode.X负轴
						PointAngle = Math.PI 'X负轴 
					Case Arc_Mode.Y正轴
						PointAngle = Math.PI / 2 'Y正轴
					Case Arc_Mode.Y负轴
						PointAngle = Math.PI * 3 / 2 'Y负轴 
					Case Arc_Mode.圆心
						PointAngle = 0
					Case Else
						PointAngle = 0
				End Select
				Return PointAngle
			End Function
		End Class
	End Class
End Namespace
