Namespace GALVANO
Partial Class DisControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Shows the settings panel for the selected program step, draws that step's points in View3D1,
    ''' and records its target in Dis.Go_*. Obj is the parsed step, or Nothing for an overview of
    ''' every row. LineNum tags ROI points so a later call can tell whether the editable point still
    ''' belongs to the same step.
    ''' </summary>
    Friend Sub AddPoint(Obj As Object, ByVal LineNum As Integer)
        ' Runs on every call, so the points overlay only ever holds what this call draws. The ROI
        ' is the only view state that can carry over between calls.
        View3D1.Overlays(Common.OverlayNames_Points).Clear()
        ' LoadComp stays False while the panels are filled. The Finally block sets it back to True
        ' even on an exception or on the Exit Sub below.
        LoadComp = False
        ' Everything up to the Catch runs under one handler. If any branch throws, including a
        ' panel's Init or a DJ_SetStr parse, the rest of that branch is skipped and control passes
        ' to the message box below.
        Try
            ' With no step selected or an init step, every step in the table is drawn as read-only
            ' overlay points. The ROI is emptied, so nothing is editable here.
            If Obj Is Nothing OrElse TypeOf Obj Is Dispensing.DJ_Init Then
                View3D1.Roi.Clear()
                View3D1.Overlays(Common.OverlayNames_Points).Clear()
                ' Each row is parsed again from its text in column 1. The table is the source
                ' here, not the objects held by the panels.
                For i = 0 To DotTableDataGridView.Rows.Count - 1
                    ' Rows are parsed in grid order, so overlay points are added in table order.
                    ' Which case draws a row depends only on the runtime type of the object
                    ' DJ_SetStr returns for the column-1 value and Dis.
                    Dim DisObj As Object = Dispensing.DJ_SetStr(DotTableDataGridView.Rows(i).Cells(1).Value, Dis)
                    ' Select Case True takes the first case whose TypeOf test holds. Row types not
                    ' listed here, such as DJ_Dot or DJ_Vision, are not drawn in the overview.
                    Select Case True

                        ' Move, Start, Line and the arc end points are built the same way:
                        ' position X/Y/Z, stored A and B, and C plus the display correction. Only
                        ' the step type differs between these cases.
                        Case TypeOf DisObj Is Dispensing.DJ_Move
                            Dim P As Dispensing.DJ_Move = DisObj
                            ' C_ShowCorrection is added to C only for drawing. Everywhere in this
                            ' method, Go_C receives the stored P.C without it.
                            Dim SP As Vision.PointContour3D = New Vision.PointContour3D(P.X, P.Y, P.Z, P.A, P.B, P.C + Vision.TransformPoint.C_ShowCorrection)
                            ' IsShowDirArrow is a single flag for the whole control. Every
                            ' attitude-bearing point in the overview shows or hides its arrow
                            ' together, and no row can override it.
                            SP.ShowDirArrow = IsShowDirArrow
                            ' Every overview point uses the DeepSkyBlue brush. The display-only
                            ' points added further down, outside manual mode, are added without a
                            ' brush argument.
                            View3D1.Overlays(Common.OverlayNames_Points).AddPoint(SP, System.Windows.Media.Brushes.DeepSkyBlue)
                        ' A start row is drawn exactly like a move row. The difference between the
                        ' two types shows up only in Go_Type when a single step is selected.
                        Case TypeOf DisObj Is Dispensing.DJ_Start
                            Dim P As Dispensing.DJ_Start = DisObj
                            Dim SP As Vision.PointContour3D = New Vision.PointContour3D(P.X, P.Y, P.Z, P.A, P.B, P.C + Vision.TransformPoint.C_ShowCorrection)
                            SP.ShowDirArrow = IsShowDirArrow
                            View3D1.Overlays(Common.OverlayNames_Points).AddPoint(SP, System.Windows.Media.Brushes.DeepSkyBlue)
                        ' A line row also gives one overlay point at its X/Y/Z with the stored
                        ' attitude, the same as a move row.
                        Case TypeOf DisObj Is Dispensing.DJ_Line
                            Dim P As Dispensing.DJ_Line = DisObj
                            Dim SP As Vision.PointContour3D = New Vision.PointContour3D(P.X, P.Y, P.Z, P.A, P.B, P.C + Vision.TransformPoint.C_ShowCorrection)
                            SP.ShowDirArrow = IsShowDirArrow
                            View3D1.Overlays(Common.OverlayNames_Points).AddPoint(SP, System.Windows.Media.Brushes.DeepSkyBlue)
                        ' Each group-line row adds two overlay points, start first and then end. A
                        ' table with three group-line rows therefore adds six points.
                        Case TypeOf DisObj Is Dispensing.DJ_GroupLine
                            Dim P As Dispensing.DJ_GroupLine = DisObj
                            ' Group-line ends carry no attitude, so A and B are 0 and C is only
                            ' the display correction. No direction arrow is set for them.
                            Dim SP As Vision.PointContour3D = New Vision.PointContour3D(P.START_X, P.START_Y, P.START_Z, 0.0, 0.0, Vision.TransformPoint.C_ShowCorrection)
                            View3D1.Overlays(Common.OverlayNames_Points).AddPoint(SP, System.Windows.Media.Brushes.DeepSkyBlue)
                            SP = New Vision.PointContour3D(P.END_X, P.END_Y, P.END_Z, 0.0, 0.0, Vision.TransformPoint.C_ShowCorrection)
                            View3D1.Overlays(Common.OverlayNames_Points).AddPoint(SP, System.Windows.Media.Brushes.DeepSkyBlue)
                        ' A pass-arc row adds two points: first the end point at X/Y/Z with its
                        ' stored angles, then the pass point, reusing the SP variable.
                        Case TypeOf DisObj Is Dispensing.DJ_Arc_Pass
                            Dim P As Dispensing.DJ_Arc_Pass = DisObj
                            Dim SP As Vision.PointContour3D = New Vision.PointContour3D(P.X, P.Y, P.Z, P.A, P.B, P.C + Vision.TransformPoint.C_ShowCorrection)
                            SP.ShowDirArrow = IsShowDirArrow
                            View3D1.Overlays(Common.OverlayNames_Points).AddPoint(SP, System.Windows.Media.Brushes.DeepSkyBlue)
                            ' The pass point has no attitude of its own. Only the end point at
                            ' X/Y/Z shows a direction arrow.
                            SP = New Vision.PointContour3D(P.Pass_X, P.Pass_Y, P.Pass_Z, 0.0, 0.0, Vision.TransformPoint.C_ShowCorrection)
                            View3D1.Overlays(Common.OverlayNames_Points).AddPoint(SP, System.Windows.Media.Brushes.DeepSkyBlue)
                        ' A centre-arc row likewise adds the end point first, then the centre.
                        ' Only the end point carries the step's attitude.
                        Case TypeOf DisObj Is Dispensing.DJ_Arc_Cen
                            Dim P As Dispensing.DJ_Arc_Cen = DisObj

                            Dim SP As Vision.PointContour3D = New Vision.PointContour3D(P.X, P.Y, P.Z, P.A, P.B, P.C + Vision.TransformPoint.C_ShowCorrection)
                            SP.ShowDirArrow = IsShowDirArrow
                            View3D1.Overlays(Common.OverlayNames_Points).AddPoint(SP, System.Windows.Media.Brushes.DeepSkyBlue)
                            ' The arc centre has no Z of its own and is drawn at the step's Z.
                            SP = New Vision.PointContour3D(P.Cen_X, P.Cen_Y, P.Z, 0.0, 0.0, Vision.TransformPoint.C_ShowCorrection)
                            View3D1.Overlays(Common.OverlayNames_Points).AddPoint(SP, System.Windows.Media.Brushes.DeepSkyBlue)
                        ' One overlay point is added per Position entry. For example, a row with 5
                        ' positions adds 5 points, each with its own A, B and C from the entry at
                        ' the same index in Attitude.
                        Case TypeOf DisObj Is Dispensing.DJ_Lines
                            Dim P As Dispensing.DJ_Lines = DisObj
                            ' Attitude is read with the same index as Position, so it must hold at
                            ' least as many entries as Position.
                            For j As Integer = 0 To P.Position.Count - 1
                                Dim SP As Vision.PointContour3D = New Vision.PointContour3D(P.Position(j).X, P.Position(j).Y, P.Position(j).Z,
                                                                                            P.Attitude(j).A, P.Attitude(j).B, P.Attitude(j).C + Vision.TransformPoint.C_ShowCorrection)
                                SP.ShowDirArrow = IsShowDirArrow
                                View3D1.Overlays(Common.OverlayNames_Points).AddPoint(SP, System.Windows.Media.Brushes.DeepSkyBlue)
                            Next
                        ' Curves are drawn exactly like multi-point lines. The overview uses no
                        ' separate colour or symbol for them.
                        Case TypeOf DisObj Is Dispensing.DJ_Curve
                            Dim P As Dispensing.DJ_Curve = DisObj
                            For j As Integer = 0 To P.Position.Count - 1
                                Dim SP As Vision.PointContour3D = New Vision.PointContour3D(P.Position(j).X, P.Position(j).Y, P.Position(j).Z,
                                                                                            P.Attitude(j).A, P.Attitude(j).B, P.Attitude(j).C + Vision.TransformPoint.C_ShowCorrection)
                                SP.ShowDirArrow = IsShowDirArrow
                                View3D1.Overlays(Common.OverlayNames_Points).AddPoint(SP, System.Windows.Media.Brushes.DeepSkyBlue)
                            Next
                    End Select
                Next

                ' For Nothing only the overview is drawn, and the panel visibility is left as it
                ' was. Finally still restores LoadComp.
                If Obj Is Nothing Then
                    Exit Sub
                Else
                    ' Exactly one panel in Panel3 stays visible, the one of the matching type, and
                    ' all others are hidden. Every branch below repeats this pattern for its own
                    ' panel type.
                    For i = 0 To Panel3.Controls.Count - 1
                        Panel3.Controls(i).Visible = TypeOf Panel3.Controls(i) Is InterfaceInit
                    Next
                    ' Init receives the parsed step and this control, and it runs while LoadComp
                    ' is still False. An init step writes nothing to Dis.Go_*, so the last
                    ' recorded target stays.
                    InterfaceInit.Init(Obj, Me)
                End If

            ElseIf TypeOf Obj Is Dispensing.DJ_SetMoveSelect Then
                ' Non-motion steps draw nothing. The ROI is cleared so no editable point from an
                ' earlier step stays on screen, and the overlay was already cleared at entry.
                View3D1.Roi.Clear()

                ' From here down to the call-sub branch, each non-motion branch only clears the
                ' ROI, shows its own panel and calls its Init. None of them writes Dis.Go_*, so
                ' the previously recorded target remains.
                For i = 0 To Panel3.Controls.Count - 1
                    Panel3.Controls(i).Visible = TypeOf Panel3.Controls(i) Is InterfaceSetMoveSelect
                Next
                InterfaceSetMoveSelect.Init(Obj, Me)
            ElseIf TypeOf Obj Is Dispensing.DJ_End Then
                ' The ElseIf chain is tested top-down, and TypeOf also matches derived classes. A
                ' step class that inherits from a type tested earlier would take that earlier
                ' branch.
                View3D1.Roi.Clear()

                For i = 0 To Panel3.Controls.Count - 1
                    Panel3.Controls(i).Visible = TypeOf Panel3.Controls(i) Is InterfaceEnd
                Next
                ' In every branch, Init is called after the visibility loop, so the panel is
                ' already visible when it is filled.
                InterfaceEnd.Init(Obj, Me)
            ElseIf TypeOf Obj Is Dispensing.DJ_Delay Then
                View3D1.Roi.Clear()

                For i = 0 To Panel3.Controls.Count - 1
                    Panel3.Controls(i).Visible = TypeOf Panel3.Controls(i) Is InterfaceDelay
                Next
                InterfaceDelay.Init(Obj, Me)
            ElseIf TypeOf Obj Is Dispensing.DJ_Actuate Then
                View3D1.Roi.Clear()

                For i = 0 To Panel3.Controls.Count - 1
                    Panel3.Controls(i).Visible = TypeOf Panel3.Controls(i) Is InterfaceActuate
                Next
                InterfaceActuate.Init(Obj, Me)

            ElseIf TypeOf Obj Is Dispensing.DJ_Out Then
                View3D1.Roi.Clear()

                View3D1.Overlays(Common.OverlayNames_Points).Clear()
                For i = 0 To Panel3.Controls.Count - 1
                    Panel3.Controls(i).Visible = TypeOf Panel3.Controls(i) Is InterfaceOut
                Next
                ' Output steps end up like the other non-motion steps: an empty ROI, an empty
                ' points overlay, and only the output panel showing.
                InterfaceOut.Init(Obj, Me)
            ElseIf TypeOf Obj Is Dispensing.DJ_In Then
                View3D1.Roi.Clear()

                For i = 0 To Panel3.Controls.Count - 1
                    Panel3.Controls(i).Visible = TypeOf Panel3.Controls(i) Is InterfaceIn
                Next
                InterfaceIn.Init(Obj, Me)
            ElseIf TypeOf Obj Is Dispensing.DJ_AxisWait Then
                View3D1.Roi.Clear()

                For i = 0 To Panel3.Controls.Count - 1
                    Panel3.Controls(i).Visible = TypeOf Panel3.Controls(i) Is InterfaceAxisWait
                Next
                ' Axis-wait steps draw nothing and record no target. Only their panel changes.
                InterfaceAxisWait.Init(Obj, Me)
            ElseIf TypeOf Obj Is Dispensing.DJ_AxisRun Then
                View3D1.Roi.Clear()

                For i = 0 To Panel3.Controls.Count - 1
                    Panel3.Controls(i).Visible = TypeOf Panel3.Controls(i) Is InterfaceAxisRun
                Next
                InterfaceAxisRun.Init(Obj, Me)
            ElseIf TypeOf Obj Is Dispensing.DJ_AxisStop Then
                View3D1.Roi.Clear()

                For i = 0 To Panel3.Controls.Count - 1
                    Panel3.Controls(i).Visible = TypeOf Panel3.Controls(i) Is InterfaceAxisStop
                Next
                InterfaceAxisStop.Init(Obj, Me)
            ElseIf TypeOf Obj Is Dispensing.DJ_Calculate Then
                View3D1.Roi.Clear()

                For i = 0 To Panel3.Controls.Count - 1
                    Panel3.Controls(i).Visible = TypeOf Panel3.Controls(i) Is InterfaceCalculate
                Next
                ' A calculate step gets no drawing. The view is left with an empty ROI and an
                ' empty overlay.
                InterfaceCalculate.Init(Obj, Me)
            ElseIf TypeOf Obj Is Dispensing.DJ_Action Then
                View3D1.Roi.Clear()

                For i = 0 To Panel3.Controls.Count - 1
                    Panel3.Controls(i).Visible = TypeOf Panel3.Controls(i) Is InterfaceAction
                Next
                InterfaceAction.Init(Obj, Me)
            ElseIf TypeOf Obj Is Dispensing.DJ_Array Then
                View3D1.Roi.Clear()

                For i = 0 To Panel3.Controls.Count - 1
                    Panel3.Controls(i).Visible = TypeOf Panel3.Controls(i) Is InterfaceArray
                Next
                ' An array step draws no points here and records no target. Only InterfaceArray is
                ' shown and filled.
                InterfaceArray.Init(Obj, Me)
            ElseIf TypeOf Obj Is Dispensing.DJ_ArrayEnd Then
                View3D1.Roi.Clear()

                For i = 0 To Panel3.Controls.Count - 1
                    Panel3.Controls(i).Visible = TypeOf Panel3.Controls(i) Is InterfaceArrayEnd
                Next
                InterfaceArrayEnd.Init(Obj, Me)
            ElseIf TypeOf Obj Is Dispensing.DJ_Goto Then
                View3D1.Roi.Clear()

                For i = 0 To Panel3.Controls.Count - 1
                    Panel3.Controls(i).Visible = TypeOf Panel3.Controls(i) Is InterfaceGoto
                Next
                ' A goto step shows its panel only. The 3D view is emptied of editable and overlay
                ' points.
                InterfaceGoto.Init(Obj, Me)
            ElseIf TypeOf Obj Is Dispensing.DJ_Pause Then
                View3D1.Roi.Clear()

                For i = 0 To Panel3.Controls.Count - 1
                    Panel3.Controls(i).Visible = TypeOf Panel3.Controls(i) Is InterfacePause
                Next
                InterfacePause.Init(Obj, Me)
            ElseIf TypeOf Obj Is Dispensing.DJ_Counter Then
                View3D1.Roi.Clear()

                For i = 0 To Panel3.Controls.Count - 1
                    Panel3.Controls(i).Visible = TypeOf Panel3.Controls(i) Is InterfaceCounter
                Next
                ' A counter step is handled like the other non-motion steps, with no change to
                ' Dis.Go_*.
                InterfaceCounter.Init(Obj, Me)
            ElseIf TypeOf Obj Is Dispensing.DJ_Judge Then
                View3D1.Roi.Clear()

                For i = 0 To Panel3.Controls.Count - 1
                    Panel3.Controls(i).Visible = TypeOf Panel3.Controls(i) Is InterfaceJudge
                Next
                InterfaceJudge.Init(Obj, Me)
            ElseIf TypeOf Obj Is Dispensing.DJ_Sub Then
                View3D1.Roi.Clear()

                For i = 0 To Panel3.Controls.Count - 1
                    Panel3.Controls(i).Visible = TypeOf Panel3.Controls(i) Is InterfaceSub
                Next
                ' Selecting a DJ_Sub row itself only shows its panel. The scan that pairs subs
                ' with their ends runs only for a DJ_CallSub.
                InterfaceSub.Init(Obj, Me)
            ElseIf TypeOf Obj Is Dispensing.DJ_SubEnd Then
                View3D1.Roi.Clear()

                For i = 0 To Panel3.Controls.Count - 1
                    Panel3.Controls(i).Visible = TypeOf Panel3.Controls(i) Is InterfaceSubEnd
                Next
                ' Selecting the sub's end row draws nothing either. Only a call step looks inside
                ' a sub and records a point from it.
                InterfaceSubEnd.Init(Obj, Me)
            ElseIf TypeOf Obj Is Dispensing.DJ_CallSub Then
                View3D1.Roi.Clear()

                For i = 0 To Panel3.Controls.Count - 1
                    Panel3.Controls(i).Visible = TypeOf Panel3.Controls(i) Is InterfaceCallSub
                Next
                ' The call-sub panel is filled before the table scan. It therefore still shows
                ' this step even if the scan finds nothing or throws.
                InterfaceCallSub.Init(Obj, Me)
                ' After the call-sub panel is shown, the table is searched for the DJ_Sub with the
                ' same Num, and the first positional step inside it is drawn and recorded.
                Dim callSub As Dispensing.DJ_CallSub = Obj

                ' DisObj, sub1 and isFind are shared across all rows. sub1 always refers to the
                ' most recent DJ_Sub row seen.
                Dim DisObj As Object
                ' sub1 starts as Nothing and is set only when a DJ_Sub row is met. After that it
                ' keeps pointing at that sub until the next DJ_Sub row.
                Dim sub1 As Dispensing.DJ_Sub
                ' isFind is set only by a positional step inside a matching sub. A matching sub
                ' with no such step leaves it False, so the scan goes on, and a later DJ_Sub with
                ' the same Num can still supply the point.
                Dim isFind As Boolean = False
                ' If no sub with a matching Num holds a positional step, nothing is drawn and
                ' Dis.Go_* keeps whatever an earlier call stored.
                For i = 0 To DotTableDataGridView.Rows.Count - 1
                    ' The whole table is parsed again from row 0 on each call. The scan therefore
                    ' reads every row up to the first sub that yields a point.
                    DisObj = Dispensing.DJ_SetStr(DotTableDataGridView.Rows(i).Cells(1).Value, Dis)

                    Select Case True
                        ' PosNum records the row index of the sub's start, so the matching
                        ' DJ_SubEnd can walk the rows between them.
                        Case TypeOf DisObj Is Dispensing.DJ_Sub
                            sub1 = DisObj
                            ' PosNum and EndPosNum are written onto sub1, the object returned by
                            ' this scan's parse. The inner walk below reads them back from sub1.
                            sub1.PosNum = i

                        ' A DJ_SubEnd is paired with the nearest DJ_Sub above it. If a DJ_SubEnd
                        ' row comes before any DJ_Sub row, sub1 is Nothing here, and the resulting
                        ' exception ends up in the Catch below.
                        Case TypeOf DisObj Is Dispensing.DJ_SubEnd
                            ' EndPosNum is set on whichever DJ_Sub was seen last, even when its
                            ' Num does not match the call. The end marker is recorded before the
                            ' Num comparison.
                            sub1.EndPosNum = i

                            ' Only Num is compared. For example, a call with Num 3 passes over the
                            ' subs numbered 1 and 2 and walks only the rows of a sub numbered 3.
                            If callSub.Num = sub1.Num Then
                                ' The walk includes both the DJ_Sub and DJ_SubEnd rows. Row types
                                ' without a case are skipped until a positional step is found.
                                For idx As Integer = sub1.PosNum To sub1.EndPosNum
                                    ' For a sub at row 4 with its end at row 9, idx runs from 4 to
                                    ' 9, which is six rows. Each one is parsed again from column
                                    ' 1.
                                    Dim Dis1 As Object = Dispensing.DJ_SetStr(DotTableDataGridView.Rows(idx).Cells(1).Value, Dis)

                                    ' Only Move, Start, Dot, Vision, AOI and Altimetry rows end
                                    ' the walk. Line, group-line, multi-point, curve and arc steps
                                    ' inside the sub are passed over.
                                    Select Case True
                                        Case TypeOf Dis1 Is Dispensing.DJ_Move
                                            Dim P As Dispensing.DJ_Move = Dis1
                                            ' The call's offsets shift only the drawn point. For
                                            ' example, with P.X 10 and X_Offset 5, the point is
                                            ' drawn at X 15 while Go_X stays 10.
                                            Dim SP As Vision.PointContour3D = New Vision.PointContour3D(P.X + callSub.X_Offset, P.Y + callSub.Y_Offset, P.Z + callSub.Z_Offset, P.A, P.B, P.C + Vision.TransformPoint.C_ShowCorrection)
                                            ' The offsets apply to X, Y and Z only. A, B and C are
                                            ' drawn exactly as stored in the sub's step.
                                            SP.ShowDirArrow = IsShowDirArrow
                                            View3D1.Overlays(Common.OverlayNames_Points).AddPoint(SP, System.Windows.Media.Brushes.DeepSkyBlue)

                                            ' Each Go list is cleared before the add, so it holds
                                            ' exactly one entry for a single-point step, and
                                            ' Go_Num 0 selects it.
                                            Dis.Go_X.Clear()
                                            Dis.Go_Y.Clear()
                                            Dis.Go_Z.Clear()
                                            Dis.Go_A.Clear()
                                            Dis.Go_B.Clear()
                                            Dis.Go_C.Clear()
                                            Dis.Go_X.Add(P.X)
                                            Dis.Go_Y.Add(P.Y)
                                            Dis.Go_Z.Add(P.Z)
                                            Dis.Go_A.Add(P.A)
                                            Dis.Go_B.Add(P.B)
                                            Dis.Go_C.Add(P.C)
                                            ' Go_Type follows the type of the step found inside
                                            ' the sub, not DJ_CallSub, so the recorded target is
                                            ' typed Move here.
                                            Dis.Go_Type = MachineSetValue.GoTypeInfor.Move
                                            Dis.Go_Num = 0

                                            ' Exit For leaves only the inner row walk. isFind then
                                            ' stops the outer table scan at the check further
                                            ' down.
                                            isFind = True
                                            Exit For
                                        ' Same as the move case, except that the recorded Go_Type
                                        ' is Start.
                                        Case TypeOf Dis1 Is Dispensing.DJ_Start
                                            Dim P As Dispensing.DJ_Start = Dis1
                                            Dim SP As Vision.PointContour3D = New Vision.PointContour3D(P.X + callSub.X_Offset, P.Y + callSub.Y_Offset, P.Z + callSub.Z_Offset, P.A, P.B, P.C + Vision.TransformPoint.C_ShowCorrection)
                                            SP.ShowDirArrow = IsShowDirArrow
                                            View3D1.Overlays(Common.OverlayNames_Points).AddPoint(SP, System.Windows.Media.Brushes.DeepSkyBlue)

                                            Dis.Go_X.Clear()
                                            Dis.Go_Y.Clear()
                                            Dis.Go_Z.Clear()
                                            Dis.Go_A.Clear()
                                            Dis.Go_B.Clear()
                                            Dis.Go_C.Clear()
                                            Dis.Go_X.Add(P.X)
                                            Dis.Go_Y.Add(P.Y)
                                            Dis.Go_Z.Add(P.Z)
                                            Dis.Go_A.Add(P.A)
                                            Dis.Go_B.Add(P.B)
                                            Dis.Go_C.Add(P.C)
                                            Dis.Go_Type = MachineSetValue.GoTypeInfor.Start
                                            Dis.Go_Num = 0

                                            isFind = True
                                            Exit For
                                        Case TypeOf Dis1 Is Dispensing.DJ_Dot
                                            Dim P As Dispensing.DJ_Dot = Dis1
                                            ' A dot has no attitude. It is drawn with zero angles
                                            ' and no arrow, and A, B and C are recorded as 0.
                                            Dim SP As Vision.PointContour3D = New Vision.PointContour3D(P.X + callSub.X_Offset, P.Y + callSub.Y_Offset, P.Z + callSub.Z_Offset, 0, 0, Vision.TransformPoint.C_ShowCorrection)
                                            SP.ShowDirArrow = False
                                            View3D1.Overlays(Common.OverlayNames_Points).AddPoint(SP, System.Windows.Media.Brushes.DeepSkyBlue)

                                            Dis.Go_X.Clear()
                                            Dis.Go_Y.Clear()
                                            Dis.Go_Z.Clear()
                                            Dis.Go_A.Clear()
                                            Dis.Go_B.Clear()
                                            Dis.Go_C.Clear()
                                            ' As in every case of this walk, Go_X, Go_Y and Go_Z
                                            ' receive the sub's stored coordinates. The callSub
                                            ' offsets appear only in the drawn point.
                                            Dis.Go_X.Add(P.X)
                                            Dis.Go_Y.Add(P.Y)
                                            Dis.Go_Z.Add(P.Z)
                                            Dis.Go_A.Add(0)
                                            Dis.Go_B.Add(0)
                                            Dis.Go_C.Add(0)
                                            Dis.Go_Type = MachineSetValue.GoTypeInfor.Dot
                                            Dis.Go_Num = 0

                                            isFind = True
                                            Exit For
                                        ' Vision rows are handled like a move row, except that
                                        ' they are drawn as a cross and recorded with Go_Type
                                        ' Vision.
                                        Case TypeOf Dis1 Is Dispensing.DJ_Vision
                                            Dim P As Dispensing.DJ_Vision = Dis1
                                            Dim SP As Vision.PointContour3D = New Vision.PointContour3D(P.X + callSub.X_Offset, P.Y + callSub.Y_Offset, P.Z + callSub.Z_Offset, P.A, P.B, P.C + Vision.TransformPoint.C_ShowCorrection)
                                            SP.ShowDirArrow = IsShowDirArrow
                                            ' Vision, AOI and altimetry points use the cross
                                            ' symbol to set them apart from dispensing points.
                                            SP.Symbol = Vision.PointContour3D.PointSymbolType.Cross
                                            View3D1.Overlays(Common.OverlayNames_Points).AddPoint(SP, System.Windows.Media.Brushes.DeepSkyBlue)

                                            Dis.Go_X.Clear()
                                            Dis.Go_Y.Clear()
                                            Dis.Go_Z.Clear()
                                            Dis.Go_A.Clear()
                                            Dis.Go_B.Clear()
                                            Dis.Go_C.Clear()
                                            Dis.Go_X.Add(P.X)
                                            Dis.Go_Y.Add(P.Y)
                                            Dis.Go_Z.Add(P.Z)
                                            Dis.Go_A.Add(P.A)
                                            Dis.Go_B.Add(P.B)
                                            Dis.Go_C.Add(P.C)
                                            Dis.Go_Type = MachineSetValue.GoTypeInfor.Vision
                                            Dis.Go_Num = 0

                                            isFind = True
                                            Exit For
                                        ' The AOI case differs from the vision case only in its
                                        ' Go_Type, Vision_AOI.
                                        Case TypeOf Dis1 Is Dispensing.DJ_AOI
                                            Dim P As Dispensing.DJ_AOI = Dis1
                                            Dim SP As Vision.PointContour3D = New Vision.PointContour3D(P.X + callSub.X_Offset, P.Y + callSub.Y_Offset, P.Z + callSub.Z_Offset, P.A, P.B, P.C + Vision.TransformPoint.C_ShowCorrection)
                                            SP.ShowDirArrow = IsShowDirArrow
                                            SP.Symbol = Vision.PointContour3D.PointSymbolType.Cross
                                            View3D1.Overlays(Common.OverlayNames_Points).AddPoint(SP, System.Windows.Media.Brushes.DeepSkyBlue)

                                            Dis.Go_X.Clear()
                                            Dis.Go_Y.Clear()
                                            Dis.Go_Z.Clear()
                                            Dis.Go_A.Clear()
                                            Dis.Go_B.Clear()
                                            Dis.Go_C.Clear()

                                            Dis.Go_X.Add(P.X)
                                            Dis.Go_Y.Add(P.Y)
                                            Dis.Go_Z.Add(P.Z)
                                            Dis.Go_A.Add(P.A)
                                            Dis.Go_B.Add(P.B)
                                            Dis.Go_C.Add(P.C)
                                            Dis.Go_Type = MachineSetValue.GoTypeInfor.Vision_AOI
                                            Dis.Go_Num = 0

                                            isFind = True
                                            Exit For

                                        ' The altimetry case repeats the vision case and records
                                        ' Go_Type Vision_Altimetry.
                                        Case TypeOf Dis1 Is Dispensing.DJ_Altimetry
                                            Dim P As Dispensing.DJ_Altimetry = Dis1
                                            Dim SP As Vision.PointContour3D = New Vision.PointContour3D(P.X + callSub.X_Offset, P.Y + callSub.Y_Offset, P.Z + callSub.Z_Offset, P.A, P.B, P.C + Vision.TransformPoint.C_ShowCorrection)
                                            SP.ShowDirArrow = IsShowDirArrow
                                            SP.Symbol = Vision.PointContour3D.PointSymbolType.Cross
                                            View3D1.Overlays(Common.OverlayNames_Points).AddPoint(SP, System.Windows.Media.Brushes.DeepSkyBlue)

                                            Dis.Go_X.Clear()
                                            Dis.Go_Y.Clear()
                                            Dis.Go_Z.Clear()
                                            Dis.Go_A.Clear()
                                            Dis.Go_B.Clear()
                                            Dis.Go_C.Clear()

                                            Dis.Go_X.Add(P.X)
                                            Dis.Go_Y.Add(P.Y)
                                            Dis.Go_Z.Add(P.Z)
                                            Dis.Go_A.Add(P.A)
                                            Dis.Go_B.Add(P.B)
                                            Dis.Go_C.Add(P.C)
                                            Dis.Go_Type = MachineSetValue.GoTypeInfor.Vision_Altimetry
                                            Dis.Go_Num = 0

                                            isFind = True
                                            Exit For

                                    End Select
                                Next
                            End If

                    End Select

                    ' Stops scanning after the first matching sub. A later sub reusing the same
                    ' Num is never reached.
                    If isFind Then Exit For
                Next
            ElseIf TypeOf Obj Is Dispensing.DJ_ProEnd Then
                ' The program-end step follows the non-motion pattern: an empty ROI, its own
                ' panel, and Dis.Go_* untouched.
                View3D1.Roi.Clear()

                For i = 0 To Panel3.Controls.Count - 1
                    Panel3.Controls(i).Visible = TypeOf Panel3.Controls(i) Is InterfaceProEnd
                Next
                InterfaceProEnd.Init(Obj, Me)
            ElseIf TypeOf Obj Is Dispensing.DJ_Move Then
                ' Move step. In manual programming mode the point goes into the ROI, where it can
                ' be edited. Otherwise it goes into the overlay for display only.
                For i = 0 To Panel3.Controls.Count - 1
                    ' The move panel is shown and filled before any drawing. A failure while
                    ' drawing still leaves the panel showing this step.
                    Panel3.Controls(i).Visible = TypeOf Panel3.Controls(i) Is InterfaceMove
                Next
                InterfaceMove.Init(Obj, Me)
                ' The cast cannot fail, because the ElseIf above has already matched the type.
                Dim P As Dispensing.DJ_Move = Obj
                ' Manual mode is looked up for the current Dis.ProgramNum on every call. Changing
                ' program can switch this step between the editable path and the display-only
                ' path.
                If PLC.Manual(Dis.ProgramNum) Then      '手动编程
                    ' The ROI count decides whether the existing editable point can be reused. Any
                    ' other shape or count leads to a fresh point tagged with LineNum.
                    Select Case View3D1.Roi.Item.Count
                        ' Example: after move LineNum 5 is shown and then shown again, the count
                        ' is 1 and the shape's tag is 5. The same ROI object is then only moved,
                        ' not rebuilt.
                        Case 1
                            ' ShowDirArrow and CanRotate are applied to the existing shape before
                            ' its LineNum is checked, even when the shape is then discarded.
                            If TypeOf View3D1.Roi.Item(0).Shape Is Vision.PointContour3D Then
                                Dim SSP As Vision.PointContour3D = View3D1.Roi.Item(0).Shape
                                SSP.ShowDirArrow = IsShowDirArrow
                                SSP.CanRotate = View3D1.CanRotate
                                ' A point already tagged with this LineNum is moved to the stored
                                ' values. Only a point from another step is replaced.
                                If SSP.LineNum = LineNum Then
                                    ' Five values are passed: X, Y, Z, B and the corrected C. A is
                                    ' not among them.
                                    SSP.Point.UpdataPosition(P.X, P.Y, P.Z, P.B, P.C + Vision.TransformPoint.C_ShowCorrection)
                                Else
                                    ' A point tagged with another LineNum came from a different
                                    ' step, so it is thrown away rather than moved. For example,
                                    ' an ROI point tagged 5 and LineNum 7 here give a new point
                                    ' tagged 7.
                                    View3D1.Roi.Clear()
                                    ' A newly built point gets no CanRotate value here. Only a
                                    ' reused point copies View3D1.CanRotate.
                                    SSP = New Vision.PointContour3D(P.X, P.Y, P.Z, P.A, P.B, P.C + Vision.TransformPoint.C_ShowCorrection)
                                    SSP.ShowDirArrow = IsShowDirArrow
                                    SSP.LineNum = LineNum
                                    View3D1.Roi.Add(SSP)
                                End If
                            Else
                                ' The single ROI item is some shape other than a point, so it is
                                ' dropped and a point tagged with LineNum takes its place.
                                View3D1.Roi.Clear()
                                Dim SSP As Vision.PointContour3D = New Vision.PointContour3D(P.X, P.Y, P.Z, P.A, P.B, P.C + Vision.TransformPoint.C_ShowCorrection)
                                SSP.ShowDirArrow = IsShowDirArrow
                                SSP.LineNum = LineNum
                                View3D1.Roi.Add(SSP)

                            End If

                        ' More than one ROI item can only be left from a two-point step. It is
                        ' replaced with the single point.
                        Case Is > 1
                            View3D1.Roi.Clear()
                            ' For example, the two points left by a pass arc are both dropped, and
                            ' one point for this move is built.
                            Dim SSP As Vision.PointContour3D = New Vision.PointContour3D(P.X, P.Y, P.Z, P.A, P.B, P.C + Vision.TransformPoint.C_ShowCorrection)
                            SSP.ShowDirArrow = IsShowDirArrow
                            SSP.LineNum = LineNum
                            View3D1.Roi.Add(SSP)
                        ' Count 0: nothing to clear, so the new point is just added.
                        Case Else

                            Dim SSP As Vision.PointContour3D = New Vision.PointContour3D(P.X, P.Y, P.Z, P.A, P.B, P.C + Vision.TransformPoint.C_ShowCorrection)
                            SSP.ShowDirArrow = IsShowDirArrow
                            SSP.LineNum = LineNum
                            ' After any of the three count cases, the ROI holds exactly one point,
                            ' tagged with LineNum, at this step's position.
                            View3D1.Roi.Add(SSP)
                    End Select
                Else
                    ' Outside manual mode the ROI is emptied and the point is only displayed, so
                    ' it cannot be dragged.
                    Dim SSP As Vision.PointContour3D = New Vision.PointContour3D(P.X, P.Y, P.Z, P.A, P.B, P.C + Vision.TransformPoint.C_ShowCorrection)
                    SSP.ShowDirArrow = IsShowDirArrow
                    ' Outside manual mode, the ROI is emptied each time, so a point left draggable
                    ' from a manual-mode call does not stay on screen.
                    View3D1.Roi.Clear()
                    ' This point is added without a brush, unlike the DeepSkyBlue points of the
                    ' overview.
                    View3D1.Overlays(Common.OverlayNames_Points).AddPoint(SSP)
                End If

                ' A single target is recorded with its stored angles. Go_Type tells the motion
                ' code to treat it as a move.
                Dis.Go_X.Clear()
                Dis.Go_Y.Clear()
                Dis.Go_Z.Clear()
                Dis.Go_A.Clear()
                Dis.Go_B.Clear()
                Dis.Go_C.Clear()
                Dis.Go_X.Add(P.X)
                Dis.Go_Y.Add(P.Y)
                Dis.Go_Z.Add(P.Z)
                Dis.Go_A.Add(P.A)
                Dis.Go_B.Add(P.B)
                Dis.Go_C.Add(P.C)
                Dis.Go_Type = MachineSetValue.GoTypeInfor.Move
                Dis.Go_Num = 0
            ElseIf TypeOf Obj Is Dispensing.DJ_Start Then
                ' Start step. This branch is handled like Move.
                For i = 0 To Panel3.Controls.Count - 1
                    Panel3.Controls(i).Visible = TypeOf Panel3.Controls(i) Is InterfaceStart
                Next
                ' The start panel is filled first, and the drawing below follows the same ROI
                ' count rules as the move branch.
                InterfaceStart.Init(Obj, Me)

                Dim P As Dispensing.DJ_Start = Obj
                If PLC.Manual(Dis.ProgramNum) Then      '手动编程
                    Select Case View3D1.Roi.Item.Count
                        Case 1
                            If TypeOf View3D1.Roi.Item(0).Shape Is Vision.PointContour3D Then
                                ' The TypeOf check on the line above guards this cast, so it only
                                ' runs when item 0 really is a point.
                                Dim SSP As Vision.PointContour3D = View3D1.Roi.Item(0).Shape
                                SSP.ShowDirArrow = IsShowDirArrow
                                SSP.CanRotate = View3D1.CanRotate
                                ' Updating in place keeps the same ROI object. UpdataPosition
                                ' receives X, Y, Z, B and the corrected C.
                                If SSP.LineNum = LineNum Then
                                    SSP.Point.UpdataPosition(P.X, P.Y, P.Z, P.B, P.C + Vision.TransformPoint.C_ShowCorrection)
                                Else
                                    View3D1.Roi.Clear()
                                    ' The replacement point is tagged with this call's LineNum, so
                                    ' showing the same step again takes the update-in-place path.
                                    SSP = New Vision.PointContour3D(P.X, P.Y, P.Z, P.A, P.B, P.C + Vision.TransformPoint.C_ShowCorrection)
                                    SSP.ShowDirArrow = IsShowDirArrow
                                    SSP.LineNum = LineNum
                                    View3D1.Roi.Add(SSP)
                                End If
                            Else
                                View3D1.Roi.Clear()
                                Dim SSP As Vision.PointContour3D = New Vision.PointContour3D(P.X, P.Y, P.Z, P.A, P.B, P.C + Vision.TransformPoint.C_ShowCorrection)
                                SSP.ShowDirArrow = IsShowDirArrow
                                SSP.LineNum = LineNum
                                View3D1.Roi.Add(SSP)

                            End If

                        ' Any count above 1 is replaced by one new point. For example, the two
                        ' points a group line left behind become a single start point.
                        Case Is > 1
                            View3D1.Roi.Clear()
                            Dim SSP As Vision.PointContour3D = New Vision.PointContour3D(P.X, P.Y, P.Z, P.A, P.B, P.C + Vision.TransformPoint.C_ShowCorrection)
                            SSP.ShowDirArrow = IsShowDirArrow
                            SSP.LineNum = LineNum
                            View3D1.Roi.Add(SSP)
                        Case Else

                            Dim SSP As Vision.PointContour3D = New Vision.PointContour3D(P.X, P.Y, P.Z, P.A, P.B, P.C + Vision.TransformPoint.C_ShowCorrection)
                            SSP.ShowDirArrow = IsShowDirArrow
                            SSP.LineNum = LineNum
                            View3D1.Roi.Add(SSP)
                    End Select
                Else
                    ' The display-only start point keeps its stored attitude and follows
                    ' IsShowDirArrow, just like a move.
                    Dim SSP As Vision.PointContour3D = New Vision.PointContour3D(P.X, P.Y, P.Z, P.A, P.B, P.C + Vision.TransformPoint.C_ShowCorrection)
                    SSP.ShowDirArrow = IsShowDirArrow
                    View3D1.Roi.Clear()
                    View3D1.Overlays(Common.OverlayNames_Points).AddPoint(SSP)
                End If

                Dis.Go_X.Clear()
                Dis.Go_Y.Clear()
                Dis.Go_Z.Clear()
                Dis.Go_A.Clear()
                Dis.Go_B.Clear()
                Dis.Go_C.Clear()
                Dis.Go_X.Add(P.X)
                Dis.Go_Y.Add(P.Y)
                Dis.Go_Z.Add(P.Z)
                Dis.Go_A.Add(P.A)
                Dis.Go_B.Add(P.B)
                Dis.Go_C.Add(P.C)
                ' Only Go_Type Start sets this target apart from a move with the same coordinates.
                ' The lists and Go_Num match the move branch.
                Dis.Go_Type = MachineSetValue.GoTypeInfor.Start
                Dis.Go_Num = 0
            ElseIf TypeOf Obj Is Dispensing.DJ_Line Then
                ' Line step. Same ROI handling as the start step, recorded with Go_Type Line.
                View3D1.Overlays(Common.OverlayNames_Points).Clear()

                ' A line step shows InterfaceLine and then uses the move branch's ROI rules for
                ' its single point.
                For i = 0 To Panel3.Controls.Count - 1
                    Panel3.Controls(i).Visible = TypeOf Panel3.Controls(i) Is InterfaceLine
                Next
                InterfaceLine.Init(Obj, Me)

                Dim P As Dispensing.DJ_Line = Obj
                ' In manual mode the line point becomes draggable in the ROI. Otherwise it is only
                ' drawn in the overlay.
                If PLC.Manual(Dis.ProgramNum) Then      '手动编程
                    Select Case View3D1.Roi.Item.Count
                        Case 1
                            If TypeOf View3D1.Roi.Item(0).Shape Is Vision.PointContour3D Then
                                Dim SSP As Vision.PointContour3D = View3D1.Roi.Item(0).Shape
                                SSP.ShowDirArrow = IsShowDirArrow
                                SSP.CanRotate = View3D1.CanRotate
                                ' A match means the ROI point was created for this same step on an
                                ' earlier call, so it is moved rather than recreated.
                                If SSP.LineNum = LineNum Then
                                    SSP.Point.UpdataPosition(P.X, P.Y, P.Z, P.B, P.C + Vision.TransformPoint.C_ShowCorrection)
                                Else
                                    View3D1.Roi.Clear()
                                    SSP = New Vision.PointContour3D(P.X, P.Y, P.Z, P.A, P.B, P.C + Vision.TransformPoint.C_ShowCorrection)
                                    SSP.ShowDirArrow = IsShowDirArrow
                                    SSP.LineNum = LineNum
                                    View3D1.Roi.Add(SSP)
                                End If
                            Else
                                ' The only ROI item is not a point, so the ROI is rebuilt with a
                                ' fresh point for this line.
                                View3D1.Roi.Clear()
                                Dim SSP As Vision.PointContour3D = New Vision.PointContour3D(P.X, P.Y, P.Z, P.A, P.B, P.C + Vision.TransformPoint.C_ShowCorrection)
                                SSP.ShowDirArrow = IsShowDirArrow
                                SSP.LineNum = LineNum
                                View3D1.Roi.Add(SSP)

                            End If

                        Case Is > 1
                            View3D1.Roi.Clear()
                            Dim SSP As Vision.PointContour3D = New Vision.PointContour3D(P.X, P.Y, P.Z, P.A, P.B, P.C + Vision.TransformPoint.C_ShowCorrection)
                            SSP.ShowDirArrow = IsShowDirArrow
                            SSP.LineNum = LineNum
                            View3D1.Roi.Add(SSP)
                        ' With an empty ROI, the new point is simply added, with no clear needed.
                        Case Else
                            Dim SSP As Vision.PointContour3D = New Vision.PointContour3D(P.X, P.Y, P.Z, P.A, P.B, P.C + Vision.TransformPoint.C_ShowCorrection)
                            SSP.ShowDirArrow = IsShowDirArrow
                            SSP.LineNum = LineNum
                            View3D1.Roi.Add(SSP)
                    End Select
                Else
                    ' The display-only line point keeps its stored attitude in the overlay.
                    Dim SSP As Vision.PointContour3D = New Vision.PointContour3D(P.X, P.Y, P.Z, P.A, P.B, P.C + Vision.TransformPoint.C_ShowCorrection)
                    SSP.ShowDirArrow = IsShowDirArrow
                    View3D1.Roi.Clear()
                    View3D1.Overlays(Common.OverlayNames_Points).AddPoint(SSP)
                End If

                Dis.Go_X.Clear()
                Dis.Go_Y.Clear()
                Dis.Go_Z.Clear()
                Dis.Go_A.Clear()
                Dis.Go_B.Clear()
                Dis.Go_C.Clear()
                Dis.Go_X.Add(P.X)
                Dis.Go_Y.Add(P.Y)
                Dis.Go_Z.Add(P.Z)
                Dis.Go_A.Add(P.A)
                Dis.Go_B.Add(P.B)
                Dis.Go_C.Add(P.C)
                ' Go_Type Line marks the single recorded point as a line target, with Go_Num 0
                ' selecting it.
                Dis.Go_Type = MachineSetValue.GoTypeInfor.Line
                Dis.Go_Num = 0
            ElseIf TypeOf Obj Is Dispensing.DJ_GroupLine Then
                ' Group line, a two-point step. In manual mode ROI item 0 is the start and item 1
                ' is the end, both without rotation.
                View3D1.Overlays(Common.OverlayNames_Points).Clear()

                ' The group-line panel is shown before the two ends are placed.
                For i = 0 To Panel3.Controls.Count - 1
                    Panel3.Controls(i).Visible = TypeOf Panel3.Controls(i) Is InterfaceGroupLine
                Next
                InterfaceGroupLine.Init(Obj, Me)

                ' START_X/Y/Z and END_X/Y/Z are the two ends. The step carries no angles for
                ' either of them.
                Dim P As Dispensing.DJ_GroupLine = Obj
                If PLC.Manual(Dis.ProgramNum) Then      '手动编程
                    ' Step 0 sets up the start point and step 1 the end point, in that order. The
                    ' end point's handling depends on the count the start step left.
                    For idxLine As Integer = 0 To 1
                        ' idxLine is also the ROI index used in the count-2 case. Item 0 is
                        ' therefore the start and item 1 the end.
                        Select Case idxLine
                            Case 0
                                Select Case View3D1.Roi.Item.Count
                                    ' With exactly two items, both are reused and moved in place,
                                    ' and their LineNum is switched to this step.
                                    Case 2
                                        If TypeOf View3D1.Roi.Item(idxLine).Shape Is Vision.PointContour3D Then
                                            Dim SSP As Vision.PointContour3D = View3D1.Roi.Item(idxLine).Shape
                                            ' A reused start point has its arrow turned off. A
                                            ' newly built one below takes IsShowDirArrow instead.
                                            SSP.ShowDirArrow = False
                                            SSP.CanRotate = False
                                            ' B is passed as 0 and C as the display correction
                                            ' alone, so a reused point gets no angle from this
                                            ' step.
                                            SSP.Point.UpdataPosition(P.START_X, P.START_Y, P.START_Z, 0.0, Vision.TransformPoint.C_ShowCorrection)
                                            ' Unlike the single-point branches, the tag is
                                            ' overwritten rather than compared. Any two points
                                            ' left by an earlier two-point step are reused for
                                            ' this one.
                                            If SSP.LineNum <> LineNum Then
                                                SSP.LineNum = LineNum
                                            End If
                                        Else
                                            ' If item 0 is not a point, the ROI is rebuilt from
                                            ' scratch. This leaves a count of 1, so step 1 appends
                                            ' the end point.
                                            View3D1.Roi.Clear()
                                            Dim SSP As Vision.PointContour3D = New Vision.PointContour3D(P.START_X, P.START_Y, P.START_Z, 0.0, 0.0, Vision.TransformPoint.C_ShowCorrection)
                                            SSP.ShowDirArrow = IsShowDirArrow
                                            SSP.CanRotate = False
                                            SSP.LineNum = LineNum
                                            View3D1.Roi.Add(SSP)
                                        End If

                                    ' Any other count is rebuilt from the start point. For
                                    ' example, three leftover items become one here and two after
                                    ' step 1.
                                    Case Else
                                        View3D1.Roi.Clear()
                                        Dim SSP As Vision.PointContour3D = New Vision.PointContour3D(P.START_X, P.START_Y, P.START_Z, 0.0, 0.0, Vision.TransformPoint.C_ShowCorrection)
                                        SSP.ShowDirArrow = IsShowDirArrow
                                        SSP.CanRotate = False
                                        SSP.LineNum = LineNum
                                        View3D1.Roi.Add(SSP)
                                End Select

                            Case 1
                                Select Case View3D1.Roi.Item.Count
                                    Case 2
                                        ' A count of 2 here means step 0 reused both items. A
                                        ' rebuild in step 0 always leaves a count of 1.
                                        If TypeOf View3D1.Roi.Item(idxLine).Shape Is Vision.PointContour3D Then
                                            Dim SSP As Vision.PointContour3D = View3D1.Roi.Item(idxLine).Shape
                                            SSP.ShowDirArrow = False
                                            SSP.CanRotate = False
                                            ' The end point is moved in place with the same zero B
                                            ' and display-only C as the start.
                                            SSP.Point.UpdataPosition(P.END_X, P.END_Y, P.END_Z, 0.0, Vision.TransformPoint.C_ShowCorrection)
                                            If SSP.LineNum <> LineNum Then
                                                SSP.LineNum = LineNum
                                            End If
                                        Else
                                            ' Only item 1 is replaced. Removing it before the Add
                                            ' keeps the end point at index 1.
                                            View3D1.Roi.RemoveAt(1)
                                            Dim SSP As Vision.PointContour3D = New Vision.PointContour3D(P.END_X, P.END_Y, P.END_Z, 0.0, 0.0, Vision.TransformPoint.C_ShowCorrection)
                                            SSP.ShowDirArrow = IsShowDirArrow
                                            SSP.CanRotate = False
                                            SSP.LineNum = LineNum
                                            View3D1.Roi.Add(SSP)
                                        End If

                                    ' Reached when step 0 left a single start point. The end point
                                    ' becomes item 1.
                                    Case Else

                                        Dim SSP As Vision.PointContour3D = New Vision.PointContour3D(P.END_X, P.END_Y, P.END_Z, 0.0, 0.0, Vision.TransformPoint.C_ShowCorrection)
                                        SSP.ShowDirArrow = IsShowDirArrow
                                        SSP.CanRotate = False
                                        SSP.LineNum = LineNum
                                        View3D1.Roi.Add(SSP)
                                End Select

                        End Select
                    Next
                Else
                    ' Outside manual mode both ends are only displayed, without arrows.
                    View3D1.Roi.Clear()
                    ' The two overlay points are added in the same order as in manual mode: start
                    ' first, then end.
                    For idxLine As Integer = 0 To 1
                        Select Case idxLine
                            Case 0
                                ' Both display-only ends use zero A and B and the display
                                ' correction as C.
                                Dim SSP As Vision.PointContour3D = New Vision.PointContour3D(P.START_X, P.START_Y, P.START_Z, 0.0, 0.0, Vision.TransformPoint.C_ShowCorrection)
                                SSP.ShowDirArrow = False
                                View3D1.Overlays(Common.OverlayNames_Points).AddPoint(SSP)
                            Case 1
                                Dim SSP As Vision.PointContour3D = New Vision.PointContour3D(P.END_X, P.END_Y, P.END_Z, 0.0, 0.0, Vision.TransformPoint.C_ShowCorrection)
                                SSP.ShowDirArrow = False
                                View3D1.Overlays(Common.OverlayNames_Points).AddPoint(SSP)
                        End Select
                    Next
                End If

                Dis.Go_X.Clear()
                Dis.Go_Y.Clear()
                Dis.Go_Z.Clear()
                Dis.Go_A.Clear()
                Dis.Go_B.Clear()
                Dis.Go_C.Clear()
                ' Go_X, Go_Y and Go_Z hold two entries, start then end. Go_A, Go_B and Go_C hold a
                ' single 0 each.
                Dis.Go_X.Add(P.START_X)
                Dis.Go_Y.Add(P.START_Y)
                Dis.Go_Z.Add(P.START_Z)
                ' Example: start (0,0,5) and end (10,0,5) give Go_X {0,10}, Go_Y {0,0} and Go_Z
                ' {5,5}.
                Dis.Go_X.Add(P.END_X)
                Dis.Go_Y.Add(P.END_Y)
                Dis.Go_Z.Add(P.END_Z)
                Dis.Go_A.Add(0)
                Dis.Go_B.Add(0)
                Dis.Go_C.Add(0)
                Dis.Go_Type = MachineSetValue.GoTypeInfor.GroupLine
                ' Go_Num is 1 here, unlike the single-point steps that use 0.
                Dis.Go_Num = 1

            ElseIf TypeOf Obj Is Dispensing.DJ_Lines Then
                ' Multi-point line. Only the point picked in the panel (SelectNum) becomes
                ' editable in manual mode.
                View3D1.Overlays(Common.OverlayNames_Points).Clear()

                For i = 0 To Panel3.Controls.Count - 1
                    Panel3.Controls(i).Visible = TypeOf Panel3.Controls(i) Is InterfaceLines
                Next
                ' SelectNum is read only after Init has run for this step.
                InterfaceLines.Init(Obj, Me)
                ' Position and Attitude are indexed together below, both for recording and for
                ' drawing.
                Dim P As Dispensing.DJ_Lines = Obj
                ' An empty point list records nothing. Go_* keeps the previous step's target and
                ' only the ROI is cleared.
                If P.Position.Count > 0 Then

                    Dis.Go_X.Clear()
                    Dis.Go_Y.Clear()
                    Dis.Go_Z.Clear()
                    Dis.Go_A.Clear()
                    Dis.Go_B.Clear()
                    Dis.Go_C.Clear()
                    ' All points are recorded, in table order, with their stored angles. Go_A,
                    ' Go_B and Go_C run in parallel with Go_X, Go_Y and Go_Z.
                    For j As Integer = 0 To P.Position.Count - 1
                        ' Example: points (1,2,3) and (4,5,6) give Go_X {1,4}, Go_Y {2,5} and Go_Z
                        ' {3,6}, and each angle list also holds two entries.
                        Dis.Go_X.Add(P.Position(j).X)
                        Dis.Go_Y.Add(P.Position(j).Y)
                        Dis.Go_Z.Add(P.Position(j).Z)
                        Dis.Go_A.Add(P.Attitude(j).A)
                        Dis.Go_B.Add(P.Attitude(j).B)
                        Dis.Go_C.Add(P.Attitude(j).C)
                    Next
                    Dis.Go_Type = MachineSetValue.GoTypeInfor.Lines
                    ' SelectNum counts from 1. For example, SelectNum 3 gives Go_Num 2, the third
                    ' recorded point. SelectNum 0 gives -1.
                    Dis.Go_Num = InterfaceLines.SelectNum - 1

                    ' With no point picked (SelectNum 0 or less), the targets are still recorded
                    ' but nothing is drawn, and the ROI is left untouched.
                    If InterfaceLines?.SelectNum > 0 Then
                        If PLC.Manual(Dis.ProgramNum) Then      '手动编程
                            ' If SelectNum is larger than the point count, no j matches. Every
                            ' point then goes to the overlay, and the ROI keeps what it had.
                            For j = 0 To P.Position.Count - 1

                                ' The picked point goes into the ROI and every other point into
                                ' the overlay, so only one point can be dragged.
                                If j = InterfaceLines.SelectNum - 1 Then
                                    ' The move branch's count rules apply here to the picked point
                                    ' only. Every ROI read uses index SelectNum - 1, which equals
                                    ' j at this point.
                                    Select Case View3D1.Roi.Item.Count
                                        Case 1
                                            If TypeOf View3D1.Roi.Item(0).Shape Is Vision.PointContour3D Then
                                                Dim SSP As Vision.PointContour3D = View3D1.Roi.Item(0).Shape
                                                SSP.ShowDirArrow = IsShowDirArrow
                                                SSP.CanRotate = View3D1.CanRotate
                                                If SSP.LineNum = LineNum Then
                                                    ' A reused point keeps its ROI object. Only the
                                                    ' position, B and corrected C of the picked entry
                                                    ' are passed.
                                                    SSP.Point.UpdataPosition(P.Position(InterfaceLines.SelectNum - 1).X, P.Position(InterfaceLines.SelectNum - 1).Y, P.Position(InterfaceLines.SelectNum - 1).Z,
                                                                             P.Attitude(InterfaceLines.SelectNum - 1).B, P.Attitude(InterfaceLines.SelectNum - 1).C + Vision.TransformPoint.C_ShowCorrection)
                                                Else
                                                    View3D1.Roi.Clear()
                                                    ' A new ROI point here is built with A set to 0. The
                                                    ' overlay points use their stored A.
                                                    SSP = New Vision.PointContour3D(P.Position(InterfaceLines.SelectNum - 1).X, P.Position(InterfaceLines.SelectNum - 1).Y, P.Position(InterfaceLines.SelectNum - 1).Z,
                                                                                    0, P.Attitude(InterfaceLines.SelectNum - 1).B, P.Attitude(InterfaceLines.SelectNum - 1).C + Vision.TransformPoint.C_ShowCorrection)
                                                    SSP.ShowDirArrow = IsShowDirArrow
                                                    SSP.LineNum = LineNum
                                                    View3D1.Roi.Add(SSP)
                                                End If
                                            Else
                                                View3D1.Roi.Clear()
                                                Dim SSP As Vision.PointContour3D = New Vision.PointContour3D(P.Position(InterfaceLines.SelectNum - 1).X, P.Position(InterfaceLines.SelectNum - 1).Y, P.Position(InterfaceLines.SelectNum - 1).Z,
                                                                                                            0, P.Attitude(InterfaceLines.SelectNum - 1).B, P.Attitude(InterfaceLines.SelectNum - 1).C + Vision.TransformPoint.C_ShowCorrection)
                                                SSP.ShowDirArrow = IsShowDirArrow
                                                SSP.LineNum = LineNum
                                                View3D1.Roi.Add(SSP)

                                            End If

                                        ' Example: SelectNum 2 with three ROI items left over
                                        ' clears the ROI and builds one point from Position(1) and
                                        ' Attitude(1).
                                        Case Is > 1
                                            View3D1.Roi.Clear()
                                            Dim SSP As Vision.PointContour3D = New Vision.PointContour3D(P.Position(InterfaceLines.SelectNum - 1).X, P.Position(InterfaceLines.SelectNum - 1).Y, P.Position(InterfaceLines.SelectNum - 1).Z,
                                                                                                            0, P.Attitude(InterfaceLines.SelectNum - 1).B, P.Attitude(InterfaceLines.SelectNum - 1).C + Vision.TransformPoint.C_ShowCorrection)
                                            SSP.ShowDirArrow = IsShowDirArrow
                                            SSP.LineNum = LineNum
                                            View3D1.Roi.Add(SSP)
                                        Case Else

                                            Dim SSP As Vision.PointContour3D = New Vision.PointContour3D(P.Position(InterfaceLines.SelectNum - 1).X, P.Position(InterfaceLines.SelectNum - 1).Y, P.Position(InterfaceLines.SelectNum - 1).Z,
                                                                                                       0, P.Attitude(InterfaceLines.SelectNum - 1).B, P.Attitude(InterfaceLines.SelectNum - 1).C + Vision.TransformPoint.C_ShowCorrection)
                                            SSP.ShowDirArrow = IsShowDirArrow
                                            SSP.LineNum = LineNum
                                            View3D1.Roi.Add(SSP)
                                    End Select
                                Else
                                    ' Points that are not picked go to the overlay with their full
                                    ' stored attitude and the DeepSkyBlue brush.
                                    Dim SSP As Vision.PointContour3D = New Vision.PointContour3D(P.Position(j).X, P.Position(j).Y, P.Position(j).Z,
                                                                                            P.Attitude(j).A, P.Attitude(j).B, P.Attitude(j).C + Vision.TransformPoint.C_ShowCorrection)
                                    SSP.ShowDirArrow = IsShowDirArrow
                                    View3D1.Overlays(Common.OverlayNames_Points).AddPoint(SSP, System.Windows.Media.Brushes.DeepSkyBlue)

                                End If
                            Next
                        Else
                            ' Outside manual mode every point is only displayed, and the ROI ends
                            ' up empty.
                            For j = 0 To P.Position.Count - 1
                                ' Outside manual mode, each point is drawn without a brush
                                ' argument and with its stored attitude.
                                Dim SSP As Vision.PointContour3D = New Vision.PointContour3D(P.Position(j).X, P.Position(j).Y, P.Position(j).Z,
                                                                                                P.Attitude(j).A, P.Attitude(j).B, P.Attitude(j).C + Vision.TransformPoint.C_ShowCorrection)
                                SSP.ShowDirArrow = IsShowDirArrow
                                View3D1.Roi.Clear()
                                View3D1.Overlays(Common.OverlayNames_Points).AddPoint(SSP)

                            Next

                        End If
                    End If
                Else
                    View3D1.Roi.Clear()
                End If

            ElseIf TypeOf Obj Is Dispensing.DJ_Curve Then
                ' Curve step. Handled like the multi-point line, recorded with Go_Type Curves.
                View3D1.Overlays(Common.OverlayNames_Points).Clear()

                ' The curve panel is shown and filled before SelectNum is read.
                For i = 0 To Panel3.Controls.Count - 1
                    Panel3.Controls(i).Visible = TypeOf Panel3.Controls(i) Is InterfaceCurve
                Next
                InterfaceCurve.Init(Obj, Me)

                ' Curves share the multi-point layout, with Position and Attitude read at the same
                ' index.
                Dim P As Dispensing.DJ_Curve = Obj
                ' An empty point list leaves Go_* unchanged and only clears the ROI.
                If P.Position.Count > 0 Then

                    Dis.Go_X.Clear()
                    Dis.Go_Y.Clear()
                    Dis.Go_Z.Clear()
                    Dis.Go_A.Clear()
                    Dis.Go_B.Clear()
                    Dis.Go_C.Clear()
                    For j As Integer = 0 To P.Position.Count - 1
                        ' Every curve point is recorded in table order, even when SelectNum picks
                        ' only one of them for display.
                        Dis.Go_X.Add(P.Position(j).X)
                        Dis.Go_Y.Add(P.Position(j).Y)
                        Dis.Go_Z.Add(P.Position(j).Z)
                        Dis.Go_A.Add(P.Attitude(j).A)
                        Dis.Go_B.Add(P.Attitude(j).B)
                        Dis.Go_C.Add(P.Attitude(j).C)
                    Next
                    ' Go_Type Curves is the only thing that sets this target apart from a
                    ' multi-point line with the same points.
                    Dis.Go_Type = MachineSetValue.GoTypeInfor.Curves
                    ' SelectNum counts from 1, so SelectNum 1 gives Go_Num 0.
                    Dis.Go_Num = InterfaceCurve.SelectNum - 1

                    ' As with multi-point lines, a SelectNum of 0 or less records the targets but
                    ' leaves the view without points for this step.
                    If InterfaceCurve?.SelectNum > 0 Then
                        If PLC.Manual(Dis.ProgramNum) Then      '手动编程
                            For j = 0 To P.Position.Count - 1

                                ' The picked point alone goes into the ROI. For example, SelectNum
                                ' 1 makes Position(0) draggable and draws the others in the
                                ' overlay.
                                If j = InterfaceCurve.SelectNum - 1 Then
                                    Select Case View3D1.Roi.Item.Count
                                        Case 1
                                            If TypeOf View3D1.Roi.Item(0).Shape Is Vision.PointContour3D Then
                                                Dim SSP As Vision.PointContour3D = View3D1.Roi.Item(0).Shape
                                                SSP.ShowDirArrow = IsShowDirArrow
                                                SSP.CanRotate = View3D1.CanRotate
                                                If SSP.LineNum = LineNum Then
                                                    ' A reused curve point is moved with the picked
                                                    ' entry's position, B and corrected C. A is not
                                                    ' passed.
                                                    SSP.Point.UpdataPosition(P.Position(InterfaceCurve.SelectNum - 1).X, P.Position(InterfaceCurve.SelectNum - 1).Y, P.Position(InterfaceCurve.SelectNum - 1).Z,
                                                                             P.Attitude(InterfaceCurve.SelectNum - 1).B, P.Attitude(InterfaceCurve.SelectNum - 1).C + Vision.TransformPoint.C_ShowCorrection)
                                                Else
                                                    View3D1.Roi.Clear()
                                                    ' A freshly built picked point has A set to 0,
                                                    ' matching the multi-point line branch.
                                                    SSP = New Vision.PointContour3D(P.Position(InterfaceCurve.SelectNum - 1).X, P.Position(InterfaceCurve.SelectNum - 1).Y, P.Position(InterfaceCurve.SelectNum - 1).Z,
                                                                                    0, P.Attitude(InterfaceCurve.SelectNum - 1).B, P.Attitude(InterfaceCurve.SelectNum - 1).C + Vision.TransformPoint.C_ShowCorrection)
                                                    SSP.ShowDirArrow = IsShowDirArrow
                                                    SSP.LineNum = LineNum
                                                    View3D1.Roi.Add(SSP)
                                                End If
                                            Else
                                                View3D1.Roi.Clear()
                                                Dim SSP As Vision.PointContour3D = New Vision.PointContour3D(P.Position(InterfaceCurve.SelectNum - 1).X, P.Position(InterfaceCurve.SelectNum - 1).Y, P.Position(InterfaceCurve.SelectNum - 1).Z,
                                                                                                            0, P.Attitude(InterfaceCurve.SelectNum - 1).B, P.Attitude(InterfaceCurve.SelectNum - 1).C + Vision.TransformPoint.C_ShowCorrection)
                                                SSP.ShowDirArrow = IsShowDirArrow
                                                SSP.LineNum = LineNum
                                                View3D1.Roi.Add(SSP)

                                            End If

                                        ' A count above 1 is replaced by one new point for the
                                        ' picked curve entry.
                                        Case Is > 1
                                            View3D1.Roi.Clear()
                                            Dim SSP As Vision.PointContour3D = New Vision.PointContour3D(P.Position(InterfaceCurve.SelectNum - 1).X, P.Position(InterfaceCurve.SelectNum - 1).Y, P.Position(InterfaceCurve.SelectNum - 1).Z,
                                                                                                           0, P.Attitude(InterfaceCurve.SelectNum - 1).B, P.Attitude(InterfaceCurve.SelectNum - 1).C + Vision.TransformPoint.C_ShowCorrection)
                                            SSP.ShowDirArrow = IsShowDirArrow
                                            SSP.LineNum = LineNum
                                            View3D1.Roi.Add(SSP)
                                        Case Else

                                            Dim SSP As Vision.PointContour3D = New Vision.PointContour3D(P.Position(InterfaceCurve.SelectNum - 1).X, P.Position(InterfaceCurve.SelectNum - 1).Y, P.Position(InterfaceCurve.SelectNum - 1).Z,
                                                                                                      0, P.Attitude(InterfaceCurve.SelectNum - 1).B, P.Attitude(InterfaceCurve.SelectNum - 1).C + Vision.TransformPoint.C_ShowCorrection)
                                            SSP.ShowDirArrow = IsShowDirArrow
                                            SSP.LineNum = LineNum
                                            View3D1.Roi.Add(SSP)
                                    End Select
                                Else
                                    ' Points that are not picked are display-only and keep their
                                    ' full stored attitude.
                                    Dim SSP As Vision.PointContour3D = New Vision.PointContour3D(P.Position(j).X, P.Position(j).Y, P.Position(j).Z,
                                                                                            P.Attitude(j).A, P.Attitude(j).B, P.Attitude(j).C + Vision.TransformPoint.C_ShowCorrection)
                                    SSP.ShowDirArrow = IsShowDirArrow
                                    View3D1.Overlays(Common.OverlayNames_Points).AddPoint(SSP, System.Windows.Media.Brushes.DeepSkyBlue)

                                End If
                            Next
                        Else
                            ' Outside manual mode, no curve point is draggable, and all of them go
                            ' to the overlay.
                            For j = 0 To P.Position.Count - 1
                                Dim SSP As Vision.PointContour3D = New Vision.PointContour3D(P.Position(j).X, P.Position(j).Y, P.Position(j).Z,
                                                                                                P.Attitude(j).A, P.Attitude(j).B, P.Attitude(j).C + Vision.TransformPoint.C_ShowCorrection)
                                SSP.ShowDirArrow = IsShowDirArrow
                                View3D1.Roi.Clear()
                                View3D1.Overlays(Common.OverlayNames_Points).AddPoint(SSP)

                            Next

                        End If
                    End If
                Else
                    View3D1.Roi.Clear()
                End If

            ElseIf TypeOf Obj Is Dispensing.DJ_Dot Then
                ' Dot step. A single point without attitude: no arrow, no rotation, and angles
                ' recorded as 0.
                View3D1.Overlays(Common.OverlayNames_Points).Clear()

                ' The dot panel is shown before the point is placed.
                For i = 0 To Panel3.Controls.Count - 1
                    Panel3.Controls(i).Visible = TypeOf Panel3.Controls(i) Is InterfaceDot
                Next
                InterfaceDot.Init(Obj, Me)

                Dim P As Dispensing.DJ_Dot = Obj
                ' SSP is declared once, before the mode check, and each branch below assigns it.
                Dim SSP As Vision.PointContour3D

                ' In manual mode the dot becomes a draggable ROI point. Otherwise it is only
                ' drawn.
                If PLC.Manual(Dis.ProgramNum) Then      '手动编程
                    Select Case View3D1.Roi.Item.Count
                        Case 1
                            If TypeOf View3D1.Roi.Item(0).Shape Is Vision.PointContour3D Then
                                ' The reused shape is assigned to the shared SSP and then forced
                                ' to show no arrow and allow no rotation.
                                SSP = View3D1.Roi.Item(0).Shape
                                SSP.ShowDirArrow = False
                                SSP.CanRotate = False
                                ' A point from the same line is moved in place with B set to 0 and
                                ' C set to the display correction.
                                If SSP.LineNum = LineNum Then
                                    SSP.Point.UpdataPosition(P.X, P.Y, P.Z, 0.0, Vision.TransformPoint.C_ShowCorrection)
                                Else
                                    View3D1.Roi.Clear()
                                    ' A new dot point is built with all angles zero and C as the
                                    ' display correction only.
                                    SSP = New Vision.PointContour3D(P.X, P.Y, P.Z, 0.0, 0.0, Vision.TransformPoint.C_ShowCorrection)
                                    SSP.ShowDirArrow = False
                                    SSP.LineNum = LineNum
                                    View3D1.Roi.Add(SSP)
                                End If
                            Else
                                ' The single ROI item was not a point, so it is replaced with a
                                ' dot tagged with LineNum.
                                View3D1.Roi.Clear()
                                SSP = New Vision.PointContour3D(P.X, P.Y, P.Z, 0.0, 0.0, Vision.TransformPoint.C_ShowCorrection)
                                SSP.ShowDirArrow = False
                                SSP.LineNum = LineNum
                                View3D1.Roi.Add(SSP)

                            End If

                        ' Leftover points from a two-point step are replaced by the single dot.
                        Case Is > 1
                            View3D1.Roi.Clear()
                            SSP = New Vision.PointContour3D(P.X, P.Y, P.Z, 0.0, 0.0, Vision.TransformPoint.C_ShowCorrection)
                            SSP.ShowDirArrow = False
                            SSP.LineNum = LineNum
                            View3D1.Roi.Add(SSP)
                        Case Else

                            ' With an empty ROI, the dot is simply added with its tag.
                            SSP = New Vision.PointContour3D(P.X, P.Y, P.Z, 0.0, 0.0, Vision.TransformPoint.C_ShowCorrection)
                            SSP.ShowDirArrow = False
                            SSP.LineNum = LineNum
                            View3D1.Roi.Add(SSP)
                    End Select
                Else
                    ' The display-only dot also has zero angles and no arrow.
                    SSP = New Vision.PointContour3D(P.X, P.Y, P.Z, 0.0, 0.0, Vision.TransformPoint.C_ShowCorrection)
                    SSP.ShowDirArrow = False
                    View3D1.Roi.Clear()
                    View3D1.Overlays(Common.OverlayNames_Points).AddPoint(SSP)
                End If

                Dis.Go_X.Clear()
                Dis.Go_Y.Clear()
                Dis.Go_Z.Clear()
                Dis.Go_A.Clear()
                Dis.Go_B.Clear()
                Dis.Go_C.Clear()
                Dis.Go_X.Add(P.X)
                Dis.Go_Y.Add(P.Y)
                Dis.Go_Z.Add(P.Z)
                ' A dot is recorded with zero angles, whatever the parsed step holds.
                Dis.Go_A.Add(0)
                Dis.Go_B.Add(0)
                Dis.Go_C.Add(0)
                ' Go_Type Dot, with Go_Num 0 selecting the only recorded point.
                Dis.Go_Type = MachineSetValue.GoTypeInfor.Dot
                Dis.Go_Num = 0
            ElseIf TypeOf Obj Is Dispensing.DJ_Arc_Pass Then
                ' Arc through a pass point. In manual mode ROI item 0 is the pass point and item 1
                ' is the end point at X/Y/Z.
                View3D1.Overlays(Common.OverlayNames_Points).Clear()

                ' The pass-arc panel is shown before the two points are placed.
                For i = 0 To Panel3.Controls.Count - 1
                    Panel3.Controls(i).Visible = TypeOf Panel3.Controls(i) Is InterfaceArc_Pass
                Next
                InterfaceArc_Pass.Init(Obj, Me)

                ' Pass_X/Y/Z is the pass point, and X/Y/Z with A, B and C is the end point.
                Dim P As Dispensing.DJ_Arc_Pass = Obj
                If PLC.Manual(Dis.ProgramNum) Then      '手动编程
                    For idxLine As Integer = 0 To 1
                        Select Case idxLine
                            Case 0
                                ' Same rebuild rules as the group line: an exact count of 2 is
                                ' reused, and anything else is rebuilt from item 0.
                                Select Case View3D1.Roi.Item.Count
                                    Case 2
                                        ' With a count of 2 and a point at item 0, the pass point
                                        ' is moved in place, whatever its old tag was.
                                        If TypeOf View3D1.Roi.Item(idxLine).Shape Is Vision.PointContour3D Then
                                            Dim SSP As Vision.PointContour3D = View3D1.Roi.Item(idxLine).Shape
                                            SSP.ShowDirArrow = False
                                            SSP.CanRotate = False
                                            ' The pass point gets B 0 and C equal to the display
                                            ' correction, so it shows no attitude.
                                            SSP.Point.UpdataPosition(P.Pass_X, P.Pass_Y, P.Pass_Z, 0.0, Vision.TransformPoint.C_ShowCorrection)
                                            If SSP.LineNum <> LineNum Then
                                                SSP.LineNum = LineNum
                                            End If
                                        Else
                                            ' Item 0 is not a point, so the ROI is rebuilt. Step 1
                                            ' then finds a count of 1 and appends the end point.
                                            View3D1.Roi.Clear()
                                            Dim SSP As Vision.PointContour3D = New Vision.PointContour3D(P.Pass_X, P.Pass_Y, P.Pass_Z, 0.0, 0.0, Vision.TransformPoint.C_ShowCorrection)
                                            SSP.ShowDirArrow = False
                                            SSP.CanRotate = False
                                            SSP.LineNum = LineNum
                                            View3D1.Roi.Add(SSP)
                                        End If

                                    Case Else
                                        ' Any count other than 2 is rebuilt from the pass point
                                        ' alone.
                                        View3D1.Roi.Clear()
                                        Dim SSP As Vision.PointContour3D = New Vision.PointContour3D(P.Pass_X, P.Pass_Y, P.Pass_Z, 0.0, 0.0, Vision.TransformPoint.C_ShowCorrection)
                                        SSP.ShowDirArrow = False
                                        SSP.CanRotate = False
                                        SSP.LineNum = LineNum
                                        View3D1.Roi.Add(SSP)
                                End Select

                            ' The end point keeps rotation as View3D1 allows, and its angles come
                            ' from the step. The pass point stays fixed at zero angles.
                            Case 1
                                Select Case View3D1.Roi.Item.Count
                                    Case 2
                                        If TypeOf View3D1.Roi.Item(idxLine).Shape Is Vision.PointContour3D Then
                                            Dim SSP As Vision.PointContour3D = View3D1.Roi.Item(idxLine).Shape
                                            ' A reused end point gets CanRotate from View3D1, but
                                            ' its ShowDirArrow is not changed here.
                                            SSP.CanRotate = View3D1.CanRotate
                                            ' The end point is moved with its stored B and
                                            ' corrected C. A is not passed.
                                            SSP.Point.UpdataPosition(P.X, P.Y, P.Z, P.B, P.C + Vision.TransformPoint.C_ShowCorrection)
                                            If SSP.LineNum <> LineNum Then
                                                SSP.LineNum = LineNum
                                            End If
                                        Else
                                            ' Only the end point is replaced, which keeps it at
                                            ' index 1 behind the pass point.
                                            View3D1.Roi.RemoveAt(1)
                                            ' A replacement end point carries the step's A as
                                            ' well, and it follows IsShowDirArrow.
                                            Dim SSP As Vision.PointContour3D = New Vision.PointContour3D(P.X, P.Y, P.Z, P.A, P.B, P.C + Vision.TransformPoint.C_ShowCorrection)
                                            SSP.ShowDirArrow = IsShowDirArrow
                                            SSP.LineNum = LineNum
                                            View3D1.Roi.Add(SSP)
                                        End If

                                    Case Else

                                        ' With the count of 1 left by step 0, the end point is
                                        ' appended as item 1.
                                        Dim SSP As Vision.PointContour3D = New Vision.PointContour3D(P.X, P.Y, P.Z, P.A, P.B, P.C + Vision.TransformPoint.C_ShowCorrection)
                                        SSP.ShowDirArrow = IsShowDirArrow
                                        SSP.LineNum = LineNum
                                        View3D1.Roi.Add(SSP)
                                End Select

                        End Select
                    Next
                Else
                    ' Outside manual mode, the ROI is emptied and both points are drawn in the
                    ' overlay only.
                    View3D1.Roi.Clear()

                    For idxLine As Integer = 0 To 1
                        Select Case idxLine
                            Case 0
                                ' The display-only pass point has no arrow and zero angles.
                                Dim SSP As Vision.PointContour3D = New Vision.PointContour3D(P.Pass_X, P.Pass_Y, P.Pass_Z, 0.0, 0.0, Vision.TransformPoint.C_ShowCorrection)
                                SSP.ShowDirArrow = False
                                View3D1.Overlays(Common.OverlayNames_Points).AddPoint(SSP)
                            Case 1
                                ' The display-only end point keeps the step's attitude and follows
                                ' IsShowDirArrow.
                                Dim SSP As Vision.PointContour3D = New Vision.PointContour3D(P.X, P.Y, P.Z, P.A, P.B, P.C + Vision.TransformPoint.C_ShowCorrection)
                                SSP.ShowDirArrow = IsShowDirArrow
                                View3D1.Overlays(Common.OverlayNames_Points).AddPoint(SSP)
                        End Select
                    Next

                End If

                Dis.Go_X.Clear()
                Dis.Go_Y.Clear()
                Dis.Go_Z.Clear()
                Dis.Go_A.Clear()
                Dis.Go_B.Clear()
                Dis.Go_C.Clear()
                ' The recorded order is the reverse of the ROI order, end point first and then the
                ' pass point. For example, Go_X = {X, Pass_X}. Go_A, Go_B and Go_C hold the end
                ' point's angles only.
                Dis.Go_X.Add(P.X)
                Dis.Go_Y.Add(P.Y)
                Dis.Go_Z.Add(P.Z)
                Dis.Go_A.Add(P.A)
                Dis.Go_B.Add(P.B)
                Dis.Go_C.Add(P.C)
                Dis.Go_X.Add(P.Pass_X)
                Dis.Go_Y.Add(P.Pass_Y)
                Dis.Go_Z.Add(P.Pass_Z)

                ' With Go_Num 0, the entry at index 0 is the end point, not the pass point.
                Dis.Go_Type = MachineSetValue.GoTypeInfor.Arc_Pass
                Dis.Go_Num = 0

            ElseIf TypeOf Obj Is Dispensing.DJ_Arc_Cen Then
                ' Arc by centre. ROI item 0 is the centre, drawn at the step's Z, and item 1 is
                ' the end point.
                View3D1.Overlays(Common.OverlayNames_Points).Clear()

                ' The centre-arc panel is shown before the two points are placed.
                For i = 0 To Panel3.Controls.Count - 1
                    Panel3.Controls(i).Visible = TypeOf Panel3.Controls(i) Is InterfaceArc_Cen
                Next
                InterfaceArc_Cen.Init(Obj, Me)

                ' Cen_X and Cen_Y give the centre. The step's single Z serves both the centre and
                ' the end point.
                Dim P As Dispensing.DJ_Arc_Cen = Obj

                If PLC.Manual(Dis.ProgramNum) Then      '手动编程

                    ' Same two-step rebuild as the pass arc. The centre is fixed at zero angles,
                    ' and the end point can rotate as View3D1 allows.
                    For idxLine As Integer = 0 To 1
                        Select Case idxLine
                            Case 0
                                Select Case View3D1.Roi.Item.Count
                                    Case 2
                                        ' With a count of 2 and a point at item 0, the centre
                                        ' point is reused and its tag is switched to LineNum.
                                        If TypeOf View3D1.Roi.Item(idxLine).Shape Is Vision.PointContour3D Then
                                            Dim SSP As Vision.PointContour3D = View3D1.Roi.Item(idxLine).Shape
                                            SSP.ShowDirArrow = False
                                            SSP.CanRotate = False
                                            ' Example: centre (5,5) with Z 2 puts the ROI point at
                                            ' (5,5,2), with B 0 and C as the display correction.
                                            SSP.Point.UpdataPosition(P.Cen_X, P.Cen_Y, P.Z, 0.0, Vision.TransformPoint.C_ShowCorrection)
                                            If SSP.LineNum <> LineNum Then
                                                SSP.LineNum = LineNum
                                            End If
                                        Else
                                            View3D1.Roi.Clear()
                                            Dim SSP As Vision.PointContour3D = New Vision.PointContour3D(P.Cen_X, P.Cen_Y, P.Z, 0.0, 0.0, Vision.TransformPoint.C_ShowCorrection)
                                            SSP.ShowDirArrow = False
                                            SSP.CanRotate = False
                                            SSP.LineNum = LineNum
                                            View3D1.Roi.Add(SSP)
                                        End If

                                    Case Else
                                        View3D1.Roi.Clear()
                                        ' Any count other than 2 is rebuilt from the centre point
                                        ' alone, leaving a count of 1 for step 1.
                                        Dim SSP As Vision.PointContour3D = New Vision.PointContour3D(P.Cen_X, P.Cen_Y, P.Z, 0.0, 0.0, Vision.TransformPoint.C_ShowCorrection)
                                        SSP.ShowDirArrow = False
                                        SSP.CanRotate = False
                                        SSP.LineNum = LineNum
                                        View3D1.Roi.Add(SSP)
                                End Select

                            Case 1
                                Select Case View3D1.Roi.Item.Count
                                    Case 2
                                        ' A count of 2 here means step 0 reused item 0, so item 1
                                        ' is treated as the end point.
                                        If TypeOf View3D1.Roi.Item(idxLine).Shape Is Vision.PointContour3D Then
                                            Dim SSP As Vision.PointContour3D = View3D1.Roi.Item(idxLine).Shape
                                            SSP.CanRotate = View3D1.CanRotate
                                            ' The end point is moved with its stored B and
                                            ' corrected C, and CanRotate follows View3D1.
                                            SSP.Point.UpdataPosition(P.X, P.Y, P.Z, P.B, P.C + Vision.TransformPoint.C_ShowCorrection)
                                            If SSP.LineNum <> LineNum Then
                                                SSP.LineNum = LineNum
                                            End If
                                        Else
                                            ' Only item 1 is replaced, so the centre keeps index 0
                                            ' and the new end point takes index 1.
                                            View3D1.Roi.RemoveAt(1)
                                            Dim SSP As Vision.PointContour3D = New Vision.PointContour3D(P.X, P.Y, P.Z, P.A, P.B, P.C + Vision.TransformPoint.C_ShowCorrection)
                                            SSP.ShowDirArrow = IsShowDirArrow
                                            SSP.LineNum = LineNum
                                            View3D1.Roi.Add(SSP)
                                        End If

                                    Case Else

                                        ' With a count of 1 left by step 0, the end point is
                                        ' appended as item 1.
                                        Dim SSP As Vision.PointContour3D = New Vision.PointContour3D(P.X, P.Y, P.Z, P.A, P.B, P.C + Vision.TransformPoint.C_ShowCorrection)
                                        SSP.ShowDirArrow = IsShowDirArrow
                                        SSP.LineNum = LineNum
                                        View3D1.Roi.Add(SSP)
                                End Select

                        End Select
                    Next
                Else
                    ' Outside manual mode, both points are display-only. The centre comes first,
                    ' then the end point.
                    View3D1.Roi.Clear()
                    For idxLine As Integer = 0 To 1
                        Select Case idxLine
                            Case 0
                                ' The display-only centre has no arrow and sits at the step's Z.
                                Dim SSP As Vision.PointContour3D = New Vision.PointContour3D(P.Cen_X, P.Cen_Y, P.Z, 0.0, 0.0, Vision.TransformPoint.C_ShowCorrection)
                                SSP.ShowDirArrow = False
                                View3D1.Overlays(Common.OverlayNames_Points).AddPoint(SSP)
                            Case 1
                                Dim SSP As Vision.PointContour3D = New Vision.PointContour3D(P.X, P.Y, P.Z, P.A, P.B, P.C + Vision.TransformPoint.C_ShowCorrection)
                                SSP.ShowDirArrow = IsShowDirArrow
                                View3D1.Overlays(Common.OverlayNames_Points).AddPoint(SSP)
                        End Select
                    Next

                End If


                Dis.Go_X.Clear()
                Dis.Go_Y.Clear()
                Dis.Go_Z.Clear()
                Dis.Go_A.Clear()
                Dis.Go_B.Clear()
                Dis.Go_C.Clear()
                ' End point first, then the centre. The centre reuses Z, so Go_Z = {Z, Z}. Go_A,
                ' Go_B and Go_C hold one entry each.
                Dis.Go_X.Add(P.X)
                Dis.Go_Y.Add(P.Y)
                Dis.Go_Z.Add(P.Z)
                ' The centre's X and Y follow the end point in the lists, so Go_X = {X, Cen_X} and
                ' Go_Y = {Y, Cen_Y}.
                Dis.Go_X.Add(P.Cen_X)
                Dis.Go_Y.Add(P.Cen_Y)
                Dis.Go_Z.Add(P.Z)
                Dis.Go_A.Add(P.A)
                Dis.Go_B.Add(P.B)
                Dis.Go_C.Add(P.C)

                ' As with the pass arc, Go_Num 0 selects the end point at index 0.
                Dis.Go_Type = MachineSetValue.GoTypeInfor.Arc_Cen
                Dis.Go_Num = 0
            ElseIf TypeOf Obj Is Dispensing.DJ_Vision Then

                ' Vision step. It is always drawn in the overlay as a cross and never placed in
                ' the ROI, so it cannot be dragged, even in manual mode.
                View3D1.Roi.Clear()
                View3D1.Overlays(Common.OverlayNames_Points).Clear()
                ' The vision panel is shown after the view has been emptied.
                For i = 0 To Panel3.Controls.Count - 1
                    Panel3.Controls(i).Visible = TypeOf Panel3.Controls(i) Is InterfaceVision
                Next
                InterfaceVision.Init(Obj, Me)

                Dim P As Dispensing.DJ_Vision = Obj
                ' The vision point keeps its full stored attitude, with C corrected for display.
                Dim SP As Vision.PointContour3D = New Vision.PointContour3D(P.X, P.Y, P.Z, P.A, P.B, P.C + Vision.TransformPoint.C_ShowCorrection)
                SP.ShowDirArrow = IsShowDirArrow
                SP.Symbol = Vision.PointContour3D.PointSymbolType.Cross
                ' The DeepSkyBlue brush matches the overview, but the cross symbol sets the point
                ' apart from dispensing points.
                View3D1.Overlays(Common.OverlayNames_Points).AddPoint(SP, System.Windows.Media.Brushes.DeepSkyBlue)

                ' A vision step records its point with the stored angles, just like a move.
                Dis.Go_X.Clear()
                Dis.Go_Y.Clear()
                Dis.Go_Z.Clear()
                Dis.Go_A.Clear()
                Dis.Go_B.Clear()
                Dis.Go_C.Clear()

                Dis.Go_X.Add(P.X)
                Dis.Go_Y.Add(P.Y)
                Dis.Go_Z.Add(P.Z)
                Dis.Go_A.Add(P.A)
                Dis.Go_B.Add(P.B)
                Dis.Go_C.Add(P.C)
                ' Go_Type Vision, with Go_Num 0 selecting the single point.
                Dis.Go_Type = MachineSetValue.GoTypeInfor.Vision
                Dis.Go_Num = 0
            ElseIf TypeOf Obj Is Dispensing.DJ_AOI Then

                ' AOI step. Display only, like the vision step, recorded as Vision_AOI.
                View3D1.Roi.Clear()
                View3D1.Overlays(Common.OverlayNames_Points).Clear()
                ' AOI steps show InterfaceAoi and draw one cross in the overlay.
                For i = 0 To Panel3.Controls.Count - 1
                    Panel3.Controls(i).Visible = TypeOf Panel3.Controls(i) Is InterfaceAoi
                Next
                InterfaceAoi.Init(Obj, Me)

                Dim P As Dispensing.DJ_AOI = Obj
                ' The AOI point is built like the vision point, with C corrected only for display.
                Dim SP As Vision.PointContour3D = New Vision.PointContour3D(P.X, P.Y, P.Z, P.A, P.B, P.C + Vision.TransformPoint.C_ShowCorrection)
                SP.ShowDirArrow = IsShowDirArrow
                SP.Symbol = Vision.PointContour3D.PointSymbolType.Cross
                View3D1.Overlays(Common.OverlayNames_Points).AddPoint(SP, System.Windows.Media.Brushes.DeepSkyBlue)

                Dis.Go_X.Clear()
                Dis.Go_Y.Clear()
                Dis.Go_Z.Clear()
                Dis.Go_A.Clear()
                Dis.Go_B.Clear()
                Dis.Go_C.Clear()

                Dis.Go_X.Add(P.X)
                Dis.Go_Y.Add(P.Y)
                Dis.Go_Z.Add(P.Z)
                Dis.Go_A.Add(P.A)
                Dis.Go_B.Add(P.B)
                Dis.Go_C.Add(P.C)
                ' Go_Type Vision_AOI, with Go_Num 0 selecting the single recorded point.
                Dis.Go_Type = MachineSetValue.GoTypeInfor.Vision_AOI
                Dis.Go_Num = 0
            ElseIf TypeOf Obj Is Dispensing.DJ_Altimetry Then

                ' Altimetry step. Display only, like the vision step, recorded as
                ' Vision_Altimetry.
                View3D1.Roi.Clear()
                View3D1.Overlays(Common.OverlayNames_Points).Clear()
                ' Altimetry steps show InterfaceAltimetry and draw one cross.
                For i = 0 To Panel3.Controls.Count - 1
                    Panel3.Controls(i).Visible = TypeOf Panel3.Controls(i) Is InterfaceAltimetry
                Next
                InterfaceAltimetry.Init(Obj, Me)

                Dim P As Dispensing.DJ_Altimetry = Obj
                ' The altimetry point uses the stored attitude and the same display correction on
                ' C.
                Dim SP As Vision.PointContour3D = New Vision.PointContour3D(P.X, P.Y, P.Z, P.A, P.B, P.C + Vision.TransformPoint.C_ShowCorrection)
                SP.ShowDirArrow = IsShowDirArrow
                SP.Symbol = Vision.PointContour3D.PointSymbolType.Cross
                View3D1.Overlays(Common.OverlayNames_Points).AddPoint(SP, System.Windows.Media.Brushes.DeepSkyBlue)

                Dis.Go_X.Clear()
                Dis.Go_Y.Clear()
                Dis.Go_Z.Clear()
                Dis.Go_A.Clear()
                Dis.Go_B.Clear()
                Dis.Go_C.Clear()

                Dis.Go_X.Add(P.X)
                Dis.Go_Y.Add(P.Y)
                Dis.Go_Z.Add(P.Z)
                Dis.Go_A.Add(P.A)
                Dis.Go_B.Add(P.B)
                Dis.Go_C.Add(P.C)
                ' Go_Type Vision_Altimetry, with Go_Num 0 selecting the single recorded point.
                Dis.Go_Type = MachineSetValue.GoTypeInfor.Vision_Altimetry
                Dis.Go_Num = 0
            Else
                ' Any other step type hides every panel and empties the view. Dis.Go_* is left as
                ' it was.
                View3D1.Roi.Clear()
                ' Both the ROI and the points overlay end up empty for an unrecognised step.
                View3D1.Overlays(Common.OverlayNames_Points).Clear()
                For i = 0 To Panel3.Controls.Count - 1
                    ' No panel in Panel3 stays visible, unlike the other branches, which leave
                    ' exactly their own panel showing.
                    Panel3.Controls(i).Visible = False
                Next
            End If
        Catch ex As Exception
            ' Any exception in a branch is shown to the user and not rethrown. Views and Go_* may
            ' be left partly updated.
            MsgBox(ex.ToString)
        Finally
            ' This runs after MsgBox returns, so after an error LoadComp becomes True only once
            ' the user has closed the message.
            LoadComp = True
        End Try
    End Sub

End Class
End Namespace
