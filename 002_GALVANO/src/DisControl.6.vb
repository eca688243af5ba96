' Renders a dispensing program into the 3D viewer as overlay points, lines, polylines and curves.
' DrawImage turns each row of DotTableDataGridView into a command object, then walks the objects
' in row order. While it walks, it carries the current position in pos, so each line, arc or curve
' starts where the previous command ended. Array blocks and sub calls are replayed by moving the
' loop index back, and ArrayX()/ArrayY()/ArrayZ() plus SubPosOffset are added to every coordinate.
' Contour objects in PointList, LineList, PolylineList and CurveList are reused from call to call
' and trimmed afterwards. DJ_Array, DJ_ArrayEnd and DJ_SubList are rebuilt on each run and emptied
' on exit.
Imports Garretor.App.WMX3
Imports Garretor.VisionCore
Imports Vision
Imports Media = System.Windows.Media

Namespace GALVANO
Partial Public Class DisControl
    Inherits UserControl
#Region "DrawDispensing绘制"
    ''' <summary>
    ''' 绘制
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DrawImage(viewer As View3D)
        ' Each counter is the next free slot in its reusable contour list (PointList, LineList,
        ' PolylineList, CurveList). After the walk it equals the number of slots used, and entries
        ' past it are removed.
        Dim PointX As Integer = 0 '点计数

        Dim LineX As Integer = 0 '直计数

        Dim PolylineX As Integer = 0 '连续直线计数

        Dim CurveX As Integer = 0 '曲线计数

        ' Passed to Conti_Checked and shown in Status when the check fails.
        Dim str As String = String.Empty

        ' Holds one command object per grid row, so an index here is also a row index and can be
        ' compared with SelectionPosition.
        Dim StrArray() As Object

        ' Current position: the end of the last drawn or moved-to command, used as the first point
        ' of the next line, polyline, arc or curve. Its A slot receives the command's B value, and
        ' that value later becomes the start point's A, with the start's B forced to 0.
        Dim pos As New XYZCAPosition

        Dim move As DJ_Move

        Dim tt As DJ_Start

        Dim line As DJ_Line

        Dim lines As DJ_Lines

        Dim glines As DJ_GroupLine

        Dim dot As DJ_Dot

        Dim apass As DJ_Arc_Pass

        Dim aC As DJ_Arc_Cen

        Dim curve As DJ_Curve

        Dim vis As DJ_Vision

        Dim AOI As DJ_AOI

        Dim Alt As DJ_Altimetry

        Dim Sub_Temp As DJ_Sub

        Dim ss As DJ_CallSub

        Dim contour As RectangleContour3D

        ' Scratch endpoints passed to LineExtend for group-line lead-ins and lead-outs, in program
        ' coordinates before any ArrayX()/SubPosOffset is added.
        Dim begin_dot As XYZPosition = New XYZPosition()
        Dim stop_dot As XYZPosition = New XYZPosition()
        ' Set by a DJ_Actuate with nonzero Value and cleared by DJ_End, DJ_Dot and DJ_GroupLine.
        ' While it is set, lines, polylines and curves that are not selected are drawn red instead
        ' of white.
        Dim end_dot As Boolean = False 'Lins限制标志

        ' Row index of the DJ_CallSub being served, or -1 when no call is pending; DJ_SubEnd uses
        ' it to resume after the call.
        Dim Sub_Back As Integer = -1
        ' Offset added to every coordinate while a sub body runs; set by DJ_CallSub and zeroed at
        ' the DJ_SubEnd that returns.
        Dim SubPosOffset As XYZPosition = New XYZPosition()
        ' These lists are filled by the DJ_Init row during this pass and cleared again in Finally,
        ' so none of their content carries over between calls.
        DJ_Array.Clear()
        DJ_ArrayEnd.Clear()
        DJ_SubList.Clear()

        Try

            ' Every overlay is removed first, so the reused contour objects below are added once
            ' per draw rather than piling up.
            viewer.Overlays.Default.Clear() '清除

            Dim tmp As XYZPosition

            Dim NumOfObject As Integer


            ' The panel stack is built only when there is no Model; when a Model exists it is
            ' added instead, after the program overlays.
            If Model Is Nothing Then
                If ShowObject Then

                    ' Half of the thickness left after the top and bottom layers, shared by the
                    ' two light-blue inner layers. Example: Thickness 1.1, UpThickness 0.3 and
                    ' DownThickness 0.5 give (1.1-0.3-0.5)/2 = 0.15.
                    Dim ITO_Thickness As Double = (Panle.Thickness - Panle.UpThickness - Panle.DownThickness) / 2
                    ' The transparent mode is removed before the children are rebuilt and added
                    ' back once every box is in place.
                    RemoveTransparentMode(PanleModel)
                    PanleModel.Children.Clear()
                    ' Top layer: the panel outline shifted by -jz and inset by the four ITO
                    ' margins, placed at Z = -UpThickness with height UpThickness.
                    contour = New RectangleContour3D(-jz.X + Panle.ITO_L, -jz.Y + Panle.ITO_U, -Panle.UpThickness, Panle.Width - Panle.ITO_L - Panle.ITO_R, Panle.Length - Panle.ITO_U - Panle.ITO_D, Panle.UpThickness)
                    contour.Fill = Media.Brushes.DarkGray
                    PanleModel.Children.Add(contour)
                    ' The inner layers exist only when the total thickness exceeds the top and
                    ' bottom layers. Each is inset a further 0.2 on every side, which is why 0.4
                    ' is taken from width and length.
                    If Panle.Thickness > Panle.DownThickness + Panle.UpThickness Then
                        contour = New RectangleContour3D(-jz.X + Panle.ITO_L + 0.2, -jz.Y + Panle.ITO_U + 0.2, -Panle.UpThickness - ITO_Thickness, Panle.Width - Panle.ITO_L - Panle.ITO_R - 0.4, Panle.Length - Panle.ITO_U - Panle.ITO_D - 0.4, ITO_Thickness)
                        contour.Fill = Media.Brushes.LightBlue
                        PanleModel.Children.Add(contour)
                    End If

                    ' IC blocks use their own coordinates without the -jz shift and sit at Z =
                    ' -IC_Height with that height; they are drawn only when IC_EN is set and
                    ' IC_Count is positive.
                    If IC_EN And Panle.IC_Count > 0 Then
                        For i As Integer = 0 To Panle.IC_Count - 1
                            contour = New RectangleContour3D(Panle.IC_X(i), Panle.IC_Y(i), -Panle.IC_Height(i), Panle.IC_Width(i), Panle.IC_Length(i), Panle.IC_Height(i))
                            contour.Fill = Media.Brushes.White
                            PanleModel.Children.Add(contour)
                        Next
                    End If

                    If FPC_EN And Panle.FPC_Count > 0 Then
                        For i As Integer = 0 To Panle.FPC_Count - 1
                            ' FPC strips are 0.1 thick at Z = -0.1, and the side decides in which
                            ' direction each strip grows from FPC_X/FPC_Y.
                            Select Case Panle.FPC_ITO(i)
                                Case Panle.ITO_PosType.ITO_Up
                                    ' Up side: the strip extends from the anchor toward negative Y
                                    ' by FPC_Length.
                                    contour = New RectangleContour3D(Panle.FPC_X(i), Panle.FPC_Y(i) - Panle.FPC_Length(i), -0.1, Panle.FPC_Width(i), Panle.FPC_Length(i), 0.1)
                                    contour.Fill = Media.Brushes.DarkOrange
                                    PanleModel.Children.Add(contour)
                                Case Panle.ITO_PosType.ITO_Down
                                    ' Down and Right sides start at the anchor and extend in the
                                    ' positive direction.
                                    contour = New RectangleContour3D(Panle.FPC_X(i), Panle.FPC_Y(i), -0.1, Panle.FPC_Width(i), Panle.FPC_Length(i), 0.1)
                                    contour.Fill = Media.Brushes.DarkOrange
                                    PanleModel.Children.Add(contour)
                                Case Panle.ITO_PosType.ITO_Left
                                    ' Left side: extends toward negative X, and FPC_Length is used
                                    ' as the X size, so length and width swap roles on the left
                                    ' and right sides.
                                    contour = New RectangleContour3D(Panle.FPC_X(i) - Panle.FPC_Length(i), Panle.FPC_Y(i), -0.1, Panle.FPC_Length(i), Panle.FPC_Width(i), 0.1)
                                    contour.Fill = Media.Brushes.DarkOrange
                                    PanleModel.Children.Add(contour)
                                Case Panle.ITO_PosType.ITO_Right
                                    contour = New RectangleContour3D(Panle.FPC_X(i), Panle.FPC_Y(i), -0.1, Panle.FPC_Length(i), Panle.FPC_Width(i), 0.1)
                                    contour.Fill = Media.Brushes.DarkOrange
                                    PanleModel.Children.Add(contour)
                            End Select
                        Next

                    End If

                    If Panle.Thickness > Panle.DownThickness + Panle.UpThickness Then
                        ' Second inner layer, placed at Z = DownThickness with height
                        ' ITO_Thickness and the same 0.2 inset.
                        contour = New RectangleContour3D(-jz.X + Panle.ITO_L + 0.2, -jz.Y + Panle.ITO_U + 0.2, Panle.DownThickness, Panle.Width - Panle.ITO_L - Panle.ITO_R - 0.4, Panle.Length - Panle.ITO_U - Panle.ITO_D - 0.4, ITO_Thickness)
                        contour.Fill = Media.Brushes.LightBlue
                        PanleModel.Children.Add(contour)
                    End If

                    ' Base layer: the full panel outline at Z = 0 with height DownThickness,
                    ' filled with grey at alpha 200 so it is partly transparent.
                    contour = New RectangleContour3D(-jz.X, -jz.Y, 0, Panle.Width, Panle.Length, Panle.DownThickness)
                    contour.Fill = New Media.SolidColorBrush(Media.Color.FromArgb(200, 100, 100, 100))
                    PanleModel.Children.Add(contour)
                    ' PanleModel is added to the viewer only after all its boxes exist.
                    AddTransparentMode(PanleModel)
                    viewer.Overlays.Default.AddVisual3D(PanleModel)

                End If

            End If

            '处理数据
            If Conti_Checked(False, str) Then
                ' Conti_Checked passed, so the status line reports success: in English for the
                ' English setting and in Japanese for every other language setting.
                Select Case Language.SysLanguage
                    Case Language.LanguageEnum.英文
                        Status.Text = "Compile OK."
                    Case Else
                        Status.Text = "コンパイルがOKです。"
                End Select

                ' One entry per grid row, parsed from column 1 by Dispensing.DJ_SetStr with Dis.
                ' Entries keep row order, and the index jumps below rely on it.
                ReDim StrArray(DotTableDataGridView.Rows.Count - 1)
                For i As Integer = 0 To DotTableDataGridView.Rows.Count - 1
                    StrArray(i) = Dispensing.DJ_SetStr(DotTableDataGridView.Rows(i).Cells(1).Value, Dis)
                Next



                ' The loop index is reassigned inside the body to replay arrays and sub bodies.
                ' Because Next adds 1 afterwards, setting i to N makes row N+1 run next.
                For i As Integer = 0 To StrArray.Length - 1
                    ' Select Case True with TypeOf runs the first matching command type; objects
                    ' of other types are passed over.
                    Select Case True
                        Case TypeOf StrArray(i) Is DJ_Init
                            ' The DJ_Init row indexes the whole program, scanning from row 1, so
                            ' row 0 is not scanned. This scan pairs each DJ_SubEnd with the most
                            ' recent DJ_Sub before it, records both rows, and stores a copy in
                            ' DJ_SubList.
                            For j As Integer = 1 To StrArray.Length - 1
                                Select Case True
                                    Case TypeOf StrArray(j) Is DJ_Sub
                                        Sub_Temp = CType(StrArray(j), DJ_Sub)
                                        Sub_Temp.PosNum = j
                                    Case TypeOf StrArray(j) Is DJ_SubEnd
                                        Sub_Temp.EndPosNum = j
                                        DJ_SubList.Add(New DJ_Sub(Sub_Temp))
                                End Select
                            Next

                            ' Records the row of every DJ_ArrayEnd so each DJ_Array can find its
                            ' end by Num.
                            For j As Integer = 1 To StrArray.Length - 1
                                If TypeOf StrArray(j) Is DJ_ArrayEnd Then
                                    Dim ATemp As DJ_ArrayEnd
                                    ATemp = CType(StrArray(j), DJ_ArrayEnd)
                                    ATemp.PosNum = j
                                    DJ_ArrayEnd.Add(ATemp)
                                End If
                            Next
                            For j As Integer = 1 To StrArray.Length - 1
                                If TypeOf StrArray(j) Is DJ_Array Then
                                    Dim ATemp As DJ_Array
                                    ATemp = CType(StrArray(j), DJ_Array)
                                    ' The first DJ_ArrayEnd with the same Num supplies EndPosNum;
                                    ' with no match, EndPosNum keeps its parsed value.
                                    If DJ_ArrayEnd.Count > 0 Then
                                        For k As Integer = 0 To DJ_ArrayEnd.Count - 1
                                            If DJ_ArrayEnd(k).Num = ATemp.Num Then
                                                ATemp.EndPosNum = DJ_ArrayEnd(k).PosNum
                                                Exit For
                                            End If
                                        Next
                                    End If
                                    ATemp.PosNum = j

                                    ' Counts become the last zero-based index, so the Array_X >=
                                    ' X_Count tests in DJ_ArrayEnd end a pass on the final cell.
                                    ' Example: X_Count 3 becomes 2, and Array_X then takes 0, 1
                                    ' and 2.
                                    ATemp.X_Count -= 1
                                    ATemp.Y_Count -= 1
                                    ATemp.Z_Count -= 1

                                    DJ_Array.Add(ATemp)
                                End If
                            Next
                        ' DJ_Move draws a white point at the target and makes it the current
                        ' position. It does not change end_dot and is not highlighted for the
                        ' selected row.
                        Case TypeOf StrArray(i) Is DJ_Move
                            ' A new PointContour3D is created only when the reusable list has no
                            ' slot at PointX yet.
                            If PointList.Count <= PointX Then
                                PointList.Add(New PointContour3D)
                            End If
                            move = CType(StrArray(i), DJ_Move)
                            ' Each coordinate is the program value plus ArrayX()/ArrayY()/ArrayZ()
                            ' and SubPosOffset, the same sum used by every drawing command below.
                            PointList(PointX).Point.X = move.X + ArrayX() + SubPosOffset.X
                            PointList(PointX).Point.Y = move.Y + ArrayY() + SubPosOffset.Y
                            PointList(PointX).Point.Z = move.Z + ArrayZ() + SubPosOffset.Z
                            PointList(PointX).Point.A = 0
                            PointList(PointX).Point.B = 0
                            PointList(PointX).Point.C = 0
                            PointList(PointX).Symbol = PointContour3D.PointSymbolType.Normal

                            viewer.Overlays.Default.AddPoint(PointList(PointX), Media.Brushes.White)
                            PointX += 1

                            pos.X = move.X + ArrayX() + SubPosOffset.X
                            pos.Y = move.Y + ArrayY() + SubPosOffset.Y
                            pos.Z = move.Z + ArrayZ() + SubPosOffset.Z
                            pos.A = move.B
                            pos.C = move.C

                        ' DJ_Start only sets the current position; nothing is drawn.
                        Case TypeOf StrArray(i) Is DJ_Start
                            tt = CType(StrArray(i), DJ_Start)
                            pos.X = tt.X + ArrayX() + SubPosOffset.X
                            pos.Y = tt.Y + ArrayY() + SubPosOffset.Y
                            pos.Z = tt.Z + ArrayZ() + SubPosOffset.Z
                            pos.A = tt.B
                            pos.C = tt.C
                        ' DJ_End draws nothing and only clears end_dot.
                        Case TypeOf StrArray(i) Is DJ_End
                            end_dot = False
                        Case TypeOf StrArray(i) Is DJ_Line
                            line = CType(StrArray(i), DJ_Line)
                            ' The constructor values matter only for a new slot, because all six
                            ' fields of both ends are written below anyway.
                            If LineList.Count <= LineX Then
                                LineList.Add(New LineContour3D(New PointContour3D(pos.X, pos.Y, pos.Z, pos.A, 0, pos.C), New PointContour3D(line.X + ArrayX() + SubPosOffset.X, line.Y + ArrayY() + SubPosOffset.Y, line.Z + ArrayZ() + SubPosOffset.Z, line.A, line.B, line.C)))
                            End If
                            ' Start is the current position with B forced to 0; End carries the
                            ' line's own attitude.
                            LineList(LineX).Start.Point.X = pos.X
                            LineList(LineX).Start.Point.Y = pos.Y
                            LineList(LineX).Start.Point.Z = pos.Z
                            LineList(LineX).Start.Point.A = pos.A
                            LineList(LineX).Start.Point.B = 0
                            LineList(LineX).Start.Point.C = pos.C
                            LineList(LineX).End.Point.X = line.X + ArrayX() + SubPosOffset.X
                            LineList(LineX).End.Point.Y = line.Y + ArrayY() + SubPosOffset.Y
                            LineList(LineX).End.Point.Z = line.Z + ArrayZ() + SubPosOffset.Z
                            LineList(LineX).End.Point.A = line.A
                            LineList(LineX).End.Point.B = line.B
                            LineList(LineX).End.Point.C = line.C
                            ' Colour rule shared by lines, polylines and arcs: green for the
                            ' selected grid row, otherwise red while end_dot is set, otherwise
                            ' white.
                            If i = SelectionPosition Then
                                viewer.Overlays.Default.AddLine(LineList(LineX), Media.Brushes.Green)
                            Else
                                If end_dot Then
                                    viewer.Overlays.Default.AddLine(LineList(LineX), Media.Brushes.Red)
                                Else
                                    viewer.Overlays.Default.AddLine(LineList(LineX), Media.Brushes.White)
                                End If
                            End If
                            ' The line's end becomes the next start, and its B value goes into
                            ' pos.A.
                            pos.X = LineList(LineX).End.Point.X
                            pos.Y = LineList(LineX).End.Point.Y
                            pos.Z = LineList(LineX).End.Point.Z
                            pos.A = LineList(LineX).End.Point.B
                            pos.C = LineList(LineX).End.Point.C
                            LineX += 1

                        Case TypeOf StrArray(i) Is DJ_Lines
                            ' The polyline's key points are rebuilt from scratch: the current
                            ' position first, then each Position with the Attitude at the same
                            ' index.
                            If PolylineList.Count <= PolylineX Then PolylineList.Add(New PolylineContour3D)
                            lines = CType(StrArray(i), DJ_Lines)
                            PolylineList(PolylineX).KeyPoints.Clear()
                            PolylineList(PolylineX).KeyPoints.Add(New PointContour3D(pos.X, pos.Y, pos.Z, pos.A, 0, pos.C))
                            For j As Integer = 0 To lines.Position.Count - 1
                                PolylineList(PolylineX).KeyPoints.Add(New PointContour3D(lines.Position(j).X + ArrayX() + SubPosOffset.X, lines.Position(j).Y + ArrayY() + SubPosOffset.Y, lines.Position(j).Z + ArrayZ() + SubPosOffset.Z, lines.Attitude(j).A, lines.Attitude(j).B, lines.Attitude(j).C))
                            Next
                            If i = SelectionPosition Then
                                viewer.Overlays.Default.AddPolyline(PolylineList(PolylineX), Media.Brushes.Green)
                            Else
                                If end_dot Then
                                    viewer.Overlays.Default.AddPolyline(PolylineList(PolylineX), Media.Brushes.Red)
                                Else
                                    viewer.Overlays.Default.AddPolyline(PolylineList(PolylineX), Media.Brushes.White)
                                End If
                            End If

                            PolylineX += 1

                            ' With no positions, the polyline holds only the start point and pos
                            ' is left unchanged.
                            If lines.Position.Count > 0 Then
                                pos.X = lines.Position(lines.Position.Count - 1).X + ArrayX() + SubPosOffset.X
                                pos.Y = lines.Position(lines.Position.Count - 1).Y + ArrayY() + SubPosOffset.Y
                                pos.Z = lines.Position(lines.Position.Count - 1).Z + ArrayZ() + SubPosOffset.Z
                                pos.A = lines.Attitude(lines.Position.Count - 1).B
                                pos.C = lines.Attitude(lines.Position.Count - 1).C
                            End If
                        Case TypeOf StrArray(i) Is DJ_GroupLine

                            ' DJ_GroupLine draws up to three segments, all with zeroed attitude:
                            ' an optional lead-in, the main START-to-END segment and an optional
                            ' lead-out. It does not start from pos.
                            glines = CType(StrArray(i), DJ_GroupLine)
                            '处理延伸
                            If Math.Abs(glines.Extend_F) > 0 Then
                                ' Math.Abs means a negative Extend_F also draws a lead-in. The
                                ' lead-in runs from the point LineExtend returns for (stop_dot,
                                ' begin_dot, Extend_F) to START, and it is always white.
                                If LineList.Count <= LineX Then LineList.Add(New LineContour3D())
                                begin_dot.X = glines.START_X
                                begin_dot.Y = glines.START_Y
                                begin_dot.Z = glines.START_Z
                                stop_dot.X = glines.END_X
                                stop_dot.Y = glines.END_Y
                                stop_dot.Z = glines.END_Z

                                tmp = LineExtend(stop_dot, begin_dot, glines.Extend_F)

                                LineList(LineX).Start.Point.X = tmp.X + ArrayX() + SubPosOffset.X
                                LineList(LineX).Start.Point.Y = tmp.Y + ArrayY() + SubPosOffset.Y
                                LineList(LineX).Start.Point.Z = tmp.Z + ArrayZ() + SubPosOffset.Z

                                LineList(LineX).Start.Point.A = 0
                                LineList(LineX).Start.Point.B = 0
                                LineList(LineX).Start.Point.C = 0
                                LineList(LineX).End.Point.X = glines.START_X + ArrayX() + SubPosOffset.X
                                LineList(LineX).End.Point.Y = glines.START_Y + ArrayY() + SubPosOffset.Y
                                LineList(LineX).End.Point.Z = glines.START_Z + ArrayZ() + SubPosOffset.Z
                                LineList(LineX).End.Point.A = 0
                                LineList(LineX).End.Point.B = 0
                                LineList(LineX).End.Point.C = 0
                                viewer.Overlays.Default.AddLine(LineList(LineX), Media.Brushes.White)
                                LineX += 1
                            End If

                            If LineList.Count <= LineX Then LineList.Add(New LineContour3D())
                            LineList(LineX).Start.Point.X = glines.START_X + ArrayX() + SubPosOffset.X
                            LineList(LineX).Start.Point.Y = glines.START_Y + ArrayY() + SubPosOffset.Y
                            LineList(LineX).Start.Point.Z = glines.START_Z + ArrayZ() + SubPosOffset.Z
                            LineList(LineX).Start.Point.A = 0
                            LineList(LineX).Start.Point.B = 0
                            LineList(LineX).Start.Point.C = 0
                            LineList(LineX).End.Point.X = glines.END_X + ArrayX() + SubPosOffset.X
                            LineList(LineX).End.Point.Y = glines.END_Y + ArrayY() + SubPosOffset.Y
                            LineList(LineX).End.Point.Z = glines.END_Z + ArrayZ() + SubPosOffset.Z
                            LineList(LineX).End.Point.A = 0
                            LineList(LineX).End.Point.B = 0
                            LineList(LineX).End.Point.C = 0
                            If i = SelectionPosition Then
                                viewer.Overlays.Default.AddLine(LineList(LineX), Media.Brushes.Green)
                            Else
                                ' Unlike plain lines, the colour of the main segment follows
                                ' glines.Value rather than end_dot; it is still green when the row
                                ' is selected.
                                If glines.Value > 0 Then
                                    viewer.Overlays.Default.AddLine(LineList(LineX), Media.Brushes.Red)
                                Else
                                    viewer.Overlays.Default.AddLine(LineList(LineX), Media.Brushes.White)
                                End If
                            End If
                            LineX += 1
                            ' Lead-out: runs from LineExtend(begin_dot, stop_dot, Extend_R) to
                            ' END, always white. The argument order is reversed relative to the
                            ' lead-in.
                            If Math.Abs(glines.Extend_R) > 0 Then
                                If LineList.Count <= LineX Then LineList.Add(New LineContour3D())

                                begin_dot.X = glines.START_X
                                begin_dot.Y = glines.START_Y
                                begin_dot.Z = glines.START_Z
                                stop_dot.X = glines.END_X
                                stop_dot.Y = glines.END_Y
                                stop_dot.Z = glines.END_Z

                                tmp = LineExtend(begin_dot, stop_dot, glines.Extend_R)

                                LineList(LineX).Start.Point.X = tmp.X + ArrayX() + SubPosOffset.X
                                LineList(LineX).Start.Point.Y = tmp.Y + ArrayY() + SubPosOffset.Y
                                LineList(LineX).Start.Point.Z = tmp.Z + ArrayZ() + SubPosOffset.Z
                                LineList(LineX).Start.Point.A = 0
                                LineList(LineX).Start.Point.B = 0
                                LineList(LineX).Start.Point.C = 0
                                LineList(LineX).End.Point.X = glines.END_X + ArrayX() + SubPosOffset.X
                                LineList(LineX).End.Point.Y = glines.END_Y + ArrayY() + SubPosOffset.Y
                                LineList(LineX).End.Point.Z = glines.END_Z + ArrayZ() + SubPosOffset.Z
                                LineList(LineX).End.Point.A = 0
                                LineList(LineX).End.Point.B = 0
                                LineList(LineX).End.Point.C = 0
                                viewer.Overlays.Default.AddLine(LineList(LineX), Media.Brushes.White)
                                LineX += 1

                                ' With a lead-out, the current position becomes the LineExtend
                                ' point rather than END.
                                pos.X = ArrayX() + SubPosOffset.X + tmp.X
                                pos.Y = ArrayY() + SubPosOffset.Y + tmp.Y
                                pos.Z = ArrayZ() + SubPosOffset.Z + tmp.Z
                                pos.A = 0
                                pos.C = 0
                            Else
                                pos.X = glines.END_X + ArrayX() + SubPosOffset.X
                                pos.Y = glines.END_Y + ArrayY() + SubPosOffset.Y
                                pos.Z = glines.END_Z + ArrayZ() + SubPosOffset.Z
                                pos.A = 0
                                pos.C = 0
                            End If
                            ' A group line clears end_dot, so later paths are white until the next
                            ' nonzero DJ_Actuate.
                            end_dot = False
                        Case TypeOf StrArray(i) Is DJ_Dot
                            dot = CType(StrArray(i), DJ_Dot)

                            ' A dot also clears end_dot before drawing.
                            end_dot = False
                            If PointList.Count <= PointX Then
                                PointList.Add(New PointContour3D)
                            End If
                            PointList(PointX).Point.X = dot.X + ArrayX() + SubPosOffset.X
                            PointList(PointX).Point.Y = dot.Y + ArrayY() + SubPosOffset.Y
                            PointList(PointX).Point.Z = dot.Z + ArrayZ() + SubPosOffset.Z
                            PointList(PointX).Point.A = 0
                            PointList(PointX).Point.B = 0
                            PointList(PointX).Point.C = 0
                            PointList(PointX).Symbol = PointContour3D.PointSymbolType.Normal
                            ' A dot with positive Value is red, otherwise white; dots are not
                            ' highlighted for the selected row.
                            If dot.Value > 0 Then
                                viewer.Overlays.Default.AddPoint(PointList(PointX), Media.Brushes.Red)
                            Else
                                viewer.Overlays.Default.AddPoint(PointList(PointX), Media.Brushes.White)
                            End If
                            PointX += 1

                            pos.X = dot.X + ArrayX() + SubPosOffset.X
                            pos.Y = dot.Y + ArrayY() + SubPosOffset.Y
                            pos.Z = dot.Z + ArrayZ() + SubPosOffset.Z
                            pos.A = 0
                            pos.C = 0
                        ' DJ_Actuate draws nothing; any nonzero Value turns the following
                        ' unselected paths red.
                        Case TypeOf StrArray(i) Is DJ_Actuate
                            Dim actuate As DJ_Actuate = CType(StrArray(i), DJ_Actuate)
                            end_dot = (actuate.Value <> 0)
                        Case TypeOf StrArray(i) Is DJ_Arc_Pass
                            If CurveList.Count <= CurveX Then
                                CurveList.Add(New CurveContour3D)
                            End If
                            apass = CType(StrArray(i), DJ_Arc_Pass)


                            ' Three key points: the current position, the pass point with zero
                            ' attitude, and the end point with its attitude. Mode, Dir and
                            ' NumOfTurns are not written for this command.
                            CurveList(CurveX).KeyPoints.Clear()
                            CurveList(CurveX).KeyPoints.Add(New PointContour3D(pos.X, pos.Y, pos.Z, pos.A, 0, pos.C))
                            CurveList(CurveX).KeyPoints.Add(New PointContour3D(apass.Pass_X + ArrayX() + SubPosOffset.X, apass.Pass_Y + ArrayY() + SubPosOffset.Y, apass.Pass_Z + ArrayZ() + SubPosOffset.Z, 0, 0, 0))
                            CurveList(CurveX).KeyPoints.Add(New PointContour3D(apass.X + ArrayX() + SubPosOffset.X, apass.Y + ArrayY() + SubPosOffset.Y, apass.Z + ArrayZ() + SubPosOffset.Z, apass.A, apass.B, apass.C))
                            If i = SelectionPosition Then
                                viewer.Overlays.Default.AddCurve(CurveList(CurveX), Media.Brushes.Green)
                            Else
                                If end_dot Then
                                    viewer.Overlays.Default.AddCurve(CurveList(CurveX), Media.Brushes.Red)
                                Else
                                    viewer.Overlays.Default.AddCurve(CurveList(CurveX), Media.Brushes.White)
                                End If

                            End If

                            CurveX += 1

                            pos.X = apass.X + ArrayX() + SubPosOffset.X
                            pos.Y = apass.Y + ArrayY() + SubPosOffset.Y
                            pos.Z = apass.Z + ArrayZ() + SubPosOffset.Z
                            pos.A = apass.A
                            pos.C = apass.C
                        Case TypeOf StrArray(i) Is DJ_Arc_Cen
                            If CurveList.Count <= CurveX Then
                                CurveList.Add(New CurveContour3D)
                            End If
                            aC = CType(StrArray(i), DJ_Arc_Cen)


                            CurveList(CurveX).KeyPoints.Clear()
                            ' Mode is aC.Type plus 2, so Type 1 gives Mode 3; Dir and NumOfTurns
                            ' come from ArcDir and Circle.
                            CurveList(CurveX).Mode = 2 + aC.Type
                            CurveList(CurveX).Dir = aC.ArcDir
                            CurveList(CurveX).NumOfTurns = aC.Circle
                            CurveList(CurveX).KeyPoints.Add(New PointContour3D(pos.X, pos.Y, pos.Z, pos.A, 0, pos.C))
                            ' The centre key point takes Cen_X and Cen_Y together with the end
                            ' point's Z.
                            CurveList(CurveX).KeyPoints.Add(New PointContour3D(aC.Cen_X + ArrayX() + SubPosOffset.X, aC.Cen_Y + ArrayY() + SubPosOffset.Y, aC.Z + ArrayZ() + SubPosOffset.Z, 0, 0, 0))
                            CurveList(CurveX).KeyPoints.Add(New PointContour3D(aC.X + ArrayX() + SubPosOffset.X, aC.Y + ArrayY() + SubPosOffset.Y, aC.Z + ArrayZ() + SubPosOffset.Z, aC.A, aC.B, aC.C))
                            If i = SelectionPosition Then
                                viewer.Overlays.Default.AddCurve(CurveList(CurveX), Media.Brushes.Green)
                            Else
                                If end_dot Then
                                    viewer.Overlays.Default.AddCurve(CurveList(CurveX), Media.Brushes.Red)
                                Else
                                    viewer.Overlays.Default.AddCurve(CurveList(CurveX), Media.Brushes.White)
                                End If

                            End If

                            CurveX += 1

                            pos.X = aC.X + ArrayX() + SubPosOffset.X
                            pos.Y = aC.Y + ArrayY() + SubPosOffset.Y
                            pos.Z = aC.Z + ArrayZ() + SubPosOffset.Z
                            pos.A = aC.A
                            pos.C = aC.C
                        Case TypeOf StrArray(i) Is DJ_Curve
                            If CurveList.Count <= CurveX Then
                                CurveList.Add(New CurveContour3D)
                            End If
                            curve = CType(StrArray(i), DJ_Curve)
                            CurveList(CurveX).KeyPoints.Clear()
                            ' Mode is copied directly from curve.Type. The key points are the
                            ' current position followed by each Position with its matching
                            ' Attitude.
                            CurveList(CurveX).Mode = curve.Type
                            CurveList(CurveX).KeyPoints.Add(New PointContour3D(pos.X, pos.Y, pos.Z, pos.A, 0, pos.C))
                            For j As Integer = 0 To curve.Position.Count - 1
                                CurveList(CurveX).KeyPoints.Add(New PointContour3D(curve.Position(j).X + ArrayX() + SubPosOffset.X, curve.Position(j).Y + ArrayY() + SubPosOffset.Y, curve.Position(j).Z + ArrayZ() + SubPosOffset.Z, curve.Attitude(j).A, curve.Attitude(j).B, curve.Attitude(j).C))
                            Next
                            If i = SelectionPosition Then
                                viewer.Overlays.Default.AddCurve(CurveList(CurveX), Media.Brushes.Green)
                            Else
                                If end_dot Then
                                    viewer.Overlays.Default.AddCurve(CurveList(CurveX), Media.Brushes.Red)
                                Else
                                    viewer.Overlays.Default.AddCurve(CurveList(CurveX), Media.Brushes.White)
                                End If

                            End If
                            CurveX += 1

                            ' An empty curve leaves pos unchanged.
                            If curve.Position.Count > 0 Then
                                pos.X = curve.Position(curve.Position.Count - 1).X + ArrayX() + SubPosOffset.X
                                pos.Y = curve.Position(curve.Position.Count - 1).Y + ArrayY() + SubPosOffset.Y
                                pos.Z = curve.Position(curve.Position.Count - 1).Z + ArrayZ() + SubPosOffset.Z
                                pos.A = curve.Attitude(curve.Position.Count - 1).B
                                pos.C = curve.Attitude(curve.Position.Count - 1).C
                            End If
                        ' Vision, AOI and altimetry rows draw a white Rotate-symbol point and
                        ' leave pos unchanged, so they do not affect where the next path starts.
                        Case TypeOf StrArray(i) Is DJ_Vision
                            If PointList.Count <= PointX Then
                                PointList.Add(New PointContour3D)
                            End If
                            vis = CType(StrArray(i), DJ_Vision)


                            PointList(PointX).Point.X = vis.X + ArrayX() + SubPosOffset.X
                            PointList(PointX).Point.Y = vis.Y + ArrayY() + SubPosOffset.Y
                            PointList(PointX).Point.Z = vis.Z + ArrayZ() + SubPosOffset.Z
                            PointList(PointX).Point.A = vis.A
                            PointList(PointX).Point.B = vis.B
                            PointList(PointX).Point.C = vis.C
                            PointList(PointX).Symbol = PointContour3D.PointSymbolType.Rotate
                            viewer.Overlays.Default.AddPoint(PointList(PointX), Media.Brushes.White)

                            PointX += 1

                        Case TypeOf StrArray(i) Is DJ_AOI
                            If PointList.Count <= PointX Then
                                PointList.Add(New PointContour3D)
                            End If
                            AOI = CType(StrArray(i), DJ_AOI)


                            PointList(PointX).Point.X = AOI.X + ArrayX() + SubPosOffset.X
                            PointList(PointX).Point.Y = AOI.Y + ArrayY() + SubPosOffset.Y
                            PointList(PointX).Point.Z = AOI.Z + ArrayZ() + SubPosOffset.Z
                            PointList(PointX).Point.A = AOI.A
                            PointList(PointX).Point.B = AOI.B
                            PointList(PointX).Point.C = AOI.C
                            PointList(PointX).Symbol = PointContour3D.PointSymbolType.Rotate
                            viewer.Overlays.Default.AddPoint(PointList(PointX), Media.Brushes.White)

                            PointX += 1

                        Case TypeOf StrArray(i) Is DJ_Altimetry
                            If PointList.Count <= PointX Then
                                PointList.Add(New PointContour3D)
                            End If
                            Alt = CType(StrArray(i), DJ_Altimetry)


                            PointList(PointX).Point.X = Alt.X + ArrayX() + SubPosOffset.X
                            PointList(PointX).Point.Y = Alt.Y + ArrayY() + SubPosOffset.Y
                            PointList(PointX).Point.Z = Alt.Z + ArrayZ() + SubPosOffset.Z
                            PointList(PointX).Symbol = PointContour3D.PointSymbolType.Rotate
                            viewer.Overlays.Default.AddPoint(PointList(PointX), Media.Brushes.White)

                            PointX += 1
                        ' A DJ_Array row recomputes ArrayTemp for its current cell, and
                        ' DJ_ArrayEnd jumps back here each time the cell advances. Only the
                        ' DJ_Array entry with the same Num is updated, and nothing happens if no
                        ' DJ_Init row has filled the list.
                        Case TypeOf StrArray(i) Is DJ_Array
                            Dim arr As DJ_Array = CType(StrArray(i), DJ_Array)

                            ' The stored list entry is used instead of the parsed row object,
                            ' because the indices advanced by DJ_ArrayEnd are kept in DJ_Array.
                            For k = 0 To DJ_Array.Count - 1
                                If DJ_Array(k).Num = arr.Num Then
                                    arr = DJ_Array(k)

                                    ' When all three indices are zero, as they are after
                                    ' DJ_ArrayEnd completes a pass, the pass restarts from the
                                    ' preset cell.
                                    If arr.Array_X = 0 AndAlso arr.Array_Y = 0 AndAlso arr.Array_Z = 0 Then
                                        arr.Array_X = arr.X_Preset
                                        arr.Array_Y = arr.Y_Preset
                                        arr.Array_Z = arr.Z_Preset
                                    End If


                                    ' Mode 0 walks X fastest in a serpentine: on odd Y rows X runs
                                    ' in reverse. Example: with X_Count 2 after the decrement,
                                    ' X_Offset 5 and Array_Y 1, Array_X 0 gives 5*(2-0) = 10 and
                                    ' Array_X 2 gives 0.
                                    Select Case arr.Mode
                                        Case 0
                                            If arr.Array_Y Mod 2 = 0 Then
                                                arr.ArrayTemp.X = arr.X_Offset * arr.Array_X
                                            Else
                                                arr.ArrayTemp.X = arr.X_Offset * (arr.X_Count - arr.Array_X)
                                            End If
                                            arr.ArrayTemp.Y = arr.Y_Offset * arr.Array_Y
                                            arr.ArrayTemp.Z = arr.Z_Offset * arr.Array_Z
                                        Case 1
                                            ' Mode 1 follows the same pattern with Y fastest,
                                            ' reversed on odd X columns.
                                            If arr.Array_X Mod 2 = 0 Then
                                                arr.ArrayTemp.Y = arr.Y_Offset * arr.Array_Y
                                            Else
                                                arr.ArrayTemp.Y = arr.Y_Offset * (arr.Y_Count - arr.Array_Y)
                                            End If
                                            arr.ArrayTemp.X = arr.X_Offset * arr.Array_X
                                            arr.ArrayTemp.Z = arr.Z_Offset * arr.Array_Z
                                    End Select

                                    ' The updated entry is written back so later lookups by Num
                                    ' see it.
                                    DJ_Array(k) = arr
                                    Exit For
                                End If
                            Next
                        ' DJ_ArrayEnd advances the matching array like an odometer. The fastest
                        ' index steps first; if it is already at its last index, it resets and the
                        ' next index steps. Any step sets i to PosNum - 1, so the DJ_Array row
                        ' runs next and the body repeats.
                        Case TypeOf StrArray(i) Is DJ_ArrayEnd
                            Dim arrend As DJ_ArrayEnd = CType(StrArray(i), DJ_ArrayEnd)

                            For k = 0 To DJ_Array.Count - 1
                                If DJ_Array(k).Num = arrend.Num Then
                                    Dim a = DJ_Array(k)
                                    Select Case a.Mode
                                        Case 0
                                            If a.Array_X >= a.X_Count Then
                                                a.Array_X = 0
                                                If a.Array_Y >= a.Y_Count Then
                                                    a.Array_Y = 0
                                                    ' When every index is at its last value the pass is
                                                    ' complete, indices and ArrayTemp return to zero,
                                                    ' and the loop continues after this row. Example:
                                                    ' counts 2, 1, 0 after the decrement give 3 x 2 x 1
                                                    ' = 6 runs of the body.
                                                    If a.Array_Z >= a.Z_Count Then
                                                        a.Array_Z = 0
                                                        a.ArrayTemp.X = 0
                                                        a.ArrayTemp.Y = 0
                                                        a.ArrayTemp.Z = 0
                                                    Else
                                                        a.Array_Z += 1
                                                        i = a.PosNum - 1
                                                    End If
                                                Else
                                                    a.Array_Y += 1
                                                    i = a.PosNum - 1
                                                End If
                                            Else
                                                a.Array_X += 1
                                                i = a.PosNum - 1
                                            End If
                                        Case 1
                                            ' Mode 1 checks Y first, then X, then Z, matching its
                                            ' Y-fastest walk.
                                            If a.Array_Y >= a.Y_Count Then
                                                a.Array_Y = 0
                                                If a.Array_X >= a.X_Count Then
                                                    a.Array_X = 0
                                                    If a.Array_Z >= a.Z_Count Then
                                                        a.Array_Z = 0
                                                        a.ArrayTemp.X = 0
                                                        a.ArrayTemp.Y = 0
                                                        a.ArrayTemp.Z = 0
                                                    Else
                                                        a.Array_Z += 1
                                                        i = a.PosNum - 1
                                                    End If
                                                Else
                                                    a.Array_X += 1
                                                    i = a.PosNum - 1
                                                End If
                                            Else
                                                a.Array_Y += 1
                                                i = a.PosNum - 1
                                            End If
                                    End Select
                                    DJ_Array(k) = a
                                    Exit For
                                End If
                            Next
                        ' A DJ_SubEnd returns from a call only when Sub_Back is positive;
                        ' otherwise the row is passed over, so a sub body reached in sequence is
                        ' drawn once with a zero SubPosOffset.
                        Case TypeOf StrArray(i) Is DJ_SubEnd
                            Dim arrend As DJ_SubEnd = CType(StrArray(i), DJ_SubEnd)
                            If Sub_Back > 0 Then
                                SubPosOffset.X = 0
                                SubPosOffset.Y = 0
                                SubPosOffset.Z = 0
                                ' Resuming at Sub_Back makes the row after the DJ_CallSub run
                                ' next. The offset is zeroed first so the caller's rows are not
                                ' shifted. Sub_Back holds a single return row.
                                i = Sub_Back
                                Sub_Back = -1
                                If i = StrArray.Count() Then Exit For
                            End If
                        Case TypeOf StrArray(i) Is DJ_CallSub
                            ss = CType(StrArray(i), DJ_CallSub)
                            ' Calls with Enable of 0 or less are skipped; otherwise the first
                            ' DJ_SubList entry with the same Num is entered.
                            If ss.Enable > 0 Then
                                For k = 0 To DJ_SubList.Count - 1
                                    If DJ_SubList(k).Num = ss.Num Then
                                        ' The offset is the base offset plus AddNum steps.
                                        ' Example: X_Offset 10, X_AddOffset 2 and AddNum 3 give
                                        ' 16.
                                        SubPosOffset.X = ss.X_Offset + ss.AddNum * ss.X_AddOffset
                                        SubPosOffset.Y = ss.Y_Offset + ss.AddNum * ss.Y_AddOffset
                                        SubPosOffset.Z = ss.Z_Offset + ss.AddNum * ss.Z_AddOffset
                                        Sub_Back = i
                                        ' AddNum is incremented and the object stored back into
                                        ' StrArray, so the next run of this row during the same
                                        ' walk, for example inside an array pass, uses the
                                        ' following step.
                                        ss.AddNum += 1
                                        StrArray(i) = ss
                                        ' Setting i to the DJ_Sub row makes the first row of the
                                        ' sub body run next.
                                        i = DJ_SubList(k).PosNum
                                        Exit For
                                    End If
                                Next
                            End If
                        ' DJ_ProEnd ends the walk, and no later rows are drawn.
                        Case TypeOf StrArray(i) Is DJ_ProEnd
                            Exit For
                    End Select
                Next

            Else
                ' When the check fails, nothing from the program is drawn and all counters stay at
                ' zero, so the trimming below removes every reused contour.
                Status.Text = str
            End If

            '清除多余的
            NumOfObject = PointList.Count
            ' Surplus contours left over from a longer earlier program are dropped. The item at
            ' the fixed index PointX is removed until the list is that long; for example, 10
            ' entries with PointX 6 need four removals.
            If NumOfObject > PointX Then
                For i As Integer = PointX To NumOfObject - 1
                    PointList.Remove(PointList(PointX))
                Next
            End If

            NumOfObject = LineList.Count
            If NumOfObject > LineX Then
                For i As Integer = LineX To NumOfObject - 1
                    LineList.Remove(LineList(LineX))
                Next
            End If


            NumOfObject = PolylineList.Count
            If NumOfObject > PolylineX Then
                For i As Integer = PolylineX To NumOfObject - 1
                    PolylineList.Remove(PolylineList(PolylineX))
                Next
            End If

            NumOfObject = CurveList.Count
            If NumOfObject > CurveX Then
                For i As Integer = CurveX To NumOfObject - 1
                    CurveList.Remove(CurveList(CurveX))
                Next
            End If

            ' A Model, when present, is added after the program overlays and only when ShowObject
            ' is set.
            If Model IsNot Nothing Then
                If ShowObject Then
                    viewer.Overlays.Default.AddModel(Model) '增加模型
                End If

            End If


        Catch ex As Exception
            ' Any failure is shown in a message box, and the trimming above is then skipped for
            ' this call.
            MsgBox(ex.ToString())
        Finally
            ' These lists are cleared even after an exception, so the next draw rebuilds them from
            ' its own DJ_Init row.
            DJ_Array.Clear()
            DJ_ArrayEnd.Clear()
            DJ_SubList.Clear()
        End Try
    End Sub

#End Region
End Class
End Namespace
