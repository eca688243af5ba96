' Sequences multi-axis moves to numbered stored points, one call per control pass. Dot_Run and
' Dot_Run1 are step sequencers: each keeps three step flags in row SNum of the shared Dot_S table.
' A sequence sends Z to a wait point, moves the working axes to point RunNum, and can then send Z
' to that same point. The shared DotBusy flag lets only one sequence start while another holds it.
' The DotMove overloads issue the moves, using each axis's per-point DotPosition and DotMaxVel
' tables: one axis goes through PMove, and two to seven axes go as one linked path through Line2
' to Line7. Each DotMove call does at most one of three things: clear run state once DotFlag
' reports the point, start a move, or drop a stale DotRun so the move can be issued again.
Imports Garretor.App.WMX3.Axis
Imports WMX3ApiCLR
Imports System.Runtime

Imports BBCAMERALib
Imports System.Windows.Threading

Namespace GALVANO
Partial Public NotInheritable Class Wmx_Controler
    Inherits Wmx_ControlerBase


#Region "点胶函数"
    ''' <summary>
    ''' 通用点胶函数
    ''' </summary>
    Public Shared Sub Dot_Run(ByVal AxisX As Wmx_Axis,
                           ByVal AxisY As Wmx_Axis,
                           ByVal AxisZ As Wmx_Axis,
                           ByVal AxisC As Wmx_Axis,
                           ByVal AxisA As Wmx_Axis,
                           ByVal AxisX1 As Wmx_Axis,
                           ByVal AxisY1 As Wmx_Axis,
                           ByVal AxisZ_WaitPos As UInt16,
                           ByVal Drop As Boolean,
                           ByVal RunNum As UInt16,
                           ByVal EN As Boolean,
                           ByVal Run As Boolean)
        ' Nothing runs while PLCRun is False, and this return also skips the SNum increment at the
        ' end, so the Dot_S row is not advanced on such passes.
        If PLCRun = False Then Return
        ' EN False cancels this row by clearing all three step flags. DotBusy is released only if
        ' this row had a step active, so an idle, disabled row does not free a lock held by
        ' another row.
        If EN = False Then
            If Dot_S(SNum, 0) = True OrElse Dot_S(SNum, 1) = True OrElse Dot_S(SNum, 2) = True Then
                DotBusy = False
            End If
            Dot_S(SNum, 0) = False
            Dot_S(SNum, 1) = False
            Dot_S(SNum, 2) = False
        End If
        ' A sequence starts only from an idle row while no sequence holds DotBusy. If Run stays
        ' True, the row starts again on the next call after it finishes, because completion clears
        ' the row and DotBusy together.
        If Run = True AndAlso Dot_S(SNum, 0) = False AndAlso Dot_S(SNum, 1) = False AndAlso Dot_S(SNum, 2) = False AndAlso DotBusy = False Then
            If EN = True Then
                DotBusy = True
                Dot_S(SNum, 0) = True
            End If
        End If

        ' Step 0 drives Z to its wait point. AxisZ_WaitPos is passed as the point index into
        ' AxisZ's DotPosition table, not as a coordinate.
        If Dot_S(SNum, 0) = True Then
            If EN = True Then
                DotMove(AxisZ, AxisZ_WaitPos)
                ' When Z reports the wait point, step 1 is set. Because step 1's block follows,
                ' the horizontal moves are commanded in this same call.
                If AxisZ.DotFlag(AxisZ_WaitPos) = True Then
                    Dot_S(SNum, 0) = False
                    Dot_S(SNum, 1) = True
                End If
            End If
        End If
        If Dot_S(SNum, 1) = True Then
            If EN = True Then
                ' X and Y go through the two-axis overload as one linked path. C, A, X1 and Y1 are
                ' each commanded on their own, and all use the same point index RunNum.
                DotMove(AxisX, AxisY, RunNum)
                DotMove(AxisC, RunNum)
                DotMove(AxisA, RunNum)
                DotMove(AxisX1, RunNum)
                DotMove(AxisY1, RunNum)
                ' Step 1 ends only when all six axes report point RunNum. Until then, each call
                ' re-enters DotMove, which holds the moves already accepted or issues them again.
                If AxisX.DotFlag(RunNum) = True AndAlso AxisY.DotFlag(RunNum) = True AndAlso AxisC.DotFlag(RunNum) = True AndAlso AxisA.DotFlag(RunNum) = True AndAlso AxisX1.DotFlag(RunNum) = True AndAlso AxisY1.DotFlag(RunNum) = True Then
                    Dot_S(SNum, 1) = False
                    ' Drop selects step 2, which sends Z to point RunNum, and keeps DotBusy held.
                    ' Without Drop, the row finishes here and releases DotBusy.
                    If Drop = True Then
                        Dot_S(SNum, 2) = True
                    Else
                        Dot_S(SNum, 0) = False
                        Dot_S(SNum, 1) = False
                        Dot_S(SNum, 2) = False
                        DotBusy = False
                    End If
                End If
            End If
        End If
        If Dot_S(SNum, 2) = True Then
            If EN = True Then
                ' Step 2 drives Z with RunNum rather than the wait index. Reaching it clears the
                ' whole row and DotBusy.
                DotMove(AxisZ, RunNum)
                If AxisZ.DotFlag(RunNum) = True Then
                    Dot_S(SNum, 0) = False
                    Dot_S(SNum, 1) = False
                    Dot_S(SNum, 2) = False
                    DotBusy = False
                End If
            End If
        End If
        ' Each call advances SNum, so consecutive calls in one pass address consecutive rows of
        ' Dot_S. The order of calls therefore fixes which row each sequence owns.
        SNum += 1
    End Sub

    ''' <summary>
    ''' 通用点胶函数
    ''' </summary>
    Public Shared Sub Dot_Run1(ByVal AxisX As Wmx_Axis,
                           ByVal AxisY As Wmx_Axis,
                           ByVal AxisZ As Wmx_Axis,
                           ByVal AxisA As Wmx_Axis,
                           ByVal AxisC1 As Wmx_Axis,
                           ByVal AxisC2 As Wmx_Axis,
                           ByVal AxisC3 As Wmx_Axis,
                           ByVal AxisZ_WaitPos As UInt16,
                           ByVal Drop As Boolean,
                           ByVal RunNum As UInt16,
                           ByVal EN As Boolean,
                           ByVal Run As Boolean)
        ' Runs the same step sequence as Dot_Run and shares Dot_S, SNum and DotBusy with it; only
        ' the axis set in step 1 differs.
        If PLCRun = False Then Return
        If EN = False Then
            If Dot_S(SNum, 0) = True OrElse Dot_S(SNum, 1) = True OrElse Dot_S(SNum, 2) = True Then
                DotBusy = False
            End If
            Dot_S(SNum, 0) = False
            Dot_S(SNum, 1) = False
            Dot_S(SNum, 2) = False
        End If
        ' Because DotBusy is shared, a busy Dot_Run row also keeps any Dot_Run1 row from starting,
        ' and the reverse.
        If Run = True AndAlso Dot_S(SNum, 0) = False AndAlso Dot_S(SNum, 1) = False AndAlso Dot_S(SNum, 2) = False AndAlso DotBusy = False Then
            If EN = True Then
                DotBusy = True
                Dot_S(SNum, 0) = True
            End If
        End If

        ' Step 0 sends Z to its wait point. Step 1 is set here and takes effect in the same call
        ' once Z reports the point.
        If Dot_S(SNum, 0) = True Then
            If EN = True Then
                DotMove(AxisZ, AxisZ_WaitPos)
                If AxisZ.DotFlag(AxisZ_WaitPos) = True Then
                    Dot_S(SNum, 0) = False
                    Dot_S(SNum, 1) = True
                End If
            End If
        End If
        If Dot_S(SNum, 1) = True Then
            If EN = True Then
                ' Here X and Y form the linked pair, while A, C1, C2 and C3 move singly. All six
                ' must report RunNum before step 1 ends.
                DotMove(AxisX, AxisY, RunNum)
                DotMove(AxisA, RunNum)
                DotMove(AxisC1, RunNum)
                DotMove(AxisC2, RunNum)
                DotMove(AxisC3, RunNum)
                If AxisX.DotFlag(RunNum) = True AndAlso AxisY.DotFlag(RunNum) = True AndAlso AxisA.DotFlag(RunNum) = True AndAlso AxisC1.DotFlag(RunNum) = True AndAlso AxisC2.DotFlag(RunNum) = True AndAlso AxisC3.DotFlag(RunNum) = True Then
                    Dot_S(SNum, 1) = False
                    If Drop = True Then
                        Dot_S(SNum, 2) = True
                    Else
                        Dot_S(SNum, 0) = False
                        Dot_S(SNum, 1) = False
                        Dot_S(SNum, 2) = False
                        DotBusy = False
                    End If
                End If
            End If
        End If
        ' The optional Z step works as in Dot_Run: Z goes to point RunNum, then the row and
        ' DotBusy are cleared.
        If Dot_S(SNum, 2) = True Then
            If EN = True Then
                DotMove(AxisZ, RunNum)
                If AxisZ.DotFlag(RunNum) = True Then
                    Dot_S(SNum, 0) = False
                    Dot_S(SNum, 1) = False
                    Dot_S(SNum, 2) = False
                    DotBusy = False
                End If
            End If
        End If
        ' Advancing SNum here keeps row numbering continuous when Dot_Run and Dot_Run1 calls are
        ' mixed in one pass.
        SNum += 1
    End Sub

