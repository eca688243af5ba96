' Builds a preview of a panel and keeps four coordinate inputs (X1, Y1, X2, Y2) within ranges set
' by the origin flags LRCenPos_EN, UDCenPos_EN and UDNegative_EN. PlcNumInput1 and PlcNumInput2
' get their upper limits from Max_L and Max_W when the form loads. Each edit to a watched input
' draws a fresh bitmap sized from Panle, with green edge strips from its ITO_ margins, and swaps
' it into PictureBox1. Load and every edit read the public flags, so flag changes take effect from
' the next event.
Namespace GALVANO
Public Class BKForm3
    Inherits PLCForm
    ''' <summary>
    ''' Together with UDCenPos_EN this picks one of four origins: X centred or 0, and Y centred or,
    ''' when not centred, 0 or Panle.Length depending on UDNegative_EN.
    ''' </summary>
    Public LRCenPos_EN As Boolean = True
    Public UDCenPos_EN As Boolean
    Public UDNegative_EN As Boolean
    ''' <summary>
    ''' Origin in panel units, filled from the flags on load and again on every redraw.
    ''' </summary>
    Private CenPos As XYPosition
    ''' <summary>
    ''' Upper limits given to PlcNumInput1 and PlcNumInput2 only in the Load handler, so later
    ''' changes are not applied by this code.
    ''' </summary>
    Public Max_L As Double = 200
    Public Max_W As Double = 200

    Private Sub BKForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.PlcNumInput1.MaxNum = Max_L
        Me.PlcNumInput2.MaxNum = Max_W
        ' Select Case True runs the first Case whose condition is True, so the four Cases cover
        ' every combination of the two centring flags.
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
    Private Sub PlcNumInput1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PlcNumInput1.TextChanged, PlcNumInput2.TextChanged
        ' Recomputes the allowed ranges from Panle whenever either size input changes. Example:
        ' with Width 200 and LRCenPos_EN set, X1 and X2 accept -100 to 100; with it cleared they
        ' accept 0 to 200.
        Select Case True
            Case LRCenPos_EN And UDCenPos_EN
                Me.X1.MaxNum = Panle.Width / 2
                Me.X1.MinNum = -Panle.Width / 2
                Me.X2.MaxNum = Panle.Width / 2
                Me.X2.MinNum = -Panle.Width / 2
                Me.Y1.MaxNum = Panle.Length / 2
                Me.Y1.MinNum = -Panle.Length / 2
                Me.Y2.MaxNum = Panle.Length / 2
                Me.Y2.MinNum = -Panle.Length / 2
            Case Not LRCenPos_EN And UDCenPos_EN
                Me.X1.MaxNum = Panle.Width
                Me.X1.MinNum = 0
                Me.X2.MaxNum = Panle.Width
                Me.X2.MinNum = 0
                Me.Y1.MaxNum = Panle.Length / 2
                Me.Y1.MinNum = -Panle.Length / 2
                Me.Y2.MaxNum = Panle.Length / 2
                Me.Y2.MinNum = -Panle.Length / 2
            Case LRCenPos_EN And Not UDCenPos_EN
                Me.X1.MaxNum = Panle.Width / 2
                Me.X1.MinNum = -Panle.Width / 2
                Me.X2.MaxNum = Panle.Width / 2
                Me.X2.MinNum = -Panle.Width / 2
                ' With UDNegative_EN the Y range runs from -Length to 0, the mirror of the 0 to
                ' Length range used otherwise.
                If UDNegative_EN Then
                    Me.Y1.MaxNum = 0
                    Me.Y1.MinNum = -Panle.Length
                    Me.Y2.MaxNum = 0
                    Me.Y2.MinNum = -Panle.Length
                Else
                    Me.Y1.MaxNum = Panle.Length
                    Me.Y1.MinNum = 0
                    Me.Y2.MaxNum = Panle.Length
                    Me.Y2.MinNum = 0
                End If

            Case Else
                Me.X1.MaxNum = Panle.Width
                Me.X1.MinNum = 0
                Me.X2.MaxNum = Panle.Width
                Me.X2.MinNum = 0
                If UDNegative_EN Then
                    Me.Y1.MaxNum = 0
                    Me.Y1.MinNum = -Panle.Length
                    Me.Y2.MaxNum = 0
                    Me.Y2.MinNum = -Panle.Length
                Else
                    Me.Y1.MaxNum = Panle.Length
                    Me.Y1.MinNum = 0
                    Me.Y2.MaxNum = Panle.Length
                    Me.Y2.MinNum = 0
                End If
        End Select
    End Sub
    Private Sub PlcNumInput_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PlcNumInput1.TextChanged, PlcNumInput2.TextChanged, X1.TextChanged, Y1.TextChanged, X2.TextChanged, Y2.TextChanged, PlcNumInput4.TextChanged, PlcNumInput5.TextChanged, PlcNumInput6.TextChanged, PlcNumInput7.TextChanged
        Dim Scale As Double
        ' A new bitmap is made on every edit; the previous image is disposed after the swap below.
        Dim Bitmap1 As New Bitmap(Me.PictureBox1.Width, Me.PictureBox1.Height)
        ' Takes the smaller pixels-per-unit ratio so the whole panel fits in both directions.
        ' Example: a 400 by 300 box and a 200 by 100 panel give ratios 2 and 3, so Scale is 2.
        If Me.PictureBox1.Width / Panle.Width <= Me.PictureBox1.Height / Panle.Length Then
            Scale = Me.PictureBox1.Width / Panle.Width
        Else
            Scale = Me.PictureBox1.Height / Panle.Length
        End If
        Dim Windos As New PointF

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
        ' The offsets are in panel units and centre the panel in the spare space. In the example
        ' the box holds 200 by 150 units, so Windos is (0, 25), which Draw_MK scales to a 50 pixel
        ' gap above the panel.
        Windos.X = (Me.PictureBox1.Width / Scale - Panle.Width) / 2
        Windos.Y = (Me.PictureBox1.Height / Scale - Panle.Length) / 2
        Draw_MK(Scale, Windos, Bitmap1)
        ' The new image is assigned before the old one is disposed, so the PictureBox never holds
        ' a disposed image.
        Dim OldImage As Image = Me.PictureBox1.Image
        Me.PictureBox1.Image = Bitmap1
        If OldImage IsNot Nothing Then OldImage.Dispose()
    End Sub
    Private Sub Draw_MK(ByVal scale As Double, ByVal Pos As PointF, ByRef Bitmap As Bitmap)
        Dim Rect As New Rectangle                   '当前矩形位置和大小
        ' Rectangle fields are Integer, so each Double product is rounded by the implicit
        ' conversion.
        Rect.X = Pos.X * scale
        Rect.Y = Pos.Y * scale
        Rect.Width = Panle.Width * scale
        Rect.Height = Panle.Length * scale

        ' The whole panel is filled black first, so the green strips painted after it stay on top.
        Using SolidBrush As New SolidBrush(Color.Black)
            Using Graphics As Graphics = Graphics.FromImage(Bitmap)
                Graphics.FillRectangle(SolidBrush, Rect)
            End Using
        End Using


        Rect.X = Pos.X * scale
        Rect.Y = Pos.Y * scale
        Rect.Width = Panle.Width * scale
        ' Top strip, ITO_U units tall, across the full width.
        Rect.Height = Panle.ITO_U * scale
        ' A margin above zero that rounds to less than one pixel is widened to one pixel so it
        ' stays visible. A zero margin leaves the size at zero, so that strip paints nothing.
        If Rect.Width < 1 And Panle.ITO_U > 0 Then Rect.Width = 1
        If Rect.Height < 1 And Panle.ITO_U > 0 Then Rect.Height = 1
        Using SolidBrush As New SolidBrush(Color.Green)
            Using Graphics As Graphics = Graphics.FromImage(Bitmap)
                Graphics.FillRectangle(SolidBrush, Rect)
            End Using
        End Using

        Rect.X = Pos.X * scale
        Rect.Y = Pos.Y * scale
        ' Left strip, ITO_L units wide, down the full length.
        Rect.Width = Panle.ITO_L * scale
        Rect.Height = Panle.Length * scale
        If Rect.Width < 1 And Panle.ITO_L > 0 Then Rect.Width = 1
        If Rect.Height < 1 And Panle.ITO_L > 0 Then Rect.Height = 1
        Using SolidBrush As New SolidBrush(Color.Green)
            Using Graphics As Graphics = Graphics.FromImage(Bitmap)
                Graphics.FillRectangle(SolidBrush, Rect)
            End Using
        End Using

        Rect.X = Pos.X * scale
        ' The bottom strip is anchored to the lower edge by starting ITO_D units above Pos.Y plus
        ' Length.
        Rect.Y = (Pos.Y + Panle.Length - Panle.ITO_D) * scale
        Rect.Width = Panle.Width * scale
        Rect.Height = Panle.ITO_D * scale
        If Rect.Width < 1 And Panle.ITO_D > 0 Then Rect.Width = 1
        If Rect.Height < 1 And Panle.ITO_D > 0 Then Rect.Height = 1
        Using SolidBrush As New SolidBrush(Color.Green)
            Using Graphics As Graphics = Graphics.FromImage(Bitmap)
                Graphics.FillRectangle(SolidBrush, Rect)
            End Using
        End Using


        ' The right strip is anchored to the right edge by starting ITO_R units left of Pos.X plus
        ' Width.
        Rect.X = (Pos.X + Panle.Width - Panle.ITO_R) * scale
        Rect.Y = Pos.Y * scale
        Rect.Width = Panle.ITO_R * scale
        Rect.Height = Panle.Length * scale
        If Rect.Width < 1 And Panle.ITO_R > 0 Then Rect.Width = 1
        If Rect.Height < 1 And Panle.ITO_R > 0 Then Rect.Height = 1
        Using SolidBrush As New SolidBrush(Color.Green)
            Using Graphics As Graphics = Graphics.FromImage(Bitmap)
                Graphics.FillRectangle(SolidBrush, Rect)
            End Using
        End Using


    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.MouseClick
        Try
            ' Opens the image with the shell's default handler. The relative name resolves against
            ' the current working directory, and any exception shows the not-found message.
            Process.Start("图示.jpg")
        Catch ex As Exception
            MessageBox.Show("没找到图片......", "错误", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
End Class
End Namespace
