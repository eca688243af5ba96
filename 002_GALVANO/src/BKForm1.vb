' Sets the allowed ranges of the form's coordinate input boxes and draws a scaled preview of the
' panel in PictureBox1. Three flags choose where the coordinate origin sits: LRCenPos_EN and
' UDCenPos_EN centre it horizontally or vertically, and UDNegative_EN decides whether an uncentred
' Y axis runs 0 to -Length or 0 to Length. Size inputs raise TextChanged, which both re-limits the
' X and Y boxes through SetXPos and SetYPos and redraws the preview through Draw_MK. The public
' fields must be set before the form loads, because Load reads them.
Namespace GALVANO
Public Class BKForm1

    Public LRCenPos_EN As Boolean
    Public UDCenPos_EN As Boolean
    Public UDNegative_EN As Boolean = True
    Dim CenPos As XYPosition
    Public Max_L As Double = 1300
    Public Max_W As Double = 1300

    Private Sub BKForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The two size inputs are capped by Max_L and Max_W, both 1300 unless the caller changes
        ' them before the form is shown.
        PlcNumInput1.MaxNum = Max_L
        PlcNumInput2.MaxNum = Max_W

        ' Select Case True runs the first Case whose expression is True, so exactly one origin is
        ' chosen. For example, with Width 1000, Length 800 and both flags set, CenPos becomes
        ' (500, 400).
        Select Case True
            Case LRCenPos_EN And UDCenPos_EN
                CenPos.X = Panle.Width / 2
                CenPos.Y = Panle.Length / 2
            Case Not LRCenPos_EN And UDCenPos_EN
                CenPos.X = 0
                CenPos.Y = Panle.Length / 2
            Case LRCenPos_EN And Not UDCenPos_EN
                CenPos.X = Panle.Width / 2
                If UDNegative_EN Then
                    CenPos.Y = Panle.Length
                Else
                    CenPos.Y = 0
                End If
            Case Else
                CenPos.X = 0
                If UDNegative_EN Then
                    CenPos.Y = Panle.Length
                Else
                    CenPos.Y = 0
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Each X and Y box is limited to the panel's extent measured from the chosen origin. For
    ''' example, a centred origin on a 1000-wide panel gives X from -500 to 500, and an uncentred
    ''' one gives 0 to 1000.
    ''' </summary>
    Private Sub PlcNumInput1_TextChanged(sender As Object, e As EventArgs) Handles PlcNumInput1.TextChanged, PlcNumInput2.TextChanged

        Select Case True
            Case LRCenPos_EN And UDCenPos_EN
                SetXPos(Panle.Width / 2, -Panle.Width / 2)
                SetYPos(Panle.Length / 2, -Panle.Length / 2)
            Case Not LRCenPos_EN And UDCenPos_EN
                SetXPos(Panle.Width, 0)
                SetYPos(Panle.Length / 2, -Panle.Length / 2)
            Case LRCenPos_EN And Not UDCenPos_EN
                SetXPos(Panle.Width / 2, -Panle.Width / 2)
                ' Y is not centred here, so UDNegative_EN picks a range on one side of zero:
                ' -Length to 0 when set, 0 to Length otherwise.
                If UDNegative_EN Then
                    SetYPos(0, -Panle.Length)
                Else
                    SetYPos(Panle.Length, 0)
                End If
            Case Else
                SetXPos(Panle.Width, 0)
                If UDNegative_EN Then
                    SetYPos(0, -Panle.Length)
                Else
                    SetYPos(Panle.Length, 0)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' The same range goes to all eight X boxes; SetYPos does the same for the eight Y boxes, so
    ''' every box of one axis always shares one range.
    ''' </summary>
    Private Sub SetXPos(Max As Double, Min As Double)
        XL1.MaxNum = Max
        XL1.MinNum = Min
        XL2.MaxNum = Max
        XL2.MinNum = Min
        XR1.MaxNum = Max
        XR1.MinNum = Min
        XR2.MaxNum = Max
        XR2.MinNum = Min
        XU1.MaxNum = Max
        XU1.MinNum = Min
        XU2.MaxNum = Max
        XU2.MinNum = Min
        XD1.MaxNum = Max
        XD1.MinNum = Min
        XD2.MaxNum = Max
        XD2.MinNum = Min
    End Sub

    Private Sub SetYPos(Max As Double, Min As Double)
        YL1.MaxNum = Max
        YL1.MinNum = Min
        YL2.MaxNum = Max
        YL2.MinNum = Min
        YR1.MaxNum = Max
        YR1.MinNum = Min
        YR2.MaxNum = Max
        YR2.MinNum = Min
        YU1.MaxNum = Max
        YU1.MinNum = Min
        YU2.MaxNum = Max
        YU2.MinNum = Min
        YD1.MaxNum = Max
        YD1.MinNum = Min
        YD2.MaxNum = Max
        YD2.MinNum = Min

    End Sub


    ''' <summary>
    ''' Rebuilds the preview on a new bitmap the size of PictureBox1 whenever a size, strip or XL2
    ''' value changes.
    ''' </summary>
    Private Sub PlcNumInput_TextChanged(sender As Object, e As EventArgs) Handles PlcNumInput1.TextChanged, PlcNumInput2.TextChanged, PlcNumInput4.TextChanged, PlcNumInput5.TextChanged, PlcNumInput6.TextChanged, PlcNumInput7.TextChanged, XL2.TextChanged
        Dim Scale As Double
        Dim Bitmap As New Bitmap(PictureBox1.Width, PictureBox1.Height)
        ' The smaller of the two ratios is used so the whole panel fits. For example, a 400x300
        ' box and a 1000x500 panel give ratios 0.4 and 0.6, so Scale is 0.4.
        If PictureBox1.Width / Panle.Width <= PictureBox1.Height / Panle.Length Then
            Scale = PictureBox1.Width / Panle.Width
        Else
            Scale = PictureBox1.Height / Panle.Length
        End If

        Dim Pos As PointF

        Select Case True
            Case LRCenPos_EN And UDCenPos_EN
                CenPos.X = Panle.Width / 2
                CenPos.Y = Panle.Length / 2
            Case Not LRCenPos_EN And UDCenPos_EN
                CenPos.X = 0
                CenPos.Y = Panle.Length / 2
            Case LRCenPos_EN And Not UDCenPos_EN
                CenPos.X = Panle.Width / 2
                If UDNegative_EN Then
                    CenPos.Y = Panle.Length
                Else
                    CenPos.Y = 0
                End If
            Case Else
                CenPos.X = 0
                If UDNegative_EN Then
                    CenPos.Y = Panle.Length
                Else
                    CenPos.Y = 0
                End If
        End Select

        ' Pos is the margin in panel units that centres the panel. In the example above, Y is
        ' (300/0.4 - 500)/2 = 125, which becomes 50 pixels after scaling.
        Pos.X = (PictureBox1.Width / Scale - Panle.Width) / 2
        Pos.Y = (PictureBox1.Height / Scale - Panle.Length) / 2

        Draw_MK(Scale, Pos, Bitmap)

        ' The new image is assigned before the old one is disposed, so the box never shows a
        ' disposed image and earlier bitmaps do not pile up.
        Dim OldImage As Image = PictureBox1.Image
        PictureBox1.Image = Bitmap
        If OldImage IsNot Nothing Then OldImage.Dispose()
    End Sub


    ''' <summary>
    ''' Paints the panel black, then paints green strips of thickness ITO_U, ITO_L, ITO_D and ITO_R
    ''' along its top, left, bottom and right edges. Coordinates are rounded to whole pixels when
    ''' they are stored in the Integer Rectangle.
    ''' </summary>
    Private Sub Draw_MK(scale As Double, Pos As PointF, ByRef Bitmap As Bitmap)
        Dim Rect As Rectangle
        Rect.X = Pos.X * scale
        Rect.Y = Pos.Y * scale
        Rect.Width = Panle.Width * scale
        Rect.Height = Panle.Length * scale

        Using myBrush As SolidBrush = New SolidBrush(Color.Black)
            Using g As Graphics = Graphics.FromImage(Bitmap)
                g.FillRectangle(myBrush, Rect)
            End Using
        End Using

        Rect.X = Pos.X * scale
        Rect.Y = Pos.Y * scale
        Rect.Width = Panle.Width * scale
        Rect.Height = Panle.ITO_U * scale
        ' A strip with positive thickness that scales to under one pixel would round to nothing,
        ' so it is widened to one pixel to stay visible. A zero strip is left as it is.
        If (Rect.Width < 1) And (Panle.ITO_U > 0) Then
            Rect.Width = 1
        End If
        If (Rect.Height < 1) And (Panle.ITO_U > 0) Then
            Rect.Height = 1
        End If

        Using myBrush As SolidBrush = New SolidBrush(Color.Green)
            Using g As Graphics = Graphics.FromImage(Bitmap)
                g.FillRectangle(myBrush, Rect)
            End Using
        End Using

        Rect.X = Pos.X * scale
        Rect.Y = Pos.Y * scale
        Rect.Width = Panle.ITO_L * scale
        Rect.Height = Panle.Length * scale
        If (Rect.Width < 1) And (Panle.ITO_L > 0) Then
            Rect.Width = 1
        End If
        If (Rect.Height < 1) And (Panle.ITO_L > 0) Then
            Rect.Height = 1
        End If

        Using myBrush As SolidBrush = New SolidBrush(Color.Green)
            Using g As Graphics = Graphics.FromImage(Bitmap)
                g.FillRectangle(myBrush, Rect)
            End Using
        End Using

        Rect.X = Pos.X * scale
        ' The bottom strip starts at Length - ITO_D so that it ends on the panel's lower edge. For
        ' example, Length 500 and ITO_D 20 start it at 480.
        Rect.Y = (Pos.Y + Panle.Length - Panle.ITO_D) * scale
        Rect.Width = Panle.Width * scale
        Rect.Height = Panle.ITO_D * scale
        If (Rect.Width < 1) And (Panle.ITO_D > 0) Then
            Rect.Width = 1
        End If
        If (Rect.Height < 1) And (Panle.ITO_D > 0) Then
            Rect.Height = 1
        End If

        Using myBrush As SolidBrush = New SolidBrush(Color.Green)
            Using g As Graphics = Graphics.FromImage(Bitmap)
                g.FillRectangle(myBrush, Rect)
            End Using
        End Using

        ' The right strip is placed the same way, starting ITO_R before the right edge.
        Rect.X = (Pos.X + Panle.Width - Panle.ITO_R) * scale
        Rect.Y = Pos.Y * scale
        Rect.Width = Panle.ITO_R * scale
        Rect.Height = Panle.Length * scale
        If (Rect.Width < 1) And (Panle.ITO_R > 0) Then
            Rect.Width = 1
        End If
        If (Rect.Height < 1) And (Panle.ITO_R > 0) Then
            Rect.Height = 1
        End If

        Using myBrush As SolidBrush = New SolidBrush(Color.Green)
            Using g As Graphics = Graphics.FromImage(Bitmap)
                g.FillRectangle(myBrush, Rect)
            End Using
        End Using
    End Sub

    Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click
        Try
            ' Opens the fixed image file with its associated program, resolving the name against
            ' the current working directory. Any failure is caught and reported in an error
            ' message box.
            Process.Start("图示.jpg")

        Catch ex As System.Exception
            MessageBox.Show("没找到图片......", "错误",
    MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub
End Class
End Namespace