#End Region

    ''' <summary>
    ''' Moves one axis to its stored point RunNum and reports only through the axis's own flags. It
    ''' is meant to be called every pass until Axis.DotFlag(RunNum) is True.
    ''' </summary>
    Public Shared Sub DotMove(ByVal Axis As Wmx_Axis,
                          ByVal RunNum As UInt16)
        If PLCRun = False Then Return

        ' Once the axis reports the point, DotRunReset clears its run state and St is stopped if
        ' still running, so nothing more is issued for this point.
        If Axis.DotFlag(RunNum) = True Then
            Axis.DotRunReset()
            If Axis.St.IsRunning = True Then
                Axis.St.Stop()
            End If

        ElseIf Axis.Home_OK = True AndAlso ((Axis.DotRun(RunNum) = False OrElse Axis(False) = False) AndAlso PositionQE(Axis.Position, Axis.DotPosition(RunNum)) = False) Then
            ' This branch is reached only when the axis is homed and PositionQE of Position
            ' against the stored point is False. The move is absolute, at that point's own
            ' DotMaxVel with the axis's general Acc. If PMove returns False, nothing is recorded
            ' and a later call tries again.
            If PMove(Axis, Axis.DotMaxVel(RunNum), Axis.DotPosition(RunNum), Axis.Acc, Posi_Mode.绝对) = True Then
                '成功添加路径
                Axis.DotRunReset()
                ' Vector_Num holds the number of axes in the move minus one: 0 here, 1 for a pair,
                ' and up to 6 for seven axes.
                Axis.Vector_Num(RunNum) = 0
                Axis.DotRun(RunNum) = True
                ' St is stopped, reset and started, so it counts from the moment this move was
                ' accepted.
                Axis.St.Stop()
                Axis.St.Reset()
                Axis.St.Start()
            End If
        ElseIf Axis.DotRun(RunNum) = True Then
            ' While a move is recorded, DotRun is cleared if DecQE finds the stored point and the
            ' axis's TargetPos no longer agree. The start branch can then issue the move again on
            ' a later call.
            If DecQE(Axis.DotPosition(RunNum), Axis.TargetPos) = False Then
                Axis.DotRun(RunNum) = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Commands Axis1 and Axis2 together as one Line2 path to their stored points RunNum. Axis1
    ''' carries the bookkeeping for the pair (DotRun, Vector_AxisList, Vector_Num and St), while
    ''' Axis2 supplies only its positions and flags.
    ''' </summary>
    Public Shared Sub DotMove(ByVal Axis1 As Wmx_Axis,
                            ByVal Axis2 As Wmx_Axis,
                          ByVal RunNum As UInt16)
        If PLCRun = False Then Return
        ' If the default property of either axis returns True for argument False, the call does
        ' nothing this pass.
        If Axis1(False) = True OrElse Axis2(False) = True Then Return
        ' Both axes must report the point before the pair's run state is cleared. Only Axis1.St is
        ' stopped, since it is the only one this overload starts.
        If Axis1.DotFlag(RunNum) = True AndAlso Axis2.DotFlag(RunNum) = True Then
            Axis1.DotRunReset()
            Axis2.DotRunReset()
            If Axis1.St.IsRunning = True Then
                Axis1.St.Stop()
            End If

        ElseIf Axis1.Home_OK = True AndAlso Axis2.Home_OK = True AndAlso ((Axis1.DotRun(RunNum) = False OrElse Axis1(False) = False) AndAlso PositionQE(Axis1.Position, Axis1.DotPosition(RunNum)) = False OrElse PositionQE(Axis2.Position, Axis2.DotPosition(RunNum)) = False) Then
            ' Axis1.DotMaxVel(RunNum) sets the speed of the whole path, and Axis2's own DotMaxVel
            ' is not read. On False, nothing is recorded and a later call retries.
            If Line2(Axis1, Axis2, Axis1.DotPosition(RunNum), Axis2.DotPosition(RunNum), Axis1.DotMaxVel(RunNum), Posi_Mode.绝对) = True Then
                Axis1.DotRunReset()
                Axis2.DotRunReset()
                ' Row RunNum of Axis1.Vector_AxisList records the axis numbers in argument order
                ' with Axis1 first, filling slots 0 and 1. Vector_Num 1 marks the last slot used.
                Axis1.Vector_AxisList(RunNum, 0) = Axis1.Num
                Axis1.Vector_AxisList(RunNum, 1) = Axis2.Num
                Axis1.Vector_Num(RunNum) = 1
                '成功添加路径
                Axis1.DotRun(RunNum) = True
                ' Only Axis1.St is restarted, and the St of the other axes is left untouched.
                Axis1.St.Stop()
                Axis1.St.Reset()
                Axis1.St.Start()
            End If
        ElseIf Axis1.DotRun(RunNum) = True Then
            ' The stale check covers both axes: a disagreement on either one clears Axis1.DotRun.
            If DecQE(Axis1.DotPosition(RunNum), Axis1.TargetPos) = False OrElse DecQE(Axis2.DotPosition(RunNum), Axis2.TargetPos) = False Then
                Axis1.DotRun(RunNum) = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Three-axis linked move through Line3, following the same flow as the two-axis overload with
    ''' Axis1 holding the record.
    ''' </summary>
    Public Shared Sub DotMove(ByVal Axis1 As Wmx_Axis,
                            ByVal Axis2 As Wmx_Axis,
                            ByVal Axis3 As Wmx_Axis,
                          ByVal RunNum As UInt16)
        If PLCRun = False Then Return
        If Axis1(False) = True OrElse Axis2(False) = True OrElse Axis3(False) = True Then Return

        If Axis1.DotFlag(RunNum) = True AndAlso Axis2.DotFlag(RunNum) = True AndAlso Axis3.DotFlag(RunNum) = True Then
            Axis1.DotRunReset()
            Axis2.DotRunReset()
            Axis3.DotRunReset()
            If Axis1.St.IsRunning = True Then
                Axis1.St.Stop()
            End If

        ElseIf Axis1.Home_OK = True AndAlso Axis2.Home_OK = True AndAlso Axis3.Home_OK = True AndAlso ((Axis1.DotRun(RunNum) = False OrElse Axis1(False) = False) AndAlso PositionQE(Axis1.Position, Axis1.DotPosition(RunNum)) = False OrElse PositionQE(Axis2.Position, Axis2.DotPosition(RunNum)) = False OrElse PositionQE(Axis3.Position, Axis3.DotPosition(RunNum)) = False) Then
            ' For example, with axes X, Y and Z and RunNum 4, a successful Line3 writes the
            ' numbers of X, Y and Z into Axis1.Vector_AxisList(4, 0) to (4, 2) and sets
            ' Vector_Num(4) to 2.
            If Line3(Axis1, Axis2, Axis3, Axis1.DotPosition(RunNum), Axis2.DotPosition(RunNum), Axis3.DotPosition(RunNum), Axis1.DotMaxVel(RunNum), Posi_Mode.绝对) = True Then
                Axis1.DotRunReset()
                Axis2.DotRunReset()
                Axis3.DotRunReset()
                Axis1.Vector_AxisList(RunNum, 0) = Axis1.Num
                Axis1.Vector_AxisList(RunNum, 1) = Axis2.Num
                Axis1.Vector_AxisList(RunNum, 2) = Axis3.Num
                Axis1.Vector_Num(RunNum) = 2
                '成功添加路径
                Axis1.DotRun(RunNum) = True
                Axis1.St.Stop()
                Axis1.St.Reset()
                Axis1.St.Start()
            End If
        ElseIf Axis1.DotRun(RunNum) = True Then
            ' A disagreement on any one of the three axes is enough to clear Axis1.DotRun.
            If DecQE(Axis1.DotPosition(RunNum), Axis1.TargetPos) = False OrElse DecQE(Axis2.DotPosition(RunNum), Axis2.TargetPos) = False OrElse DecQE(Axis3.DotPosition(RunNum), Axis3.TargetPos) = False Then
                Axis1.DotRun(RunNum) = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Four-axis linked move through Line4; the path speed comes from Axis1's point table and the
    ''' record is kept on Axis1.
    ''' </summary>
    Public Shared Sub DotMove(ByVal Axis1 As Wmx_Axis,
                            ByVal Axis2 As Wmx_Axis,
                            ByVal Axis3 As Wmx_Axis,
                            ByVal Axis4 As Wmx_Axis,
                          ByVal RunNum As UInt16)
        If PLCRun = False Then Return
        If Axis1(False) = True OrElse Axis2(False) = True OrElse Axis3(False) = True OrElse Axis4(False) = True Then Return

        If Axis1.DotFlag(RunNum) = True AndAlso Axis2.DotFlag(RunNum) = True AndAlso Axis3.DotFlag(RunNum) = True AndAlso Axis4.DotFlag(RunNum) = True Then

            Axis1.DotRunReset()
            Axis2.DotRunReset()
            Axis3.DotRunReset()
            Axis4.DotRunReset()
            If Axis1.St.IsRunning = True Then
                Axis1.St.Stop()
            End If

        ElseIf Axis1.Home_OK = True AndAlso Axis2.Home_OK = True AndAlso Axis3.Home_OK = True AndAlso Axis4.Home_OK = True AndAlso ((Axis1.DotRun(RunNum) = False OrElse Axis1(False) = False) AndAlso PositionQE(Axis1.Position, Axis1.DotPosition(RunNum)) = False OrElse PositionQE(Axis2.Position, Axis2.DotPosition(RunNum)) = False OrElse PositionQE(Axis3.Position, Axis3.DotPosition(RunNum)) = False OrElse PositionQE(Axis4.Position, Axis4.DotPosition(RunNum)) = False) Then
            If Line4(Axis1, Axis2, Axis3, Axis4, Axis1.DotPosition(RunNum), Axis2.DotPosition(RunNum), Axis3.DotPosition(RunNum), Axis4.DotPosition(RunNum), Axis1.DotMaxVel(RunNum), Posi_Mode.绝对) = True Then
                Axis1.DotRunReset()
                Axis2.DotRunReset()
                Axis3.DotRunReset()
                Axis4.DotRunReset()
                Axis1.Vector_AxisList(RunNum, 0) = Axis1.Num
                Axis1.Vector_AxisList(RunNum, 1) = Axis2.Num
                Axis1.Vector_AxisList(RunNum, 2) = Axis3.Num
                Axis1.Vector_AxisList(RunNum, 3) = Axis4.Num
                ' Four axes fill slots 0 to 3, so Vector_Num is 3.
                Axis1.Vector_Num(RunNum) = 3
                '成功添加路径
                Axis1.DotRun(RunNum) = True
                Axis1.St.Stop()
                Axis1.St.Reset()
                Axis1.St.Start()
            End If
        ElseIf Axis1.DotRun(RunNum) = True Then
            If DecQE(Axis1.DotPosition(RunNum), Axis1.TargetPos) = False OrElse DecQE(Axis2.DotPosition(RunNum), Axis2.TargetPos) = False OrElse DecQE(Axis3.DotPosition(RunNum), Axis3.TargetPos) = False OrElse DecQE(Axis4.DotPosition(RunNum), Axis4.TargetPos) = False Then
                Axis1.DotRun(RunNum) = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Five-axis linked move through Line5 with the same pattern. Dot_Run's six-axis step uses the
    ''' two-axis and single-axis overloads rather than this one.
    ''' </summary>
    Public Shared Sub DotMove(ByVal Axis1 As Wmx_Axis,
                            ByVal Axis2 As Wmx_Axis,
                            ByVal Axis3 As Wmx_Axis,
                            ByVal Axis4 As Wmx_Axis,
                            ByVal Axis5 As Wmx_Axis,
                          ByVal RunNum As UInt16)
        If PLCRun = False Then Return
        If Axis1(False) = True OrElse Axis2(False) = True OrElse Axis3(False) = True OrElse Axis4(False) = True OrElse Axis5(False) = True Then Return
        If Axis1.DotFlag(RunNum) = True AndAlso Axis2.DotFlag(RunNum) = True AndAlso Axis3.DotFlag(RunNum) = True AndAlso Axis4.DotFlag(RunNum) = True AndAlso Axis5.DotFlag(RunNum) = True Then

            Axis1.DotRunReset()
            Axis2.DotRunReset()
            Axis3.DotRunReset()
            Axis4.DotRunReset()
            Axis5.DotRunReset()
            If Axis1.St.IsRunning = True Then
                Axis1.St.Stop()
            End If
        ElseIf Axis1.Home_OK = True AndAlso Axis2.Home_OK = True AndAlso Axis3.Home_OK = True AndAlso Axis4.Home_OK = True AndAlso Axis5.Home_OK = True AndAlso ((Axis1.DotRun(RunNum) = False OrElse Axis1(False) = False) AndAlso PositionQE(Axis1.Position, Axis1.DotPosition(RunNum)) = False OrElse PositionQE(Axis2.Position, Axis2.DotPosition(RunNum)) = False OrElse PositionQE(Axis3.Position, Axis3.DotPosition(RunNum)) = False OrElse PositionQE(Axis4.Position, Axis4.DotPosition(RunNum)) = False OrElse PositionQE(Axis5.Position, Axis5.DotPosition(RunNum)) = False) Then
            If Line5(Axis1, Axis2, Axis3, Axis4, Axis5, Axis1.DotPosition(RunNum), Axis2.DotPosition(RunNum), Axis3.DotPosition(RunNum), Axis4.DotPosition(RunNum), Axis5.DotPosition(RunNum), Axis1.DotMaxVel(RunNum), Posi_Mode.绝对) = True Then
                Axis1.DotRunReset()
                Axis2.DotRunReset()
                Axis3.DotRunReset()
                Axis4.DotRunReset()
                Axis5.DotRunReset()
                Axis1.Vector_AxisList(RunNum, 0) = Axis1.Num
                Axis1.Vector_AxisList(RunNum, 1) = Axis2.Num
                Axis1.Vector_AxisList(RunNum, 2) = Axis3.Num
                Axis1.Vector_AxisList(RunNum, 3) = Axis4.Num
                Axis1.Vector_AxisList(RunNum, 4) = Axis5.Num
                ' Five axes fill slots 0 to 4, so Vector_Num is 4.
                Axis1.Vector_Num(RunNum) = 4
                '成功添加路径
                Axis1.DotRun(RunNum) = True
                Axis1.St.Stop()
                Axis1.St.Reset()
                Axis1.St.Start()
            End If
        ElseIf Axis1.DotRun(RunNum) = True Then
            If DecQE(Axis1.DotPosition(RunNum), Axis1.TargetPos) = False OrElse DecQE(Axis2.DotPosition(RunNum), Axis2.TargetPos) = False OrElse DecQE(Axis3.DotPosition(RunNum), Axis3.TargetPos) = False OrElse DecQE(Axis4.DotPosition(RunNum), Axis4.TargetPos) = False OrElse DecQE(Axis5.DotPosition(RunNum), Axis5.TargetPos) = False Then
                Axis1.DotRun(RunNum) = False
            End If
        End If
    End Sub

#Region "点胶函数"


    ''' <summary>
    ''' Six-axis linked move through Line6, in which all six axes must be homed before a path is
    ''' issued.
    ''' </summary>
    Public Shared Sub DotMove(ByVal Axis1 As Wmx_Axis,
                            ByVal Axis2 As Wmx_Axis,
                            ByVal Axis3 As Wmx_Axis,
                            ByVal Axis4 As Wmx_Axis,
                            ByVal Axis5 As Wmx_Axis,
                            ByVal Axis6 As Wmx_Axis,
                          ByVal RunNum As UInt16)
        If PLCRun = False Then Return
        If Axis1(False) = True OrElse Axis2(False) = True OrElse Axis3(False) = True OrElse Axis4(False) = True OrElse Axis5(False) = True OrElse Axis6(False) = True Then Return
        If Axis1.DotFlag(RunNum) = True AndAlso Axis2.DotFlag(RunNum) = True AndAlso Axis3.DotFlag(RunNum) = True AndAlso Axis4.DotFlag(RunNum) = True AndAlso Axis5.DotFlag(RunNum) = True AndAlso Axis6.DotFlag(RunNum) = True Then
            Axis1.DotRunReset()
            Axis2.DotRunReset()
            Axis3.DotRunReset()
            Axis4.DotRunReset()
            Axis5.DotRunReset()
            Axis6.DotRunReset()
            If Axis1.St.IsRunning = True Then
                Axis1.St.Stop()
            End If
        ElseIf Axis1.Home_OK = True AndAlso Axis2.Home_OK = True AndAlso Axis3.Home_OK = True AndAlso Axis4.Home_OK = True AndAlso Axis5.Home_OK = True AndAlso Axis6.Home_OK = True AndAlso ((Axis1.DotRun(RunNum) = False OrElse Axis1(False) = False) AndAlso PositionQE(Axis1.Position, Axis1.DotPosition(RunNum)) = False OrElse PositionQE(Axis2.Position, Axis2.DotPosition(RunNum)) = False OrElse PositionQE(Axis3.Position, Axis3.DotPosition(RunNum)) = False OrElse PositionQE(Axis4.Position, Axis4.DotPosition(RunNum)) = False OrElse PositionQE(Axis5.Position, Axis5.DotPosition(RunNum)) = False OrElse PositionQE(Axis6.Position, Axis6.DotPosition(RunNum)) = False) Then
            If Line6(Axis1, Axis2, Axis3, Axis4, Axis5, Axis6, Axis1.DotPosition(RunNum), Axis2.DotPosition(RunNum), Axis3.DotPosition(RunNum), Axis4.DotPosition(RunNum), Axis5.DotPosition(RunNum), Axis6.DotPosition(RunNum), Axis1.DotMaxVel(RunNum), Posi_Mode.绝对) = True Then
                Axis1.DotRunReset()
                Axis2.DotRunReset()
                Axis3.DotRunReset()
                Axis4.DotRunReset()
                Axis5.DotRunReset()
                Axis6.DotRunReset()
                Axis1.Vector_AxisList(RunNum, 0) = Axis1.Num
                Axis1.Vector_AxisList(RunNum, 1) = Axis2.Num
                Axis1.Vector_AxisList(RunNum, 2) = Axis3.Num
                Axis1.Vector_AxisList(RunNum, 3) = Axis4.Num
                Axis1.Vector_AxisList(RunNum, 4) = Axis5.Num
                Axis1.Vector_AxisList(RunNum, 5) = Axis6.Num
                ' Six axes fill slots 0 to 5, so Vector_Num is 5.
                Axis1.Vector_Num(RunNum) = 5
                '成功添加路径
                Axis1.DotRun(RunNum) = True
                Axis1.St.Stop()
                Axis1.St.Reset()
                Axis1.St.Start()
            End If
        ElseIf Axis1.DotRun(RunNum) = True Then
            If DecQE(Axis1.DotPosition(RunNum), Axis1.TargetPos) = False OrElse DecQE(Axis2.DotPosition(RunNum), Axis2.TargetPos) = False OrElse DecQE(Axis3.DotPosition(RunNum), Axis3.TargetPos) = False OrElse DecQE(Axis4.DotPosition(RunNum), Axis4.TargetPos) = False OrElse DecQE(Axis5.DotPosition(RunNum), Axis5.TargetPos) = False OrElse DecQE(Axis6.DotPosition(RunNum), Axis6.TargetPos) = False Then
                Axis1.DotRun(RunNum) = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Seven-axis linked move through Line7, the widest overload. All seven axes must be homed
    ''' before a path is issued, and all seven must report the point before the run state is
    ''' cleared.
    ''' </summary>
    Public Shared Sub DotMove(ByVal Axis1 As Wmx_Axis,
                            ByVal Axis2 As Wmx_Axis,
                            ByVal Axis3 As Wmx_Axis,
                            ByVal Axis4 As Wmx_Axis,
                            ByVal Axis5 As Wmx_Axis,
                            ByVal Axis6 As Wmx_Axis,
                            ByVal Axis7 As Wmx_Axis,
                          ByVal RunNum As UInt16)
        If PLCRun = False Then Return
        If Axis1(False) = True OrElse Axis2(False) = True OrElse Axis3(False) = True OrElse Axis4(False) = True OrElse Axis5(False) = True OrElse Axis6(False) = True OrElse Axis7(False) = True Then Return
        If Axis1.DotFlag(RunNum) = True AndAlso Axis2.DotFlag(RunNum) = True AndAlso Axis3.DotFlag(RunNum) = True AndAlso Axis4.DotFlag(RunNum) = True AndAlso Axis5.DotFlag(RunNum) = True AndAlso Axis6.DotFlag(RunNum) = True AndAlso Axis7.DotFlag(RunNum) = True Then
            Axis1.DotRunReset()
            Axis2.DotRunReset()
            Axis3.DotRunReset()
            Axis4.DotRunReset()
            Axis5.DotRunReset()
            Axis6.DotRunReset()
            Axis7.DotRunReset()
            If Axis1.St.IsRunning = True Then
                Axis1.St.Stop()
            End If
        ElseIf Axis1.Home_OK = True AndAlso Axis2.Home_OK = True AndAlso Axis3.Home_OK = True AndAlso Axis4.Home_OK = True AndAlso Axis5.Home_OK = True AndAlso Axis6.Home_OK = True AndAlso Axis7.Home_OK = True AndAlso ((Axis1.DotRun(RunNum) = False OrElse Axis1(False) = False) AndAlso PositionQE(Axis1.Position, Axis1.DotPosition(RunNum)) = False OrElse PositionQE(Axis2.Position, Axis2.DotPosition(RunNum)) = False OrElse PositionQE(Axis3.Position, Axis3.DotPosition(RunNum)) = False OrElse PositionQE(Axis4.Position, Axis4.DotPosition(RunNum)) = False OrElse PositionQE(Axis5.Position, Axis5.DotPosition(RunNum)) = False OrElse PositionQE(Axis6.Position, Axis6.DotPosition(RunNum)) = False OrElse PositionQE(Axis7.Position, Axis7.DotPosition(RunNum)) = False) Then
            If Line7(Axis1, Axis2, Axis3, Axis4, Axis5, Axis6, Axis7, Axis1.DotPosition(RunNum), Axis2.DotPosition(RunNum), Axis3.DotPosition(RunNum), Axis4.DotPosition(RunNum), Axis5.DotPosition(RunNum), Axis6.DotPosition(RunNum), Axis7.DotPosition(RunNum), Axis1.DotMaxVel(RunNum), Posi_Mode.绝对) = True Then
                Axis1.DotRunReset()
                Axis2.DotRunReset()
                Axis3.DotRunReset()
                Axis4.DotRunReset()
                Axis5.DotRunReset()
                Axis6.DotRunReset()
                Axis7.DotRunReset()
                Axis1.Vector_AxisList(RunNum, 0) = Axis1.Num
                Axis1.Vector_AxisList(RunNum, 1) = Axis2.Num
                Axis1.Vector_AxisList(RunNum, 2) = Axis3.Num
                Axis1.Vector_AxisList(RunNum, 3) = Axis4.Num
                Axis1.Vector_AxisList(RunNum, 4) = Axis5.Num
                Axis1.Vector_AxisList(RunNum, 5) = Axis6.Num
                Axis1.Vector_AxisList(RunNum, 6) = Axis7.Num
                ' Seven axes fill slots 0 to 6, so Vector_Num(RunNum) is 6.
                Axis1.Vector_Num(RunNum) = 6
                '成功添加路径
                Axis1.DotRun(RunNum) = True
                Axis1.St.Stop()
                Axis1.St.Reset()
                Axis1.St.Start()
            End If
        ElseIf Axis1.DotRun(RunNum) = True Then
            ' A disagreement on any one of the seven axes is enough to clear Axis1.DotRun so the
            ' path can be issued again.
            If DecQE(Axis1.DotPosition(RunNum), Axis1.TargetPos) = False OrElse DecQE(Axis2.DotPosition(RunNum), Axis2.TargetPos) = False OrElse DecQE(Axis3.DotPosition(RunNum), Axis3.TargetPos) = False OrElse DecQE(Axis4.DotPosition(RunNum), Axis4.TargetPos) = False OrElse DecQE(Axis5.DotPosition(RunNum), Axis5.TargetPos) = False OrElse DecQE(Axis6.DotPosition(RunNum), Axis6.TargetPos) = False OrElse DecQE(Axis7.DotPosition(RunNum), Axis7.TargetPos) = False Then
                Axis1.DotRun(RunNum) = False
            End If
        End If
    End Sub


#End Region

End Class
End Namespace
