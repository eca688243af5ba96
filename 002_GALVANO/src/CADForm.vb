' Loads a DXF drawing through XT_CADTranslateDll, shows its contours on a black bitmap in
' PictureBox1, and turns the visible curves into motion commands in Result. Opening a file runs
' GetDrawing, then CombHeadTrail with the join distance, then ExtractContinueDrawings, which fills
' Drawing. StartSelected and OrderSelected hold one entry per contour of Drawing, and DrawMain and
' the import both read them by contour index. DrawScale fits the view, DrawMain renders it, and
' mouse, wheel and control handlers pan, zoom, filter pens and pick each contour's start curve and
' direction. Lod stays False while controls are set from code, so their change handlers neither
' redraw nor write to the INI file during loading. Settings live in section
' "CADForm-CADInformation" & Num of AInfoPath.ini.
Imports System.IO.Ports
Imports System.Math
Namespace GALVANO
Public Class CADForm
    ''' <summary>
    ''' Output of CombHeadTrail. Its nCount is shown as the segment count, and
    ''' ExtractContinueDrawings splits it into Drawing.
    ''' </summary>
    Dim pDrawing As New XT_CADTranslateDll.tXT_CADTranslateDll_Drawing
    ''' <summary>
    ''' Drawing as returned by GetDrawing. It is never modified, so a new join distance or direction
    ''' can always be recomputed from it.
    ''' </summary>
    Dim pDrawing1 As New XT_CADTranslateDll.tXT_CADTranslateDll_Drawing
    ''' <summary>
    ''' Contours shown and exported. It stays Nothing until a file opens, which is why DrawScale and
    ''' DrawMain test it before use.
    ''' </summary>
    Dim Drawing() As XT_CADTranslateDll.tXT_CADTranslateDll_Drawing
    ''' <summary>
    ''' For each contour, the index of the curve that export starts from. It must hold one entry per
    ''' element of Drawing, because DrawMain reads StartSelected(i) for every contour.
    ''' </summary>
    Private StartSelected As New Collections.Generic.List(Of Integer)
    ''' <summary>
    ''' For each contour, the direction choice from ComboBox3. A value of 1 also reverses the order
    ''' of the contour's curves.
    ''' </summary>
    Private OrderSelected As New Collections.Generic.List(Of Integer)
    ''' <summary>
    ''' Selects the INI section. Load reads it, so it has to be set before the form is shown.
    ''' </summary>
    Public Num As Integer = 0
    ''' <summary>
    ''' Commands built by the import button, in execution order. The import clears it and fills it
    ''' again each time.
    ''' </summary>
    Public Result As New Collections.Generic.List(Of Object)
    Public WaitPos As Double
    Dim Image As Image
    ''' <summary>
    ''' Bitmap currently shown in PictureBox1. DrawMain owns it and disposes it before it makes the
    ''' next one.
    ''' </summary>
    Dim Bitmap As Bitmap
    ''' <summary>
    ''' True while the left button is held on the picture, so mouse moves pan only during a drag.
    ''' </summary>
    Private MouseD As Boolean
    ''' <summary>
    ''' Offsets at the moment the drag began. Pan positions are measured from these, not added step
    ''' by step.
    ''' </summary>
    Private ImagePos As PointF
    Private MousePos As PointF
    ''' <summary>
    ''' Size of the rendered bitmap in pixels. Load and Resize recompute it, with the width capped
    ''' at 1920.
    ''' </summary>
    Private ImageWidth As Integer = 1000
    Private ImageHeight As Integer = 1000
    Private FileSelect As Integer
    ''' <summary>
    ''' Gate for change handlers. It starts False, so values set in Load cause no redraw or INI
    ''' write.
    ''' </summary>
    Dim Lod As Boolean
    ''' <summary>
    ''' Each setting is read in its own Try. A missing or unreadable key falls back to a default
    ''' (Red on, every other colour off, origin 0), and that default is written back so the key
    ''' exists from then on.
    ''' </summary>
    Private Sub CADForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' GetINI is given "" as the default, so on first run CDbl("") throws and the Catch
            ' stores 0.
            Origin_X.Value = CDbl(GetINI("CADForm-CADInformation" & Num, "Origin_X", "", AppDataPath & "\AInfoPath.ini")) '载入INI参数
        Catch ex As Exception
            Origin_X.Value = 0
            SetINI("CADForm-CADInformation" & Num, "Origin_X", Origin_X.Value, AppDataPath & "\AInfoPath.ini")
        End Try
        Try
            Origin_Y.Value = CDbl(GetINI("CADForm-CADInformation" & Num, "Origin_Y", "", AppDataPath & "\AInfoPath.ini")) '载入INI参数
        Catch ex As Exception
            Origin_Y.Value = 0
            SetINI("CADForm-CADInformation" & Num, "Origin_Y", Origin_Y.Value, AppDataPath & "\AInfoPath.ini")
        End Try
        Try
            ' The string is converted to Boolean. "True" and "False" load normally, while an empty
            ' or non-boolean value throws and goes to the Catch.
            Red.Checked = GetINI("CADForm-CADInformation" & Num, "红", "", AppDataPath & "\AInfoPath.ini") '载入INI参数
        Catch ex As Exception
            Red.Checked = True
            SetINI("CADForm-CADInformation" & Num, "红", Red.Checked.ToString, AppDataPath & "\AInfoPath.ini")
        End Try
        Try
            Yellow.Checked = GetINI("CADForm-CADInformation" & Num, "黄", "", AppDataPath & "\AInfoPath.ini") '载入INI参数
        Catch ex As Exception
            Yellow.Checked = False
            SetINI("CADForm-CADInformation" & Num, "黄", Yellow.Checked.ToString, AppDataPath & "\AInfoPath.ini")
        End Try
        Try
            Green.Checked = GetINI("CADForm-CADInformation" & Num, "绿", "", AppDataPath & "\AInfoPath.ini") '载入INI参数
        Catch ex As Exception
            Green.Checked = False
            SetINI("CADForm-CADInformation" & Num, "绿", Green.Checked.ToString, AppDataPath & "\AInfoPath.ini")
        End Try
        Try
            Cyan.Checked = GetINI("CADForm-CADInformation" & Num, "青", "", AppDataPath & "\AInfoPath.ini") '载入INI参数
        Catch ex As Exception
            Cyan.Checked = False
            SetINI("CADForm-CADInformation" & Num, "青", Cyan.Checked.ToString, AppDataPath & "\AInfoPath.ini")
        End Try
        Try
            Blue.Checked = GetINI("CADForm-CADInformation" & Num, "蓝", "", AppDataPath & "\AInfoPath.ini") '载入INI参数
        Catch ex As Exception
            Blue.Checked = False
            SetINI("CADForm-CADInformation" & Num, "蓝", Blue.Checked.ToString, AppDataPath & "\AInfoPath.ini")
        End Try
        Try
            Magenta.Checked = GetINI("CADForm-CADInformation" & Num, "紫红", "", AppDataPath & "\AInfoPath.ini") '载入INI参数
        Catch ex As Exception
            Magenta.Checked = False
            SetINI("CADForm-CADInformation" & Num, "紫红", Magenta.Checked.ToString, AppDataPath & "\AInfoPath.ini")
        End Try
        Try
            White.Checked = GetINI("CADForm-CADInformation" & Num, "白", "", AppDataPath & "\AInfoPath.ini") '载入INI参数
        Catch ex As Exception
            White.Checked = False
            SetINI("CADForm-CADInformation" & Num, "白", White.Checked.ToString, AppDataPath & "\AInfoPath.ini")
        End Try
        Try
            Brown.Checked = GetINI("CADForm-CADInformation" & Num, "褐", "", AppDataPath & "\AInfoPath.ini") '载入INI参数
        Catch ex As Exception
            Brown.Checked = False
            SetINI("CADForm-CADInformation" & Num, "褐", Brown.Checked.ToString, AppDataPath & "\AInfoPath.ini")
        End Try
        ' Keeps the aspect ratio when capping the width. For example, a 2400 x 1200 box gives a
        ' 1920 x 960 bitmap.
        If PictureBox1.Width > 1920 Then
            ImageWidth = 1920
            ImageHeight = CInt(1920 * PictureBox1.Height / PictureBox1.Width)
        Else
            ImageWidth = PictureBox1.Width
            ImageHeight = PictureBox1.Height
        End If
        ' Visible area in drawing units is the pixel size minus the 10 px frame margin, divided by
        ' ImageScale in pixels per unit. For example, width 1010 at scale 2 gives 500. Both
        ' language branches produce the same text.
        Select Case SysLanguage
            Case LanguageEnum.英文
                显示区域.Text = "显示区域：​     " & Convert.ToInt32((PictureBox1.Width - 10) / ImageScale.Value) & " * " & Convert.ToInt32((PictureBox1.Height - 10) / ImageScale.Value) & " mm "
            Case Else
                显示区域.Text = "显示区域：​     " & Convert.ToInt32((PictureBox1.Width - 10) / ImageScale.Value) & " * " & Convert.ToInt32((PictureBox1.Height - 10) / ImageScale.Value) & " mm "
        End Select
        ' Drawing is still Nothing here, so this shows only the background and frame. Lod is set
        ' afterward, so later control changes redraw.
        PictureBox1.Image = DrawMain()
        Lod = True
    End Sub
    ''' <summary>
    ''' Fits the view to the visible geometry. It centres the bounding box of the points whose pens
    ''' are checked and sets the scale so that the box fills 80% of the bitmap along its tighter
    ''' axis. It does not redraw; callers call DrawMain afterward.
    ''' </summary>
    Private Sub DrawScale()
        Dim pfPos As PointF
        Dim Xmax As Double
        Dim Xmin As Double
        Dim Ymax As Double
        Dim Ymin As Double
        Dim First As Boolean
        If IsNothing(Drawing) Then
            Exit Sub
        ElseIf Drawing.Count = 0 Then
            Exit Sub
        End If
        ' Offset and scale are set from code below. With Lod off, their ValueChanged handlers do
        ' not each redraw mid-calculation.
        Lod = False
        ImageScale.Value = 1
        For i As Integer = 0 To Drawing.Count - 1
            For j As Integer = 0 To Drawing(i).pgCurve.Count - 1
                ' pgfPos is a flat X, Y, X, Y list, so Count \ 2 is the number of points. An odd
                ' trailing value is never read.
                For m As Integer = 0 To Drawing(i).pgCurve(j).pgfPos.Count \ 2 - 1
                    ' And binds tighter than Or, so each clause pairs one pen number with its
                    ' checkbox. Pens 1 to 8 map to the named colours, above 8 to other, and pens
                    ' of 0 or below never pass.
                    If Drawing(i).pgCurve(j).iPen = 1 And Red.Checked Or Drawing(i).pgCurve(j).iPen = 2 And Yellow.Checked Or Drawing(i).pgCurve(j).iPen = 3 And Green.Checked Or Drawing(i).pgCurve(j).iPen = 4 And Cyan.Checked Or Drawing(i).pgCurve(j).iPen = 5 And Blue.Checked Or Drawing(i).pgCurve(j).iPen = 6 And Magenta.Checked Or Drawing(i).pgCurve(j).iPen = 7 And White.Checked Or Drawing(i).pgCurve(j).iPen = 8 And Brown.Checked Or Drawing(i).pgCurve(j).iPen > 8 And other.Checked Then
                        pfPos.X = CSng(Drawing(i).pgCurve(j).pgfPos(m * 2 + 0))
                        pfPos.Y = CSng(Drawing(i).pgCurve(j).pgfPos(m * 2 + 1))
                        ' First stays False until the first visible point seeds all four extremes,
                        ' so the box is not pulled toward (0, 0).
                        If First Then
                            If pfPos.X > Xmax Then
                                Xmax = pfPos.X
                            End If
                            If pfPos.X < Xmin Then
                                Xmin = pfPos.X
                            End If
                            If pfPos.Y > Ymax Then
                                Ymax = pfPos.Y
                            End If
                            If pfPos.Y < Ymin Then
                                Ymin = pfPos.Y
                            End If
                        Else
                            Xmax = pfPos.X
                            Xmin = pfPos.X
                            Ymax = pfPos.Y
                            Ymin = pfPos.Y
                            First = True
                        End If
                    End If
                Next
            Next
        Next
        ' The negated centre is added to every coordinate, which moves the box centre to 0. For
        ' example, X from 10 to 50 gives an offset of -30.
        Offset_X.Value = -(Xmax + Xmin) / 2
        Offset_Y.Value = -(Ymax + Ymin) / 2
        ' Pixels per unit along each axis. The smaller of the two is used so both axes fit. For
        ' example, 1000 / 40 = 25 and 800 / 100 = 8, so the scale becomes 8 * 0.8 = 6.4.
        Dim Width As Double = (ImageWidth / (Xmax - Xmin))
        Dim Height As Double = (ImageHeight / (Ymax - Ymin))
        If Width > Height Then
            ImageScale.Value = (Height) * 0.8
        Else
            ImageScale.Value = (Width) * 0.8
        End If
        ' DrawScale always leaves Lod True when it finishes, even when its caller had set it
        ' False.
        Lod = True
    End Sub
    ''' <summary>
    ''' Renders one frame on a new bitmap and returns it for the caller to assign to PictureBox1.
    ''' The layers are a black fill, a green frame, each visible curve in its pen colour, a sky-blue
    ''' cross on each contour's start point, then a yellow origin cross.
    ''' </summary>
    Private Function DrawMain() As Bitmap
        Dim pfPos As PointF
        Dim TempList As New Collections.Generic.List(Of PointF)
        Dim tempList1 As New Collections.Generic.List(Of PointF)
        ' A new bitmap is created on every redraw. The previous one is released first.
        If Bitmap IsNot Nothing Then
            ' The bitmap is detached from the box before it is disposed, so the box never paints a
            ' disposed image.
            PictureBox1.Image = Nothing
            Bitmap.Dispose()
        End If
        Bitmap = New Bitmap(ImageWidth, ImageHeight)
        Dim rect As New Rectangle
        rect.X = 0
        rect.Y = 0
        rect.Width = ImageWidth
        rect.Height = ImageHeight
        Using sb As New SolidBrush(Color.Black)
            Using g As Graphics = Graphics.FromImage(Bitmap)
                g.FillRectangle(sb, rect)
            End Using
        End Using
        rect.X = 5
        rect.Y = 5
        ' DrawRectangle covers Width + 1 pixels. Starting at 5 with Width - 11, the frame ends at
        ' W - 6, which leaves the same 5 px margin on the right and bottom as on the left and top.
        rect.Width = ImageWidth - 11
        rect.Height = ImageHeight - 11
        Using sb As New Pen(Color.Green)
            Using g As Graphics = Graphics.FromImage(Bitmap)
                g.DrawRectangle(sb, rect)
            End Using
        End Using
        ' With no drawing loaded, only the background and frame are returned. The origin cross is
        ' not drawn in that case.
        If IsNothing(Drawing) Then
            Return Bitmap
        End If
        If Drawing.Count = 0 Then
            Return Bitmap
        End If
        For i As Integer = 0 To Drawing.Count - 1
            For j As Integer = 0 To Drawing(i).pgCurve.Count - 1
                For m As Integer = 0 To Drawing(i).pgCurve(j).pgfPos.Count \ 2 - 1
                    If Drawing(i).pgCurve(j).iPen = 1 And Red.Checked Or Drawing(i).pgCurve(j).iPen = 2 And Yellow.Checked Or Drawing(i).pgCurve(j).iPen = 3 And Green.Checked Or Drawing(i).pgCurve(j).iPen = 4 And Cyan.Checked Or Drawing(i).pgCurve(j).iPen = 5 And Blue.Checked Or Drawing(i).pgCurve(j).iPen = 6 And Magenta.Checked Or Drawing(i).pgCurve(j).iPen = 7 And White.Checked Or Drawing(i).pgCurve(j).iPen = 8 And Brown.Checked Or Drawing(i).pgCurve(j).iPen > 8 And other.Checked Then
                        ' Maps a drawing point to pixels: add the offset, scale it, and move it to
                        ' the bitmap centre. Y is subtracted because screen Y grows downward. For
                        ' example, x = 10, offset -30, scale 5 and W = 1000 give (-20) * 5 + 500 =
                        ' 400.
                        pfPos.X = (Drawing(i).pgCurve(j).pgfPos(m * 2 + 0) + Offset_X.Value) * ImageScale.Value + ImageWidth / 2
                        pfPos.Y = ImageHeight / 2 - (Drawing(i).pgCurve(j).pgfPos(m * 2 + 1) + Offset_Y.Value) * ImageScale.Value
                        TempList.Add(pfPos)
                        ' Points build up in TempList until the curve's last point is reached, and
                        ' then the whole curve is drawn. With tension 0, DrawCurve joins the
                        ' points with straight segments.
                        If m = Drawing(i).pgCurve(j).pgfPos.Count \ 2 - 1 Then
                            ' These cases repeat the visibility test above, so only the one that
                            ' passed picks the pen colour.
                            Select Case True
                                Case Drawing(i).pgCurve(j).iPen = 1 And Red.Checked
                                    Using sb As New Pen(Color.Red)
                                        Using g As Graphics = Graphics.FromImage(Bitmap)
                                            g.DrawCurve(sb, TempList.ToArray, 0)
                                        End Using
                                    End Using
                                Case Drawing(i).pgCurve(j).iPen = 2 And Yellow.Checked
                                    Using sb As New Pen(Color.Yellow)
                                        Using g As Graphics = Graphics.FromImage(Bitmap)
                                            g.DrawCurve(sb, TempList.ToArray, 0)
                                        End Using
                                    End Using
                                Case Drawing(i).pgCurve(j).iPen = 3 And Green.Checked
                                    Using sb As New Pen(Color.Green)
                                        Using g As Graphics = Graphics.FromImage(Bitmap)
                                            g.DrawCurve(sb, TempList.ToArray, 0)
                                        End Using
                                    End Using
                                Case Drawing(i).pgCurve(j).iPen = 4 And Cyan.Checked
                                    Using sb As New Pen(Color.Cyan)
                                        Using g As Graphics = Graphics.FromImage(Bitmap)
                                            g.DrawCurve(sb, TempList.ToArray, 0)
                                        End Using
                                    End Using
                                Case Drawing(i).pgCurve(j).iPen = 5 And Blue.Checked
                                    Using sb As New Pen(Color.Blue)
                                        Using g As Graphics = Graphics.FromImage(Bitmap)
                                            g.DrawCurve(sb, TempList.ToArray, 0)
                                        End Using
                                    End Using
                                Case Drawing(i).pgCurve(j).iPen = 6 And Magenta.Checked
                                    Using sb As New Pen(Color.Magenta)
                                        Using g As Graphics = Graphics.FromImage(Bitmap)
                                            g.DrawCurve(sb, TempList.ToArray, 0)
                                        End Using
                                    End Using
                                Case Drawing(i).pgCurve(j).iPen = 7 And White.Checked
                                    Using sb As New Pen(Color.White)
                                        Using g As Graphics = Graphics.FromImage(Bitmap)
                                            g.DrawCurve(sb, TempList.ToArray, 0)
                                        End Using
                                    End Using
                                Case Drawing(i).pgCurve(j).iPen = 8 And Brown.Checked
                                    Using sb As New Pen(Color.Brown)
                                        Using g As Graphics = Graphics.FromImage(Bitmap)
                                            g.DrawCurve(sb, TempList.ToArray, 0)
                                        End Using
                                    End Using
                                Case Drawing(i).pgCurve(j).iPen > 8 And other.Checked
                                    Using sb As New Pen(Color.Gray)
                                        Using g As Graphics = Graphics.FromImage(Bitmap)
                                            g.DrawCurve(sb, TempList.ToArray, 0)
                                        End Using
                                    End Using
                            End Select
                            ' The list is cleared so the next curve starts with no leftover
                            ' points.
                            TempList.Clear()
                        End If
                        ' Records the first point of the selected start curve of contour i. This
                        ' needs StartSelected to hold an entry for every contour.
                        If j = StartSelected(i) And m = 0 Then
                            tempList1.Add(pfPos)
                        End If
                    End If
                Next
            Next
        Next
        ' Start markers are drawn after every curve so they sit on top. Each arm extends 5 px
        ' either side of the point.
        For j As Integer = 0 To tempList1.Count - 1
            Using sb As New Pen(Color.SkyBlue)
                Using g As Graphics = Graphics.FromImage(Bitmap)
                    g.DrawLine(sb, tempList1(j).X - 5, tempList1(j).Y, tempList1(j).X + 5, tempList1(j).Y)
                    g.DrawLine(sb, tempList1(j).X, tempList1(j).Y - 5, tempList1(j).X, tempList1(j).Y + 5)
                End Using
            End Using
        Next

        ' The origin cross is placed at Origin times scale from the bitmap centre. It does not use
        ' Offset and does not flip Y, so panning does not move it, and a larger Origin_Y moves it
        ' down.
        Using sb As New Pen(Color.Yellow)
            Using g As Graphics = Graphics.FromImage(Bitmap)
                g.DrawLine(sb, CSng(Origin_X.Value * ImageScale.Value - 5 + ImageWidth / 2), CSng(Origin_Y.Value * ImageScale.Value + ImageHeight / 2), CSng(Origin_X.Value * ImageScale.Value + 5 + ImageWidth / 2), CSng(Origin_Y.Value * ImageScale.Value + ImageHeight / 2))
                g.DrawLine(sb, CSng(Origin_X.Value * ImageScale.Value + ImageWidth / 2), CSng(Origin_Y.Value * ImageScale.Value - 5 + ImageHeight / 2), CSng(Origin_X.Value * ImageScale.Value + ImageWidth / 2), CSng(Origin_Y.Value * ImageScale.Value + 5 + ImageHeight / 2))
            End Using
        End Using
        Return Bitmap
    End Function
    ''' <summary>
    ''' Runs on form resize despite its name. It applies the same size rule as Load, and redraws
    ''' only after loading has finished.
    ''' </summary>
    Private Sub MyNumericUpDown11_ValueChanged(sender As Object, e As EventArgs) Handles Me.Resize
        If PictureBox1.Width > 1920 Then
            ImageWidth = 1920
            ImageHeight = CInt(1920 * PictureBox1.Height / PictureBox1.Width)
        Else
            ImageWidth = PictureBox1.Width
            ImageHeight = PictureBox1.Height
        End If

        If Lod = True Then
            PictureBox1.Image = DrawMain()
            Select Case SysLanguage
                Case LanguageEnum.英文
                    显示区域.Text = "显示区域：​     " & Convert.ToInt32((PictureBox1.Width - 10) / ImageScale.Value) & " * " & Convert.ToInt32((PictureBox1.Height - 10) / ImageScale.Value) & " mm "
                Case Else
                    显示区域.Text = "显示区域：​     " & Convert.ToInt32((PictureBox1.Width - 10) / ImageScale.Value) & " * " & Convert.ToInt32((PictureBox1.Height - 10) / ImageScale.Value) & " mm "
            End Select
        End If
    End Sub
    ''' <summary>
    ''' The origin is the only view value saved on change. Offsets and scale are not written to the
    ''' INI file.
    ''' </summary>
    Private Sub Origin_X_ValueChanged(sender As Object, e As EventArgs) Handles Origin_X.ValueChanged
        If Lod = True Then
            PictureBox1.Image = DrawMain()
            SetINI("CADForm-CADInformation" & Num, "Origin_X", Origin_X.Value, AppDataPath & "\AInfoPath.ini")
        End If
    End Sub
    Private Sub Origin_Y_ValueChanged(sender As Object, e As EventArgs) Handles Origin_Y.ValueChanged
        If Lod = True Then
            PictureBox1.Image = DrawMain()
            SetINI("CADForm-CADInformation" & Num, "Origin_Y", Origin_Y.Value, AppDataPath & "\AInfoPath.ini")
        End If
    End Sub
    Private Sub Offset_X_ValueChanged(sender As Object, e As EventArgs) Handles Offset_X.ValueChanged
        If Lod = True Then
            PictureBox1.Image = DrawMain()
        End If
    End Sub
    Private Sub Offset_Y_ValueChanged(sender As Object, e As EventArgs) Handles Offset_Y.ValueChanged
        If Lod = True Then
            PictureBox1.Image = DrawMain()
        End If
    End Sub
    ''' <summary>
    ''' Zoom also updates the visible-area label, since that label depends on the scale.
    ''' </summary>
    Private Sub ImageScale_ValueChanged(sender As Object, e As EventArgs) Handles ImageScale.ValueChanged
        If Lod = True Then
            PictureBox1.Image = DrawMain()
            Select Case SysLanguage
                Case LanguageEnum.英文
                    显示区域.Text = "显示区域：​     " & Convert.ToInt32((PictureBox1.Width - 10) / ImageScale.Value) & " * " & Convert.ToInt32((PictureBox1.Height - 10) / ImageScale.Value) & " mm "
                Case Else
                    显示区域.Text = "显示区域：​     " & Convert.ToInt32((PictureBox1.Width - 10) / ImageScale.Value) & " * " & Convert.ToInt32((PictureBox1.Height - 10) / ImageScale.Value) & " mm "
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Each colour box redraws with the new filter and saves its state as "True" or "False", which
    ''' Load reads back. The seven handlers that follow work the same way for their own colours.
    ''' </summary>
    Private Sub Red_CheckedChanged(sender As Object, e As EventArgs) Handles Red.CheckedChanged
        If Lod = True Then
            PictureBox1.Image = DrawMain()
            SetINI("CADForm-CADInformation" & Num, "红", Red.Checked.ToString, AppDataPath & "\AInfoPath.ini")
        End If

    End Sub
    Private Sub Yellow_CheckedChanged(sender As Object, e As EventArgs) Handles Yellow.CheckedChanged
        If Lod = True Then
            PictureBox1.Image = DrawMain()
            SetINI("CADForm-CADInformation" & Num, "黄", Yellow.Checked.ToString, AppDataPath & "\AInfoPath.ini")
        End If

    End Sub
    Private Sub Green_CheckedChanged(sender As Object, e As EventArgs) Handles Green.CheckedChanged
        If Lod = True Then
            PictureBox1.Image = DrawMain()
            SetINI("CADForm-CADInformation" & Num, "绿", Green.Checked.ToString, AppDataPath & "\AInfoPath.ini")
        End If

    End Sub
    Private Sub Cyan_CheckedChanged(sender As Object, e As EventArgs) Handles Cyan.CheckedChanged
        If Lod = True Then
            PictureBox1.Image = DrawMain()
            SetINI("CADForm-CADInformation" & Num, "青", Cyan.Checked.ToString, AppDataPath & "\AInfoPath.ini")
        End If

    End Sub
    Private Sub Blue_CheckedChanged(sender As Object, e As EventArgs) Handles Blue.CheckedChanged
        If Lod = True Then
            PictureBox1.Image = DrawMain()
            SetINI("CADForm-CADInformation" & Num, "蓝", Blue.Checked.ToString, AppDataPath & "\AInfoPath.ini")
        End If
    End Sub
    Private Sub Magenta_CheckedChanged(sender As Object, e As EventArgs) Handles Magenta.CheckedChanged
        If Lod = True Then
            PictureBox1.Image = DrawMain()
            SetINI("CADForm-CADInformation" & Num, "紫红", Magenta.Checked.ToString, AppDataPath & "\AInfoPath.ini")
        End If
    End Sub
    Private Sub White_CheckedChanged(sender As Object, e As EventArgs) Handles White.CheckedChanged
        If Lod = True Then
            PictureBox1.Image = DrawMain()
            SetINI("CADForm-CADInformation" & Num, "白", White.Checked.ToString, AppDataPath & "\AInfoPath.ini")
        End If
    End Sub
    Private Sub Brown_CheckedChanged(sender As Object, e As EventArgs) Handles Brown.CheckedChanged
        If Lod = True Then
            PictureBox1.Image = DrawMain()
            SetINI("CADForm-CADInformation" & Num, "褐", Brown.Checked.ToString, AppDataPath & "\AInfoPath.ini")
        End If
    End Sub
    ''' <summary>
    ''' Pans by the pixel distance from the press point divided by the scale, added to the offsets
    ''' saved at press time. Y uses minus because screen Y is inverted. For example, at scale 5 a 50
    ''' px drag to the right adds 10 to Offset_X.
    ''' </summary>
    Private Sub PictureBox1_MouseMove(sender As Object, e As MouseEventArgs) Handles PictureBox1.MouseMove
        If e.Button = MouseButtons.Left And MouseD Then
            Offset_X.Value = ImagePos.X + (e.Location.X - MousePos.X) / ImageScale.Value
            Offset_Y.Value = ImagePos.Y - (e.Location.Y - MousePos.Y) / ImageScale.Value
            If Lod = True Then
                PictureBox1.Image = DrawMain()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saves the current offsets and the cursor position, so MouseMove can measure the drag from
    ''' this point.
    ''' </summary>
    Private Sub PictureBox1_MouseDown(sender As Object, e As MouseEventArgs) Handles PictureBox1.MouseDown
        If e.Button = MouseButtons.Left Then
            MouseD = True
            ImagePos.X = Offset_X.Value
            ImagePos.Y = Offset_Y.Value
            MousePos.X = e.Location.X
            MousePos.Y = e.Location.Y
        End If
    End Sub
    ''' <summary>
    ''' Ends the drag. MouseMove then ignores movement until the next left press.
    ''' </summary>
    Private Sub PictureBox1_MouseUp(sender As Object, e As MouseEventArgs) Handles PictureBox1.MouseUp
        If e.Button = MouseButtons.Left Then
            MouseD = False
            MousePos.X = 0
            MousePos.Y = 0
        End If
    End Sub
    ''' <summary>
    ''' Each wheel event zooms by a factor of 1.1 in or out, whatever the size of Delta. Any
    ''' exception raised here, such as the control rejecting the new value, is swallowed.
    ''' </summary>
    Private Sub Me_MouseWheel(sender As Object, e As MouseEventArgs) Handles Me.MouseWheel
        Try
            If e.Delta > 0 Then
                ImageScale.Value = ImageScale.Value * 1.1
            Else
                ImageScale.Value = ImageScale.Value / 1.1
            End If
            If Lod = True Then
                PictureBox1.Image = DrawMain()
            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Sub CADForm_MouseEnter(sender As Object, e As EventArgs) Handles Me.MouseEnter
        PictureBox1.Focus()
    End Sub

    ''' <summary>
    ''' Both language branches run the same load sequence. They differ only in the contour labels
    ''' and in the suffix of the segment-count text.
    ''' </summary>
    Private Sub 打开文件Button_Click(sender As Object, e As EventArgs) Handles 打开文件Button.Click
        Dim fd As New OpenFileDialog
        fd.InitialDirectory = "D:\"
        fd.Filter = "CAD文件(*.dxf*)|*.dxf*" '文件选择
        fd.FilterIndex = 1
        fd.RestoreDirectory = True
        If (fd.ShowDialog() = DialogResult.OK) Then
            Select Case SysLanguage
                Case Is <> LanguageEnum.英文
                    Try
                        ' Lod is off while the contour list and selections are rebuilt, so the
                        ' combo box handlers only fill boxes and do not redraw or recompute.
                        Lod = False
                        FileSelect = fd.FilterIndex
                        ' The library is set up before the first call, and the Finally block calls
                        ' DeInit whether or not loading succeeds.
                        XT_CADTranslateDll.Init()
                        System.Threading.Thread.Sleep(100)
                        ' The raw drawing is kept in pDrawing1, so later join-distance or
                        ' direction changes are recomputed from this original.
                        pDrawing1 = XT_CADTranslateDll.GetDrawing(fd.FileName)
                        pDrawing = XT_CADTranslateDll.CombHeadTrail(pDrawing1, CombDistance.Value)
                        Drawing = XT_CADTranslateDll.ExtractContinueDrawings(pDrawing)
                        ' Each contour starts with start curve 0 and order 0. This keeps both
                        ' lists the same length as Drawing.
                        StartSelected.Clear()
                        OrderSelected.Clear()
                        ComboBox1.Items.Clear()
                        If Drawing.Count > 0 Then
                            For i As Integer = 0 To Drawing.Count - 1
                                StartSelected.Add(0)
                                OrderSelected.Add(0)
                                ' Each label uses the pen of the contour's first curve. For
                                ' example, contour 2 with pen 3 gets "2 绿色 >>>>>".
                                Select Case Drawing(i).pgCurve(0).iPen
                                    Case 1
                                        ComboBox1.Items.Add(i & " 红色 " & ">>>>>")
                                    Case 2
                                        ComboBox1.Items.Add(i & " 黄色 " & ">>>>>")
                                    Case 3
                                        ComboBox1.Items.Add(i & " 绿色 " & ">>>>>")
                                    Case 4
                                        ComboBox1.Items.Add(i & " 青色 " & ">>>>>")
                                    Case 5
                                        ComboBox1.Items.Add(i & " 蓝色 " & ">>>>>")
                                    Case 6
                                        ComboBox1.Items.Add(i & " 紫红色 " & ">>>>>")
                                    Case 7
                                        ComboBox1.Items.Add(i & " 白色 （黑色）" & ">>>>>")
                                    Case 8
                                        ComboBox1.Items.Add(i & " 褐色 (土黄色) " & ">>>>>")
                                    Case Else
                                        ComboBox1.Items.Add(i & " 其他颜色 " & ">>>>>")
                                End Select
                            Next
                            ' This raises ComboBox1_SelectedIndexChanged, which fills the
                            ' start-curve box for contour 0 and restores its saved choices while
                            ' Lod is still off.
                            ComboBox1.SelectedIndex = 0
                        Else
                            ComboBox1.SelectedIndex = -1
                        End If

                        ' Fits, then draws. DrawScale turns Lod back on when it finishes; if there
                        ' are no contours it returns early and Lod stays off until Finally.
                        DrawScale()
                        PictureBox1.Image = DrawMain()
                        线段.Text = "线段数量：​" & pDrawing.nCount & "条"
                        Me.Text = "CAD图纸｜" & fd.FileName
                    Catch ex As Exception
                        MessageBox.Show("打开文件错误：" & ex.Message, "警告")
                    Finally
                        ' Handlers are re-enabled and the library released on both success and
                        ' failure.
                        Lod = True
                        XT_CADTranslateDll.DeInit()
                        fd.Dispose()

                    End Try
                Case Else
                    Try
                        Lod = False
                        FileSelect = fd.FilterIndex
                        XT_CADTranslateDll.Init()
                        System.Threading.Thread.Sleep(100)
                        pDrawing1 = XT_CADTranslateDll.GetDrawing(fd.FileName)
                        pDrawing = XT_CADTranslateDll.CombHeadTrail(pDrawing1, CombDistance.Value)
                        Drawing = XT_CADTranslateDll.ExtractContinueDrawings(pDrawing)
                        StartSelected.Clear()
                        OrderSelected.Clear()
                        ComboBox1.Items.Clear()
                        If Drawing.Count > 0 Then
                            For i As Integer = 0 To Drawing.Count - 1
                                StartSelected.Add(0)
                                OrderSelected.Add(0)
                                Select Case Drawing(i).pgCurve(0).iPen
                                    Case 1
                                        ComboBox1.Items.Add(i & " Red " & ">>>>>")
                                    Case 2
                                        ComboBox1.Items.Add(i & " Yellow " & ">>>>>")
                                    Case 3
                                        ComboBox1.Items.Add(i & " Green " & ">>>>>")
                                    Case 4
                                        ComboBox1.Items.Add(i & " Cyan " & ">>>>>")
                                    Case 5
                                        ComboBox1.Items.Add(i & " Blue " & ">>>>>")
                                    Case 6
                                        ComboBox1.Items.Add(i & " Magenta " & ">>>>>")
                                    Case 7
                                        ComboBox1.Items.Add(i & " White " & ">>>>>")
                                    Case 8
                                        ComboBox1.Items.Add(i & " Brown " & ">>>>>")
                                    Case Else
                                        ComboBox1.Items.Add(i & " 其他 " & ">>>>>")
                                End Select
                            Next
                            ComboBox1.SelectedIndex = 0
                        Else
                            ComboBox1.SelectedIndex = -1
                        End If

                        DrawScale()
                        PictureBox1.Image = DrawMain()
                        线段.Text = "线段数量：​" & pDrawing.nCount
                        Me.Text = "CAD图纸｜" & fd.FileName
                    Catch ex As Exception
                        MessageBox.Show("打开文件错误：" & ex.Message, "警告")
                    Finally
                        Lod = True
                        XT_CADTranslateDll.DeInit()
                        fd.Dispose()

                    End Try
            End Select

        End If
    End Sub
    ''' <summary>
    ''' Builds Result from the visible curves and closes the form. A second command list is produced
    ''' for each contour, starting from its selected start curve.
    ''' </summary>
    Private Sub 导入指令Button_Click(sender As Object, e As EventArgs) Handles 导入指令Button.Click
        Dim Signal As New List(Of XT_CADTranslateDll.tXT_CADTranslateDll_Curve)
        Dim DrawPoint As New List(Of XYPosition)
        Dim Pos As New XYZPosition
        Dim Att As New ABCPosition
        Dim Formula As DJ_End
        Dim CurvePos As New DJ_Curve
        CurvePos.Init()

        Select Case SysLanguage
            Case LanguageEnum.英文
                If IsNothing(Drawing) Then
                    MsgBox("不存在CAD文件", , "喷胶")
                    Exit Sub
                Else
                    ' MsgBox returns 2 for Cancel, which stays in the form, and 7 for No, which
                    ' closes it with Cancel. Only Yes continues.
                    Select Case MsgBox("是否确定导入指令？" & vbCrLf & "注意：本操作会丢弃之前已导入的指令。", vbYesNoCancel, "喷胶")
                        Case 2
                            Exit Sub
                        Case 7
                            Me.DialogResult = DialogResult.Cancel
                            Me.Close()
                            Exit Sub
                    End Select
                End If
            Case Else
                If IsNothing(Drawing) Then
                    MsgBox("不存在CAD文件", , "喷胶")
                    Exit Sub
                Else
                    Select Case MsgBox("是否确定导入指令？" & vbCrLf & "注意：本操作会丢弃之前已导入的指令。", vbYesNoCancel, "喷胶")
                        Case 2
                            Exit Sub
                        Case 7
                            Me.DialogResult = DialogResult.Cancel
                            Me.Close()
                            Exit Sub
                    End Select
                End If
        End Select
        ' A loaded file with no contours leaves the form open and Result untouched.
        If Drawing.Count = 0 Then
            Select Case SysLanguage
                Case LanguageEnum.英文
                    MsgBox("不存在CAD文件", , "喷胶")
                Case Else
                    MsgBox("不存在CAD文件", , "喷胶")
            End Select
            Exit Sub
        Else
            ' DialogResult is set to OK before the commands are built. The caller can read Result
            ' once the form closes.
            Me.DialogResult = DialogResult.OK
        End If
        Result.Clear()
        For i As Integer = 0 To Drawing.Count - 1
            Signal.Clear()
            ' Rotates the curve list so it begins at the chosen start curve and wraps around. For
            ' example, with 5 curves and start 2, the order is 2, 3, 4, 0, 1.
            If StartSelected(i) > 0 Then
                For j1 As Integer = StartSelected(i) To Drawing(i).nCount - 1
                    Signal.Add(Drawing(i).pgCurve(j1))
                Next
                For j1 As Integer = 0 To StartSelected(i) - 1
                    Signal.Add(Drawing(i).pgCurve(j1))
                Next
            Else
                For j1 As Integer = 0 To Drawing(i).nCount - 1
                    Signal.Add(Drawing(i).pgCurve(j1))
                Next
            End If
            ' Only curves whose pens are checked contribute points. Hidden curves produce no
            ' commands.
            For j As Integer = 0 To Signal.Count - 1 Step 1
                For k As Integer = 0 To Signal(j).nCount - 1
                    If Signal(j).iPen = 1 And Red.Checked Or Signal(j).iPen = 2 And Yellow.Checked Or Signal(j).iPen = 3 And Green.Checked Or Signal(j).iPen = 4 And Cyan.Checked Or Signal(j).iPen = 5 And Blue.Checked Or Signal(j).iPen = 6 And Magenta.Checked Or Signal(j).iPen = 7 And White.Checked Or Signal(j).iPen = 8 And Brown.Checked Or Signal(j).iPen > 8 And other.Checked Then
                        ' Machine coordinates are the drawing point plus the view offset minus the
                        ' origin. Y is negated after adding Origin_Y. For example, x = 10,
                        ' Offset_X = -30 and Origin_X = 5 give Pos.X = -25.
                        Pos.X = Signal(j).pgfPos(k * 2 + 0) + Offset_X.Value - Origin_X.Value
                        Pos.Y = -(Signal(j).pgfPos(k * 2 + 1) + Offset_Y.Value + Origin_Y.Value)
                        ' The cases are tested in order. The first point of a contour emits a move
                        ' and an open command, each curve's last point closes a DJ_Curve, and the
                        ' contour's final point also appends DJ_End. Middle points only extend the
                        ' current curve. Point 0 of any later curve matches no case and is not
                        ' added.
                        Select Case True
                            Case j = 0 And k = 0
                                '喷胶操作指令
                                '移动指令
                                Dim a1 As DJ_Start
                                a1.X = Pos.X
                                a1.Y = Pos.Y
                                a1.Z = 0
                                ' The move to the first point uses speed 300 and delay 50, and is
                                ' then followed by the open command with value 1.
                                a1.Speed = 300                      '速度
                                a1.Delay = 50
                                Result.Add(a1)
                                '开指令
                                Dim Move As DJ_Actuate
                                Move.Value = 1
                                Result.Add(Move)                    '添加开指令

                                CurvePos.Position.Add(Pos)          '添加到一段曲线
                                CurvePos.Attitude.Add(Att)  '添加喷胶头姿态
                            Case j = Signal.Count - 1 And k = Signal(j).nCount - 1   '添加最后一个坐标点
                                '喷胶操作指令
                                CurvePos.Position.Add(Pos)          '添加到一段曲线
                                CurvePos.Attitude.Add(Att)  '添加喷胶头姿态
                                '画曲线指令
                                CurvePos.Speed = 50
                                CurvePos.EndVel = 0
                                Result.Add(CurvePos)                       '添加画曲线指令
                                ' Init is called after the curve is added to Result, so the next
                                ' curve collects its points from empty.
                                CurvePos.Init()

                                Formula.Slow = 3                '减速值
                                Formula.Slow_L = 2                      '减速时间
                                Formula.Up_Delay = 0                 '抬起延时
                                Formula.WaitPos = 0                 '补头行程
                                Result.Add(Formula)              '添加结束工作流程指令
                            Case k = Signal(j).nCount - 1       '添加最后一个坐标点
                                '喷胶操作指令
                                CurvePos.Position.Add(Pos)          '添加到一段曲线
                                CurvePos.Attitude.Add(Att)  '添加喷胶头姿态
                                '画曲线指令
                                CurvePos.Speed = 50
                                CurvePos.EndVel = 0
                                Result.Add(CurvePos)                       '添加画曲线指令
                                CurvePos.Init()
                            Case k > 0
                                '喷胶操作指令
                                CurvePos.Position.Add(Pos)          '添加到一段曲线
                                CurvePos.Attitude.Add(Att)  '添加喷胶头姿态
                        End Select
                    End If
                Next
            Next
        Next
        ' Closes the form. Result now holds the commands for the caller to read.
        Me.Close()
    End Sub
    ''' <summary>
    ''' Shows the selected contour. It lists that contour's curve indices as start choices and
    ''' restores its saved start and direction. Setting those two boxes raises their own handlers.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        Select Case SysLanguage
            Case LanguageEnum.英文
                GroupBox2.Text = "第" & ComboBox1.SelectedIndex
            Case Else
                GroupBox2.Text = "第" & ComboBox1.SelectedIndex
        End Select
        ComboBox2.Items.Clear()
        For i As Integer = 0 To Drawing(ComboBox1.SelectedIndex).nCount - 1

            ComboBox2.Items.Add(i)
        Next
        ' StartSelected and OrderSelected use the same index as ComboBox1, so this restores the
        ' choices last made for this contour.
        ComboBox2.SelectedIndex = StartSelected.Item(ComboBox1.SelectedIndex)
        ComboBox3.SelectedIndex = OrderSelected.Item(ComboBox1.SelectedIndex)
    End Sub
    ''' <summary>
    ''' Saves the new start curve and redraws, so the sky-blue start cross moves to that curve.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox2.SelectedIndexChanged
        If Lod = True Then
            StartSelected(ComboBox1.SelectedIndex) = ComboBox2.SelectedIndex
            PictureBox1.Image = DrawMain()
        End If
    End Sub
    ''' <summary>
    ''' Runs for both a new direction and a new join distance. Each time it rebuilds the contours
    ''' from the raw pDrawing1, so direction is reapplied from scratch rather than toggled. Any
    ''' exception is swallowed, and the library is released in Finally.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox3.SelectedIndexChanged, CombDistance.ValueChanged
        Try
            XT_CADTranslateDll.Init()
            If Lod = True Then
                ' The direction is stored before the rebuild. If the contour count then changes,
                ' ResetContours sets this choice back to 0.
                OrderSelected(ComboBox1.SelectedIndex) = ComboBox3.SelectedIndex
                pDrawing = XT_CADTranslateDll.CombHeadTrail(pDrawing1, CombDistance.Value)
                Drawing = XT_CADTranslateDll.ExtractContinueDrawings(pDrawing)
                ' A new join distance can change the number of contours. The per-contour lists and
                ' the contour list are then rebuilt with default choices.
                Dim CountChanged As Boolean = Drawing.Count <> StartSelected.Count
                If CountChanged Then
                    ResetContours()
                End If
                ' Every curve gets ChangeDir with the contour's order. Order 1 also reverses the
                ' curve sequence, so curves A, B, C export as the changed C, B, A.
                For i As Integer = 0 To Drawing.Count - 1
                    For j As Integer = 0 To Drawing(i).pgCurve.Count - 1
                        Drawing(i).pgCurve(j) = XT_CADTranslateDll.ChangeDir(Drawing(i).pgCurve(j), OrderSelected(i))
                    Next
                    If OrderSelected(i) = 1 Then
                        Drawing(i).pgCurve = Drawing(i).pgCurve.Reverse.ToArray
                    End If
                Next
                PictureBox1.Image = DrawMain()
                ' After a reset, Lod is off while contour 0 is reselected. Without this, the
                ' ComboBox3 value set in that handler would re-enter this handler and rebuild the
                ' contours again.
                If CountChanged Then
                    Lod = False
                    If Drawing.Count > 0 Then
                        ComboBox1.SelectedIndex = 0
                    Else
                        ComboBox1.SelectedIndex = -1
                    End If
                    Lod = True
                End If
            End If
        Catch ex As Exception

        Finally
            XT_CADTranslateDll.DeInit()
        End Try


    End Sub
    ''' <summary>
    ''' Gives each contour start curve 0 and order 0, and builds its label from the pen of its first
    ''' curve. Names is indexed by pen number, and pens outside 1 to 8 use index 0, the "other"
    ''' label. For example, a contour with pen 9 is labelled as other.
    ''' </summary>
    Private Sub ResetContours()
        ' One zero entry per contour and a fresh label, as when a file is opened.
        Dim Names() As String = {" 其他颜色 ", " 红色 ", " 黄色 ", " 绿色 ", " 青色 ", " 蓝色 ", " 紫红色 ", " 白色 （黑色）", " 褐色 (土黄色) "}
        If SysLanguage = LanguageEnum.英文 Then
            Names = {" 其他 ", " Red ", " Yellow ", " Green ", " Cyan ", " Blue ", " Magenta ", " White ", " Brown "}
        End If
        StartSelected.Clear()
        OrderSelected.Clear()
        ComboBox1.Items.Clear()
        For i As Integer = 0 To Drawing.Count - 1
            StartSelected.Add(0)
            OrderSelected.Add(0)
            Dim Pen As Integer = CInt(Drawing(i).pgCurve(0).iPen)
            If Pen < 1 Or Pen > 8 Then
                Pen = 0
            End If
            ComboBox1.Items.Add(i & Names(Pen) & ">>>>>")
        Next
    End Sub
End Class
End Namespace
