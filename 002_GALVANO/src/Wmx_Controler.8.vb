' Drives multi-axis point moves and table-driven UV dwell sequences from a scan loop, with each
' method called once per scan and moving its work forward by one step at a time. DotMove groups
' eight axes into one absolute linear move toward their stored dot positions. It records the axis
' group on the first axis. The ContinueMove_UV overloads walk a table of points: move to each
' point through the single-axis DotMove, optionally switch a cylinder valve, hold UV for that
' row's time on an internal PLC timer, and advance. All overloads share PLC.DotBusy as a lock, so
' only one table sequence runs at a time.
Imports Garretor.App
Imports Garretor.App.WMX3Api.CLRWrapper
Namespace GALVANO
Partial Public NotInheritable Class Wmx_Controler
    Inherits Wmx_ControlerBase


#Region "多维缩时"


#Region "固定流量UV控制"
    ''' <summary>
    ''' Called each scan, with RunNum selecting a slot in every axis's dot tables. It does nothing
    ''' while the PLC is stopped or while any axis reports DOGP.
    ''' </summary>
    Public Shared Sub DotMove(Axis1 As Wmx_Axis,
                              Axis2 As Wmx_Axis,
                              Axis3 As Wmx_Axis,
                              Axis4 As Wmx_Axis,
                              Axis5 As Wmx_Axis,
                              Axis6 As Wmx_Axis,
                              Axis7 As Wmx_Axis,
                              Axis8 As Wmx_Axis,
                              RunNum As UShort)


        If Not PLC.PLCRun Then
            Exit Sub
        End If


        If Axis1.DOGP OrElse
            Axis2.DOGP OrElse
            Axis3.DOGP OrElse
            Axis4.DOGP OrElse
            Axis5.DOGP OrElse
            Axis6.DOGP OrElse
            Axis7.DOGP OrElse
            Axis8.DOGP Then
            Exit Sub
        End If

        Dim Flag As Boolean = True


        ' Select Case on True runs only the first Case whose expression is True. Branch order
        ' therefore sets priority: completion is checked before a new start, and a new start
        ' before monitoring a running move.
        Select Case Flag

            ' Every axis flags this slot as reached: clear the run markers on all axes, and stop
            ' the Axis1 stopwatch that was started when the move was issued.
            Case Axis1.DotFlag(RunNum) AndAlso Axis2.DotFlag(RunNum) AndAlso Axis3.DotFlag(RunNum) AndAlso Axis4.DotFlag(RunNum) AndAlso Axis5.DotFlag(RunNum) AndAlso Axis6.DotFlag(RunNum) AndAlso Axis7.DotFlag(RunNum) AndAlso Axis8.DotFlag(RunNum)
                Axis1.DotRunReset()
                Axis2.DotRunReset()
                Axis3.DotRunReset()
                Axis4.DotRunReset()
                Axis5.DotRunReset()
                Axis6.DotRunReset()
                Axis7.DotRunReset()
                Axis8.DotRunReset()
                If Axis1.St.IsRunning Then
                    Axis1.St.Stop()
                End If
            ' A move starts only when all axes are homed and at least one axis is not yet at its
            ' dot position. If all eight are already there, no move is issued.
            Case Axis1.Home_OK AndAlso Axis2.Home_OK AndAlso Axis3.Home_OK AndAlso Axis4.Home_OK AndAlso Axis5.Home_OK AndAlso Axis6.Home_OK AndAlso Axis7.Home_OK AndAlso Axis8.Home_OK AndAlso Not (Axis1.DotRun(RunNum) AndAlso Axis1.DOGP) AndAlso Not (PositionQE(Axis1.Position, Axis1.DotPosition(RunNum)) AndAlso PositionQE(Axis2.Position, Axis2.DotPosition(RunNum)) AndAlso PositionQE(Axis3.Position, Axis3.DotPosition(RunNum)) AndAlso PositionQE(Axis4.Position, Axis4.DotPosition(RunNum)) AndAlso PositionQE(Axis5.Position, Axis5.DotPosition(RunNum)) AndAlso PositionQE(Axis6.Position, Axis6.DotPosition(RunNum)) AndAlso PositionQE(Axis7.Position, Axis7.DotPosition(RunNum)) AndAlso PositionQE(Axis8.Position, Axis8.DotPosition(RunNum)))
                ' Line8 moves all eight axes together in absolute mode, using Axis1's velocity for
                ' this slot as the speed. Only a True return records the group and marks the slot
                ' running, so a refused command is tried again on a later scan.
                If Line8(Axis1,
                        Axis2,
                        Axis3,
                        Axis4,
                        Axis5,
                        Axis6,
                        Axis7,
                        Axis8,
                        Axis1.DotPosition(RunNum),
                        Axis2.DotPosition(RunNum),
                        Axis3.DotPosition(RunNum),
                        Axis4.DotPosition(RunNum),
                        Axis5.DotPosition(RunNum),
                        Axis6.DotPosition(RunNum),
                        Axis7.DotPosition(RunNum),
                        Axis8.DotPosition(RunNum),
                        Axis1.DotMaxVel(RunNum),
                        Posi_Mode.绝对
                        ) Then

                    Axis1.DotRunReset()
                    Axis2.DotRunReset()
                    Axis3.DotRunReset()
                    Axis4.DotRunReset()
                    Axis5.DotRunReset()
                    Axis6.DotRunReset()
                    Axis7.DotRunReset()
                    Axis8.DotRunReset()
                    ' Row RunNum of Axis1's list holds the axis numbers of the group in columns 0
                    ' to 7.
                    Axis1.Vector_AxisList(RunNum, 0) = Axis1.Num
                    Axis1.Vector_AxisList(RunNum, 1) = Axis2.Num
                    Axis1.Vector_AxisList(RunNum, 2) = Axis3.Num
                    Axis1.Vector_AxisList(RunNum, 3) = Axis4.Num
                    Axis1.Vector_AxisList(RunNum, 4) = Axis5.Num
                    Axis1.Vector_AxisList(RunNum, 5) = Axis6.Num
                    Axis1.Vector_AxisList(RunNum, 6) = Axis7.Num
                    Axis1.Vector_AxisList(RunNum, 7) = Axis8.Num
                    ' 7 matches the last column index written just above.
                    Axis1.Vector_Num(RunNum) = 7
                    Axis1.DotRun(RunNum) = True
                    ' Stop, Reset, Start restarts the stopwatch from zero for this move.
                    Axis1.St.Stop()
                    Axis1.St.Reset()
                    Axis1.St.Start()
                End If
            ' While the slot runs, each axis's dot position is compared with the target it is
            ' moving to. If any of them was changed, the run mark is dropped so that a later scan
            ' can issue a move to the new points.
            Case Axis1.DotRun(RunNum)
                If Not DecQE(Axis1.DotPosition(RunNum), Axis1.TargetPos) OrElse Not DecQE(Axis2.DotPosition(RunNum), Axis2.TargetPos) OrElse Not DecQE(Axis3.DotPosition(RunNum), Axis3.TargetPos) OrElse Not DecQE(Axis4.DotPosition(RunNum), Axis4.TargetPos) OrElse Not DecQE(Axis5.DotPosition(RunNum), Axis5.TargetPos) OrElse Not DecQE(Axis6.DotPosition(RunNum), Axis6.TargetPos) OrElse Not DecQE(Axis7.DotPosition(RunNum), Axis7.TargetPos) OrElse Not DecQE(Axis8.DotPosition(RunNum), Axis8.TargetPos) Then
                    Axis1.DotRun(RunNum) = False
                End If

        End Select

    End Sub


    ''' <summary>
    ''' UV多维固定点位连续控制
    ''' </summary>
    Public Shared Sub ContinueMove_UV(Num As Short,
                                      AxisX As Wmx_Axis,
                                      AxisY As Wmx_Axis,
                                      AxisZ As Cylinder,
                                      DataTable As BaseStructure.UV_Type(),
                                      EN As Boolean,
                                      Wait As Boolean,
                                      ByRef UV As Boolean,
                                      ByRef Run As Boolean,
                                      Optional UpEn As Boolean = True)

        ' Step flags that persist between calls: row Num (0 to 3) picks one of four independent
        ' channels, and columns 0 to 5 are the steps: valve off, index check, move, valve on,
        ' dwell, final valve off. These arrays belong to this overload only.
        Static Flag(3, 5) As Boolean
        ' Current table row for each channel.
        Static DotNum(3) As Integer

        If PLC.PLCRun Then
            ' Tim_Internal stays True for the whole body and is cleared at the end, bracketing the
            ' internal timer call below.
            PLC.Tim_Internal = True
            ' Dropping EN or Run at any step clears every step and forces the caller's Run to
            ' False. UV and DotBusy are released only if this channel was mid-sequence, so an idle
            ' channel never frees a lock held by another sequence.
            If Not EN OrElse Not Run Then
                If Flag(Num, 0) OrElse Flag(Num, 1) OrElse Flag(Num, 2) OrElse Flag(Num, 3) OrElse Flag(Num, 4) OrElse Flag(Num, 5) Then
                    UV = False
                    PLC.DotBusy = False
                End If
                Flag(Num, 0) = False
                Flag(Num, 1) = False
                Flag(Num, 2) = False
                Flag(Num, 3) = False
                Flag(Num, 4) = False
                Flag(Num, 5) = False
                Run = False
            End If


            If Run Then
                ' A start needs this channel idle and DotBusy free. Claiming DotBusy here blocks
                ' every other ContinueMove_UV sequence until this one finishes or is cancelled.
                If Not Flag(Num, 0) AndAlso Not Flag(Num, 1) AndAlso Not Flag(Num, 2) AndAlso Not Flag(Num, 3) AndAlso Not Flag(Num, 4) AndAlso Not Flag(Num, 5) AndAlso Not PLC.DotBusy Then
                    DotNum(Num) = 0
                    PLC.DotBusy = True
                    Flag(Num, 0) = True
                End If
            End If

            If Flag(Num, 0) Then
                ' Step 0 holds while Wait is set. With UpEn the valve is switched off and the step
                ' waits for AxisZ.Off. With UpEn False the cylinder is left alone and the step
                ' passes at once.
                If EN AndAlso Not Wait Then
                    If UpEn Then
                        AxisZ.Valve = False
                    End If

                    If AxisZ.Off OrElse UpEn = False Then
                        Flag(Num, 0) = False
                        Flag(Num, 1) = True
                    End If
                End If
            End If

            If Flag(Num, 1) Then
                If EN Then
                    ' If another row remains, go on to move to it. Past the last row, reset the
                    ' index to 0 and go to the final step. With 3 rows, moves run for DotNum 0, 1
                    ' and 2, and the sequence ends at 3.
                    If DotNum(Num) < DataTable.Length Then
                        Flag(Num, 1) = False
                        Flag(Num, 2) = True
                    Else
                        DotNum(Num) = 0
                        Flag(Num, 1) = False
                        Flag(Num, 5) = True
                    End If
                End If
            End If

            If Flag(Num, 2) Then
                If Not Wait Then
                    ' The last dot slot of each axis serves as the target for the current row. The
                    ' table X and Y are offsets from each axis's dot slot 0: with slot 0 at 100
                    ' and a row X of 5, the axis goes to 105.
                    AxisX.DotPosition(AxisX.DotCount - 1) = DataTable(DotNum(Num)).X + AxisX.DotPosition(0)
                    AxisY.DotPosition(AxisY.DotCount - 1) = DataTable(DotNum(Num)).Y + AxisY.DotPosition(0)
                    ' The single-axis DotMove is called on every scan of this step until both axes
                    ' flag that slot as reached.
                    DotMove(AxisX, AxisX.DotCount - 1)
                    DotMove(AxisY, AxisY.DotCount - 1)
                    If AxisX.DotFlag(AxisX.DotCount - 1) AndAlso AxisY.DotFlag(AxisY.DotCount - 1) Then
                        Flag(Num, 2) = False
                        Flag(Num, 3) = True
                    End If
                End If
            End If

            If Flag(Num, 3) Then
                If EN AndAlso Not Wait Then
                    ' The valve is switched on and UV is set straight away, but the dwell starts
                    ' only after AxisZ.On is seen.
                    AxisZ.Valve = True
                    UV = True
                    If AxisZ.On Then
                        Flag(Num, 3) = False
                        Flag(Num, 4) = True
                    End If
                End If
            End If

            ' The timer is driven on every call, with a False input except during step 4 while UV
            ' is on. Its preset is the current row's Tim in the _10ms base, counting down.
            ' DataTable(DotNum) is read on every running call, so the table needs at least one
            ' row. DotNum is reset to 0 before it can pass the end.
            PLC.T(PLC.InternalTimAddr).Tim(If(Flag(Num, 4), UV, False), DataTable(DotNum(Num)).Tim, TIM_Type._10ms, Dir._Sub)
            ' When the dwell expires, the index moves to the next row and control returns to the
            ' index check.
            If PLC.T(PLC.InternalTimAddr).Out Then
                If EN Then
                    DotNum(Num) += 1
                    Flag(Num, 4) = False
                    Flag(Num, 1) = True
                End If
            End If

            If Flag(Num, 5) Then
                ' The final step switches the valve off as in step 0. It then ends the sequence by
                ' clearing UV, freeing DotBusy and setting the caller's Run to False, which tells
                ' the caller the table is done.
                If EN AndAlso Not Wait Then
                    If UpEn Then
                        AxisZ.Valve = False
                    End If

                    If AxisZ.Off OrElse UpEn = False Then
                        Flag(Num, 5) = False
                        UV = False
                        PLC.DotBusy = False
                        Run = False
                    End If
                End If
            End If

            PLC.Tim_Internal = False
            ' Each call moves InternalTimAddr on by one, so consecutive calls in a scan use
            ' consecutive timer slots.
            PLC.InternalTimAddr += 1US
        End If

    End Sub

    ''' <summary>
    ''' UV单维度固定点位连续控制
    ''' </summary>
    Public Shared Sub ContinueMove_UV(Num As Short,
                                      AxisX As Wmx_Axis,
                                      AxisZ As Cylinder,
                                      DataTable As BaseStructure.UV_Type(),
                                      EN As Boolean,
                                      Wait As Boolean,
                                      ByRef UV As Boolean,
                                      ByRef Run As Boolean,
                                      OriginPos As Double,
                                      Optional UpEn As Boolean = True)

        ' Separate persisting state from the two-axis cylinder overload, with the same six steps
        ' and four channels. Num values here do not collide with channels of other overloads; only
        ' DotBusy is shared.
        Static Flag(3, 5) As Boolean
        Static DotNum(3) As Integer

        If PLC.PLCRun Then
            PLC.Tim_Internal = True
            If Not EN OrElse Not Run Then
                If Flag(Num, 0) OrElse Flag(Num, 1) OrElse Flag(Num, 2) OrElse Flag(Num, 3) OrElse Flag(Num, 4) OrElse Flag(Num, 5) Then
                    UV = False
                    PLC.DotBusy = False
                End If
                Flag(Num, 0) = False
                Flag(Num, 1) = False
                Flag(Num, 2) = False
                Flag(Num, 3) = False
                Flag(Num, 4) = False
                Flag(Num, 5) = False
                Run = False
            End If


            If Run Then
                If Not Flag(Num, 0) AndAlso Not Flag(Num, 1) AndAlso Not Flag(Num, 2) AndAlso Not Flag(Num, 3) AndAlso Not Flag(Num, 4) AndAlso Not Flag(Num, 5) AndAlso Not PLC.DotBusy Then
                    DotNum(Num) = 0
                    PLC.DotBusy = True
                    Flag(Num, 0) = True
                End If
            End If

            If Flag(Num, 0) Then
                If EN AndAlso Not Wait Then
                    If UpEn Then
                        AxisZ.Valve = False
                    End If

                    If AxisZ.Off OrElse UpEn = False Then
                        Flag(Num, 0) = False
                        Flag(Num, 1) = True
                    End If
                End If
            End If

            If Flag(Num, 1) Then
                If EN Then
                    If DotNum(Num) < DataTable.Length Then
                        Flag(Num, 1) = False
                        Flag(Num, 2) = True
                    Else
                        DotNum(Num) = 0
                        Flag(Num, 1) = False
                        Flag(Num, 5) = True
                    End If
                End If
            End If

            If Flag(Num, 2) Then
                If Not Wait Then
                    ' Here the row X is an offset from the OriginPos argument rather than from the
                    ' axis's dot slot 0. With OriginPos 20 and X 3, the target is 23.
                    AxisX.DotPosition(AxisX.DotCount - 1) = DataTable(DotNum(Num)).X + OriginPos
                    DotMove(AxisX, AxisX.DotCount - 1)
                    If AxisX.DotFlag(AxisX.DotCount - 1) Then
                        Flag(Num, 2) = False
                        Flag(Num, 3) = True
                    End If
                End If
            End If

            If Flag(Num, 3) Then
                If EN AndAlso Not Wait Then
                    AxisZ.Valve = True
                    UV = True
                    If AxisZ.On Then
                        Flag(Num, 3) = False
                        Flag(Num, 4) = True
                    End If
                End If
            End If

            ' Dwell timing and the move to the next row work as in the two-axis version, including
            ' the need for a non-empty table.
            PLC.T(PLC.InternalTimAddr).Tim(If(Flag(Num, 4), UV, False), DataTable(DotNum(Num)).Tim, TIM_Type._10ms, Dir._Sub)
            If PLC.T(PLC.InternalTimAddr).Out Then
                If EN Then
                    DotNum(Num) += 1
                    Flag(Num, 4) = False
                    Flag(Num, 1) = True
                End If
            End If

            If Flag(Num, 5) Then
                If EN AndAlso Not Wait Then
                    If UpEn Then
                        AxisZ.Valve = False
                    End If

                    If AxisZ.Off OrElse UpEn = False Then
                        Flag(Num, 5) = False
                        UV = False
                        PLC.DotBusy = False
                        Run = False
                    End If
                End If
            End If

            PLC.Tim_Internal = False
            PLC.InternalTimAddr += 1US
        End If

    End Sub
    ''' <summary>
    ''' UV双维度固定点位连续控制
    ''' </summary>
    Public Shared Sub ContinueMove_UV(Num As Short,
                                      AxisX As Wmx_Axis,
                                      AxisY As Wmx_Axis,
                                      DataTable As BaseStructure.UV_Type(),
                                      OriginPos As Double,
                                      EN As Boolean,
                                      Wait As Boolean,
                                      ByRef UV As Boolean,
                                      ByRef Run As Boolean
                                      )

        ' Three steps with no cylinder: index check, move with UV on, and dwell.
        Static Flag(3, 2) As Boolean
        Static DotNum(3) As Integer

        If PLC.PLCRun Then
            PLC.Tim_Internal = True
            If Not EN OrElse Not Run Then
                If Flag(Num, 0) OrElse Flag(Num, 1) OrElse Flag(Num, 2) Then
                    UV = False
                    PLC.DotBusy = False
                End If
                Flag(Num, 0) = False
                Flag(Num, 1) = False
                Flag(Num, 2) = False
                Run = False
            End If

            If Run Then
                If Not Flag(Num, 0) AndAlso Not Flag(Num, 1) AndAlso Not Flag(Num, 2) AndAlso Not PLC.DotBusy Then
                    DotNum(Num) = 0
                    PLC.DotBusy = True
                    Flag(Num, 0) = True
                End If
            End If

            If Flag(Num, 0) Then
                If EN Then
                    ' Past the last row the sequence ends here directly, clearing UV, releasing
                    ' DotBusy and setting Run to False.
                    If DotNum(Num) < DataTable.Length Then
                        Flag(Num, 0) = False
                        Flag(Num, 1) = True
                    Else
                        DotNum(Num) = 0
                        Flag(Num, 0) = False
                        UV = False
                        PLC.DotBusy = False
                        Run = False
                    End If
                End If
            End If

            If Flag(Num, 1) Then
                If Not Wait Then
                    ' The same OriginPos is added to both X and Y, so both offsets share one
                    ' origin value.
                    AxisX.DotPosition(AxisX.DotCount - 1) = DataTable(DotNum(Num)).X + OriginPos
                    AxisY.DotPosition(AxisY.DotCount - 1) = DataTable(DotNum(Num)).Y + OriginPos
                    DotMove(AxisX, AxisX.DotCount - 1)
                    DotMove(AxisY, AxisY.DotCount - 1)
                    ' UV is set while the move is still in progress, not only on arrival. It stays
                    ' on between rows until the table ends or the run is cancelled.
                    UV = True
                    If AxisX.DotFlag(AxisX.DotCount - 1) AndAlso AxisY.DotFlag(AxisY.DotCount - 1) Then
                        Flag(Num, 1) = False
                        Flag(Num, 2) = True
                    End If
                End If
            End If


            ' The dwell starts once both axes reach the point. When it expires, the next row is
            ' checked in step 0.
            PLC.T(PLC.InternalTimAddr).Tim(If(Flag(Num, 2), UV, False), DataTable(DotNum(Num)).Tim, TIM_Type._10ms, Dir._Sub)
            If PLC.T(PLC.InternalTimAddr).Out Then
                If EN Then
                    DotNum(Num) += 1
                    Flag(Num, 2) = False
                    Flag(Num, 0) = True
                End If
            End If

            PLC.Tim_Internal = False
            PLC.InternalTimAddr += 1US
        End If

    End Sub

    ''' <summary>
    ''' UV单维度固定点位连续控制
    ''' </summary>
    Public Shared Sub ContinueMove_UV(Num As Short,
                                    Axis As Wmx_Axis,
                                    DataTable As BaseStructure.UV_Type(),
                                    OriginPos As Double,
                                    EN As Boolean,
                                    Wait As Boolean,
                                    ByRef UV As Boolean,
                                    ByRef Run As Boolean
                                      )

        ' Single-axis form of the three-step sequence, with its own persisting state.
        Static Flag(3, 2) As Boolean
        Static DotNum(3) As Integer

        If PLC.PLCRun Then
            PLC.Tim_Internal = True
            If Not EN OrElse Not Run Then
                If Flag(Num, 0) OrElse Flag(Num, 1) OrElse Flag(Num, 2) Then
                    UV = False
                    PLC.DotBusy = False
                End If
                Flag(Num, 0) = False
                Flag(Num, 1) = False
                Flag(Num, 2) = False
                Run = False
            End If

            If Run Then
                If Not Flag(Num, 0) AndAlso Not Flag(Num, 1) AndAlso Not Flag(Num, 2) AndAlso Not PLC.DotBusy Then
                    DotNum(Num) = 0
                    PLC.DotBusy = True
                    Flag(Num, 0) = True
                End If
            End If

            If Flag(Num, 0) Then
                If EN Then
                    If DotNum(Num) < DataTable.Length Then
                        Flag(Num, 0) = False
                        Flag(Num, 1) = True
                    Else
                        DotNum(Num) = 0
                        Flag(Num, 0) = False
                        UV = False
                        PLC.DotBusy = False
                        Run = False
                    End If
                End If
            End If

            If Flag(Num, 1) Then
                If Not Wait Then
                    Axis.DotPosition(Axis.DotCount - 1) = DataTable(DotNum(Num)).X + OriginPos
                    DotMove(Axis, Axis.DotCount - 1)
                    ' As in the two-axis form, UV goes on during the move.
                    UV = True
                    If Axis.DotFlag(Axis.DotCount - 1) Then
                        Flag(Num, 1) = False
                        Flag(Num, 2) = True
                    End If
                End If
            End If


            ' With a row Tim of 50, the countdown preset is 50 in the _10ms base. When Out rises,
            ' the row index advances and step 0 runs again.
            PLC.T(PLC.InternalTimAddr).Tim(If(Flag(Num, 2), UV, False), DataTable(DotNum(Num)).Tim, TIM_Type._10ms, Dir._Sub)
            If PLC.T(PLC.InternalTimAddr).Out Then
                If EN Then
                    DotNum(Num) += 1
                    Flag(Num, 2) = False
                    Flag(Num, 0) = True
                End If
            End If

            PLC.Tim_Internal = False
            ' Timer slot advance, matching the other overloads.
            PLC.InternalTimAddr += 1US
        End If

    End Sub
#End Region

#End Region

End Class
End Namespace
