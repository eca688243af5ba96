' Starts WMX3 motion from PLC-style scan logic. Arc_Move_Pass checks PLC run state and each axis's
' servo, homing, command-ready and alarm status. It then sends one three-axis circular
' interpolation through a pass point to an end point, and on success marks the three axes busy
' with a start tick. The Dot_PRun overloads and Dot_Run are step routines meant to be called on
' every scan. Each call uses PLC.SNum as its row in the PLC.Dot_S step table and advances SNum
' when it ends, so the calls must run in the same order on every scan. PLC.DotBusy is a shared
' interlock: a step that is not linked claims it and releases it, while a linked step only starts
' while another step holds it.
Imports GALVANO.Module1
Imports WMX3ApiCLR

Namespace GALVANO
Partial Public NotInheritable Class Wmx_Controler
    Inherits Wmx_ControlerBase

#Region "API 函数 "
    ''' <summary>
    ''' Environment.TickCount gives milliseconds since system start as an Int32 and wraps negative
    ''' after about 24.9 days. Any elapsed-time comparison against MyBusyTickCount must therefore
    ''' use a subtraction that tolerates wrap-around.
    ''' </summary>
    Private Shared ReadOnly GetTickCount As Func(Of Int32) = Function() Environment.TickCount
#End Region 'API 函数 

#Region "圆弧过中心点运动"

#Region "圆弧过中心点运动(绝对定位)"


    ''' <summary>
    ''' Description: cicular move through the center 
    ''' remark:
    '''  Input:  AxisX, AxisY, AxisZ: move axis
    '''         PassPosX, PassPosY, PassPosZ: pass location
    '''         TargetPosX, TargetPosY, TargetPosZ: target location
    '''         Vel: speed 
    '''         Posi_Mode: absolute or relative positioning
    '''  Output: 
    '''  Return: 
    ''' </summary>
    ''' <param name="AxisX"></param>
    ''' <param name="AxisY"></param>
    ''' <param name="AxisZ"></param>
    ''' <param name="PassPosX"></param>
    ''' <param name="PassPosY"></param>
    ''' <param name="PassPosZ"></param>
    ''' <param name="TargetPosX"></param>
    ''' <param name="TargetPosY"></param>
    ''' <param name="TargetPosZ"></param>
    ''' <param name="Vel"></param>
    ''' <param name="Posi_Mode"></param>
    Public Shared Function Arc_Move_Pass(ByVal AxisX As Wmx_Axis, ByVal AxisY As Wmx_Axis, ByVal AxisZ As Wmx_Axis,
                                         ByVal PassPosX As Double, ByVal PassPosY As Double, ByVal PassPosZ As Double, ByVal TargetPosX As Double, ByVal TargetPosY As Double, ByVal TargetPosZ As Double,
                                         ByVal Vel As Double, Optional ByVal Posi_Mode As Posi_Mode = Posi_Mode.绝对) As Boolean

        ' Holds the status code from the CoreMotion start call; only 0 is treated as success
        ' further down.
        Dim rtv As Integer

        'system error without movement
        If (PLC.PLCRun = False) Then Return False
        'servo off without movement
        If (AxisX.Servo_On = False) OrElse (AxisY.Servo_On = False) OrElse (AxisZ.Servo_On = False) Then Return False
        'no reset or no zero without movement（Absolute positioning mode）
        If (AxisX.Home_OK = False) OrElse (AxisY.Home_OK = False) OrElse (AxisZ.Home_OK = False) Then
            ' Homing is required only for absolute moves; a relative arc may start on axes that
            ' have not been homed, because its positions are offsets from wherever the axes
            ' currently are.
            If (Posi_Mode = Module1.Posi_Mode.绝对) Then Return False

        End If
        '第N轴是否ready
        If (Wmx_Axis.AxisStatus.AxesStatus(AxisX.Num).CommandReady = False) Then Return False
        ' Each of the three axes must report CommandReady in the shared status snapshot; if any
        ' one is not ready, the function returns False without sending anything.
        If (Wmx_Axis.AxisStatus.AxesStatus(AxisY.Num).CommandReady = False) Then Return False
        If (Wmx_Axis.AxisStatus.AxesStatus(AxisZ.Num).CommandReady = False) Then Return False
        ' alarm without movement
        If (AxisX.Alarm(False) = True) OrElse (AxisY.Alarm(False) = True) OrElse (AxisZ.Alarm(False) = True) Then Return False

        ' This check runs only after all the state checks pass, so a bad speed on a stopped or
        ' unhomed machine returns False instead of throwing. Zero also throws here, and callers
        ' get an ArgumentException rather than a False result.
        If (Vel <= 0) Then Throw New ArgumentException("circular movement speed is less than 0")

        ' The two branches build the same command and differ only in the start call:
        ' StartCircularIntplPos takes the through and end points as absolute coordinates, and
        ' StartCircularIntplMov takes them as offsets from the current position. Any Posi_Mode
        ' other than 绝对 takes the relative branch.
        Select Case Posi_Mode
            Case Posi_Mode.绝对 '绝对定位

                Dim CirCmd As New WMX3ApiCLR.Motion.ThroughAndEnd3DCircularIntplCommand()
                CirCmd.Axis(0) = AxisX.Num
                CirCmd.Axis(1) = AxisY.Num
                CirCmd.Axis(2) = AxisZ.Num
                ' The whole profile comes from AxisX alone, and the acceleration and profile type
                ' of AxisY and AxisZ are ignored. Deceleration equals acceleration, and both jerk
                ' values are 20 times it: with AxisX.Acc = 500, Acc and Dec are 500 and JerkAcc
                ' and JerkDec are 10000, in the axis's own units.
                CirCmd.Profile.Type = AxisX.ProfileType
                CirCmd.Profile.Acc = AxisX.Acc
                CirCmd.Profile.Dec = AxisX.Acc
                CirCmd.Profile.JerkAcc = AxisX.Acc * 20
                CirCmd.Profile.JerkDec = AxisX.Acc * 20
                CirCmd.Profile.Velocity = Vel  'circular movement speed
                ' Index 0, 1 and 2 of ThroughPos and EndPos pair with Axis(0), Axis(1) and
                ' Axis(2). Passing the axes in a different order therefore swaps which coordinate
                ' each axis receives.
                CirCmd.ThroughPos(0) = PassPosX
                CirCmd.ThroughPos(1) = PassPosY
                CirCmd.ThroughPos(2) = PassPosZ
                CirCmd.EndPos(0) = TargetPosX
                CirCmd.EndPos(1) = TargetPosY
                CirCmd.EndPos(2) = TargetPosZ
                '开始绝对圆弧移动
                rtv = CoreMotion.Motion.StartCircularIntplPos(CirCmd)
                ' The return code goes to ErrProcess on every call, even when it is 0; the
                ' decision to abort is made separately from rtv after the Select.
                ErrProcess(ErrModule.CoreMotion, "The absolute circular movement => " & " error code:", rtv, False, "", _cFile, 1760)

            Case Else '相对定位

                ' Built field for field like the absolute command, so a profile change made in one
                ' branch must be repeated here.
                Dim CirCmd As New WMX3ApiCLR.Motion.ThroughAndEnd3DCircularIntplCommand()
                CirCmd.Axis(0) = AxisX.Num
                CirCmd.Axis(1) = AxisY.Num
                CirCmd.Axis(2) = AxisZ.Num
                CirCmd.Profile.Type = AxisX.ProfileType
                CirCmd.Profile.Acc = AxisX.Acc
                CirCmd.Profile.Dec = AxisX.Acc
                CirCmd.Profile.JerkAcc = AxisX.Acc * 20
                CirCmd.Profile.JerkDec = AxisX.Acc * 20
                CirCmd.Profile.Velocity = Vel  'circular movement speed
                CirCmd.ThroughPos(0) = PassPosX
                CirCmd.ThroughPos(1) = PassPosY
                CirCmd.ThroughPos(2) = PassPosZ
                CirCmd.EndPos(0) = TargetPosX
                CirCmd.EndPos(1) = TargetPosY
                CirCmd.EndPos(2) = TargetPosZ
                '开始相对圆弧移动
                rtv = CoreMotion.Motion.StartCircularIntplMov(CirCmd)
                ' Reports through the same ErrProcess path as the absolute branch, with its own
                ' message text and numeric argument.
                ErrProcess(ErrModule.CoreMotion, "The relative circular movement => " & " error code:", rtv, False, "", _cFile, 1780)

        End Select
        ' On a failed start, the busy flags and tick stamps are left unchanged, so the axes are
        ' not shown as moving when no motion was accepted.
        If rtv <> 0 Then
            Return False
        End If

        ' All three axes are marked busy and stamped with the start tick once the start call has
        ' been issued in either mode.
        AxisX._AxisBusy = True
        AxisY._AxisBusy = True
        AxisZ._AxisBusy = True
        ' Each axis takes its own GetTickCount reading, so the three stamps can differ by a tick
        ' if the clock advances between the calls.
        AxisX.MyBusyTickCount = GetTickCount()
        AxisY.MyBusyTickCount = GetTickCount()
        AxisZ.MyBusyTickCount = GetTickCount()

        ' True means only that the start call was accepted; the arc may still be running, and
        ' completion has to be found from the busy state or the axis status.
        Return True

    End Function


#End Region '圆弧过中心点运动(绝对定位) 

#End Region '圆弧过中心点运动

#Region "点胶"

    ''' <summary>
    ''' Single-axis point step. Row PLC.SNum of Dot_S holds this step's three flags, and only flag 0
    ''' is used here. While flag 0 is set, DotMove is called on every scan until
    ''' Axis.DotFlag(RunNum) turns True. Link defaults to Nothing, which is False for a Boolean, so
    ''' an unlinked step claims DotBusy itself. A linked step starts only while some other step
    ''' already holds DotBusy, and it never clears DotBusy.
    ''' </summary>
    Public Shared Sub Dot_PRun(ByVal Axis As Wmx_Axis, ByVal RunNum As UShort, ByVal EN As Boolean, ByVal Run As Boolean, Optional ByVal Link As Boolean = Nothing)

        ' Exits before the SNum increment at the end, so no row is used on a scan where the PLC is
        ' not running.
        If (PLC.PLCRun = False) Then Exit Sub
        ' When an unlinked step is disabled partway through, it gives back the DotBusy it claimed
        ' so that other steps can start. A linked step skips this because it never owned DotBusy.
        If (EN = False) AndAlso (Not Link) AndAlso (PLC.Dot_S(PLC.SNum, 0) = True) Then PLC.DotBusy = False
        ' In a one-line If, every statement joined by a colon belongs to Then, so disabling clears
        ' all three flags of this row and leaves the step idle.
        If (EN = False) Then PLC.Dot_S(PLC.SNum, 0) = False : PLC.Dot_S(PLC.SNum, 1) = False : PLC.Dot_S(PLC.SNum, 2) = False

        If Link Then
            ' A linked step starts only from idle, with all three flags clear, and only while Run
            ' is True and DotBusy is already set by the owning step.
            If (Run = True) AndAlso (PLC.DotBusy = True) AndAlso (PLC.Dot_S(PLC.SNum, 0) = False) AndAlso (PLC.Dot_S(PLC.SNum, 1) = False) AndAlso (PLC.Dot_S(PLC.SNum, 2) = False) Then
                If (EN = True) Then PLC.Dot_S(PLC.SNum, 0) = True
            End If

            If (PLC.Dot_S(PLC.SNum, 0) = True) Then
                If (EN = True) Then
                    ' DotMove is called again on each scan for as long as flag 0 stays set. The
                    ' done test reads DotFlag right after the call, so completion can be seen in
                    ' the same scan that issued the final DotMove.
                    DotMove(Axis, RunNum)
                    If (Axis.DotFlag(RunNum) = True) Then
                        ' A linked step finishes by clearing only its own flag, and DotBusy stays
                        ' with whichever step set it.
                        PLC.Dot_S(PLC.SNum, 0) = False
                    End If
                End If
            End If
        Else
            ' The idle test and the DotBusy check happen in the same call that claims the
            ' interlock. Once DotBusy is True, no other unlinked step can start until this one
            ' finishes or is disabled.
            If (Run = True) AndAlso (PLC.DotBusy = False) AndAlso (PLC.Dot_S(PLC.SNum, 0) = False) AndAlso (PLC.Dot_S(PLC.SNum, 1) = False) AndAlso (PLC.Dot_S(PLC.SNum, 2) = False) Then
                If (EN = True) Then PLC.DotBusy = True : PLC.Dot_S(PLC.SNum, 0) = True
            End If

            If (PLC.Dot_S(PLC.SNum, 0) = True) Then
                If (EN = True) Then
                    DotMove(Axis, RunNum)
                    If (Axis.DotFlag(RunNum) = True) Then
                        PLC.Dot_S(PLC.SNum, 0) = False
                        ' Finishing an unlinked step releases the interlock in the same scan, so
                        ' the next unlinked step in scan order can start on that scan.
                        PLC.DotBusy = False
                    End If
                End If
            End If
        End If

        ' Each call uses one row, so the Nth dispensing call in a scan works on row N. Adding,
        ' removing or conditionally skipping a call shifts the row of every later call and mixes
        ' up their step states.
        PLC.SNum += 1

    End Sub
    ''' <summary>
    ''' Two-axis form of the same step: DotMove is issued to both axes, and the step counts as done
    ''' only when both DotFlag(RunNum) values are True. The start test nests the EN and idle checks
    ''' inside the Run/DotBusy check, which has the same effect as the single-axis form.
    ''' </summary>
    Public Shared Sub Dot_PRun(ByVal Axis1 As Wmx_Axis, ByVal Axis2 As Wmx_Axis, ByVal RunNum As UShort, ByVal EN As Boolean, ByVal Run As Boolean, Optional ByVal Link As Boolean = Nothing)
        If (PLC.PLCRun = False) Then Exit Sub
        If (EN = False) AndAlso (Not Link) AndAlso (PLC.Dot_S(PLC.SNum, 0) = True) Then PLC.DotBusy = False
        If (EN = False) Then PLC.Dot_S(PLC.SNum, 0) = False : PLC.Dot_S(PLC.SNum, 1) = False : PLC.Dot_S(PLC.SNum, 2) = False

        If Link Then
            If (Run = True) AndAlso (PLC.DotBusy = True) Then
                If (EN = True) AndAlso (PLC.Dot_S(PLC.SNum, 0) = False) AndAlso (PLC.Dot_S(PLC.SNum, 1) = False) AndAlso (PLC.Dot_S(PLC.SNum, 2) = False) Then PLC.Dot_S(PLC.SNum, 0) = True
            End If

            If (PLC.Dot_S(PLC.SNum, 0) = True) Then
                If (EN = True) Then
                    DotMove(Axis1, RunNum)
                    DotMove(Axis2, RunNum)
                    ' If Axis1 is already done but Axis2 is not, flag 0 stays set and DotMove is
                    ' called again on both axes during the next scan. DotMove must therefore
                    ' tolerate being called on an axis that has already finished.
                    If (Axis1.DotFlag(RunNum) = True) AndAlso (Axis2.DotFlag(RunNum) = True) Then
                        PLC.Dot_S(PLC.SNum, 0) = False
                    End If
                End If
            End If
        Else
            If (Run = True) AndAlso (PLC.DotBusy = False) Then
                If (EN = True) AndAlso (PLC.Dot_S(PLC.SNum, 0) = False) AndAlso (PLC.Dot_S(PLC.SNum, 1) = False) AndAlso (PLC.Dot_S(PLC.SNum, 2) = False) Then PLC.DotBusy = True : PLC.Dot_S(PLC.SNum, 0) = True
            End If

            If (PLC.Dot_S(PLC.SNum, 0) = True) Then
                If (EN = True) Then
                    DotMove(Axis1, RunNum)
                    DotMove(Axis2, RunNum)
                    If (Axis1.DotFlag(RunNum) = True) AndAlso (Axis2.DotFlag(RunNum) = True) Then
                        PLC.Dot_S(PLC.SNum, 0) = False
                        ' The interlock is released only after every axis in the group has
                        ' reported DotFlag.
                        PLC.DotBusy = False
                    End If
                End If
            End If
        End If
        PLC.SNum += 1
    End Sub
    ''' <summary>
    ''' Three-axis form. It uses the same row and interlock rules, and the step completes only when
    ''' all three DotFlag(RunNum) values are True on the same scan.
    ''' </summary>
    Public Shared Sub Dot_PRun(ByVal Axis1 As Wmx_Axis, ByVal Axis2 As Wmx_Axis, ByVal Axis3 As Wmx_Axis, ByVal RunNum As UShort, ByVal EN As Boolean, ByVal Run As Boolean, Optional ByVal Link As Boolean = Nothing)
        If (PLC.PLCRun = False) Then Exit Sub
        If (EN = False) AndAlso (Not Link) AndAlso (PLC.Dot_S(PLC.SNum, 0) = True) Then PLC.DotBusy = False
        If (EN = False) Then PLC.Dot_S(PLC.SNum, 0) = False : PLC.Dot_S(PLC.SNum, 1) = False : PLC.Dot_S(PLC.SNum, 2) = False

        If Link Then
            If (Run = True) AndAlso (PLC.DotBusy = True) Then
                If (EN = True) AndAlso (PLC.Dot_S(PLC.SNum, 0) = False) AndAlso (PLC.Dot_S(PLC.SNum, 1) = False) AndAlso (PLC.Dot_S(PLC.SNum, 2) = False) Then PLC.Dot_S(PLC.SNum, 0) = True
            End If

            ' Both the linked and the unlinked branch drive Axis1 to Axis3 in a fixed order each
            ' scan, so a slow axis keeps the whole step active.
            If (PLC.Dot_S(PLC.SNum, 0) = True) Then
                If (EN = True) Then
                    DotMove(Axis1, RunNum)
                    DotMove(Axis2, RunNum)
                    DotMove(Axis3, RunNum)
                    If (Axis1.DotFlag(RunNum) = True) AndAlso (Axis2.DotFlag(RunNum) = True) AndAlso (Axis3.DotFlag(RunNum) = True) Then
                        PLC.Dot_S(PLC.SNum, 0) = False
                    End If
                End If
            End If
        Else
            If (Run = True) AndAlso (PLC.DotBusy = False) Then
                If (EN = True) AndAlso (PLC.Dot_S(PLC.SNum, 0) = False) AndAlso (PLC.Dot_S(PLC.SNum, 1) = False) AndAlso (PLC.Dot_S(PLC.SNum, 2) = False) Then PLC.DotBusy = True : PLC.Dot_S(PLC.SNum, 0) = True
            End If

            If (PLC.Dot_S(PLC.SNum, 0) = True) Then
                If (EN = True) Then
                    DotMove(Axis1, RunNum)
                    DotMove(Axis2, RunNum)
                    DotMove(Axis3, RunNum)
                    If (Axis1.DotFlag(RunNum) = True) AndAlso (Axis2.DotFlag(RunNum) = True) AndAlso (Axis3.DotFlag(RunNum) = True) Then
                        PLC.Dot_S(PLC.SNum, 0) = False
                        PLC.DotBusy = False
                    End If
                End If
            End If
        End If

        PLC.SNum += 1

    End Sub
    ''' <summary>
    ''' Four-axis form. It follows the same start, completion and disable behaviour as the smaller
    ''' overloads, and the only difference is how many axes are driven and checked.
    ''' </summary>
    Public Shared Sub Dot_PRun(ByVal Axis1 As Wmx_Axis, ByVal Axis2 As Wmx_Axis, ByVal Axis3 As Wmx_Axis, ByVal Axis4 As Wmx_Axis, ByVal RunNum As UShort, ByVal EN As Boolean, ByVal Run As Boolean, Optional ByVal Link As Boolean = Nothing)
        If (PLC.PLCRun = False) Then Exit Sub
        If (EN = False) AndAlso (Not Link) AndAlso (PLC.Dot_S(PLC.SNum, 0) = True) Then PLC.DotBusy = False
        If (EN = False) Then PLC.Dot_S(PLC.SNum, 0) = False : PLC.Dot_S(PLC.SNum, 1) = False : PLC.Dot_S(PLC.SNum, 2) = False

        If Link Then
            If (Run = True) AndAlso (PLC.DotBusy = True) Then
                If (EN = True) AndAlso (PLC.Dot_S(PLC.SNum, 0) = False) AndAlso (PLC.Dot_S(PLC.SNum, 1) = False) AndAlso (PLC.Dot_S(PLC.SNum, 2) = False) Then PLC.Dot_S(PLC.SNum, 0) = True
            End If

            If (PLC.Dot_S(PLC.SNum, 0) = True) Then
                If (EN = True) Then
                    DotMove(Axis1, RunNum)
                    DotMove(Axis2, RunNum)
                    DotMove(Axis3, RunNum)
                    DotMove(Axis4, RunNum)
                    ' The done test uses AndAlso, so it stops at the first axis whose DotFlag is
                    ' still False. DotMove has already run for all four axes earlier in the scan,
                    ' so no axis misses its update.
                    If (Axis1.DotFlag(RunNum) = True) AndAlso (Axis2.DotFlag(RunNum) = True) AndAlso (Axis3.DotFlag(RunNum) = True) AndAlso (Axis4.DotFlag(RunNum) = True) Then
                        PLC.Dot_S(PLC.SNum, 0) = False
                    End If
                End If
            End If
        Else
            If (Run = True) AndAlso (PLC.DotBusy = False) Then
                If (EN = True) AndAlso (PLC.Dot_S(PLC.SNum, 0) = False) AndAlso (PLC.Dot_S(PLC.SNum, 1) = False) AndAlso (PLC.Dot_S(PLC.SNum, 2) = False) Then PLC.DotBusy = True : PLC.Dot_S(PLC.SNum, 0) = True
            End If

            If (PLC.Dot_S(PLC.SNum, 0) = True) Then
                If (EN = True) Then
                    DotMove(Axis1, RunNum)
                    DotMove(Axis2, RunNum)
                    DotMove(Axis3, RunNum)
                    DotMove(Axis4, RunNum)
                    If (Axis1.DotFlag(RunNum) = True) AndAlso (Axis2.DotFlag(RunNum) = True) AndAlso (Axis3.DotFlag(RunNum) = True) AndAlso (Axis4.DotFlag(RunNum) = True) Then
                        PLC.Dot_S(PLC.SNum, 0) = False
                        PLC.DotBusy = False
                    End If
                End If
            End If
        End If

        PLC.SNum += 1

    End Sub
    ''' <summary>
    ''' Five-axis form of the point step, which takes one Dot_S row and advances PLC.SNum once per
    ''' call, whatever the axis count.
    ''' </summary>
    Public Shared Sub Dot_PRun(ByVal Axis1 As Wmx_Axis, ByVal Axis2 As Wmx_Axis, ByVal Axis3 As Wmx_Axis, ByVal Axis4 As Wmx_Axis, ByVal Axis5 As Wmx_Axis, ByVal RunNum As UShort, ByVal EN As Boolean, ByVal Run As Boolean, Optional ByVal Link As Boolean = Nothing)
        If (PLC.PLCRun = False) Then Exit Sub
        If (EN = False) AndAlso (Not Link) AndAlso (PLC.Dot_S(PLC.SNum, 0) = True) Then PLC.DotBusy = False
        If (EN = False) Then PLC.Dot_S(PLC.SNum, 0) = False : PLC.Dot_S(PLC.SNum, 1) = False : PLC.Dot_S(PLC.SNum, 2) = False

        If Link Then
            If (Run = True) AndAlso (PLC.DotBusy = True) Then
                If (EN = True) AndAlso (PLC.Dot_S(PLC.SNum, 0) = False) AndAlso (PLC.Dot_S(PLC.SNum, 1) = False) AndAlso (PLC.Dot_S(PLC.SNum, 2) = False) Then PLC.Dot_S(PLC.SNum, 0) = True
            End If

            If (PLC.Dot_S(PLC.SNum, 0) = True) Then
                If (EN = True) Then
                    DotMove(Axis1, RunNum)
                    DotMove(Axis2, RunNum)
                    DotMove(Axis3, RunNum)
                    DotMove(Axis4, RunNum)
                    DotMove(Axis5, RunNum)
                    If (Axis1.DotFlag(RunNum) = True) AndAlso (Axis2.DotFlag(RunNum) = True) AndAlso (Axis3.DotFlag(RunNum) = True) AndAlso (Axis4.DotFlag(RunNum) = True) AndAlso (Axis5.DotFlag(RunNum) = True) Then
                        PLC.Dot_S(PLC.SNum, 0) = False
                    End If
                End If
            End If
        Else
            ' As in every unlinked overload, Run is checked only while DotBusy is False, so a Run
            ' pulse that arrives while another step holds the interlock is ignored and not queued.
            If (Run = True) AndAlso (PLC.DotBusy = False) Then
                If (EN = True) AndAlso (PLC.Dot_S(PLC.SNum, 0) = False) AndAlso (PLC.Dot_S(PLC.SNum, 1) = False) AndAlso (PLC.Dot_S(PLC.SNum, 2) = False) Then PLC.DotBusy = True : PLC.Dot_S(PLC.SNum, 0) = True
            End If

            If (PLC.Dot_S(PLC.SNum, 0) = True) Then
                If (EN = True) Then
                    DotMove(Axis1, RunNum)
                    DotMove(Axis2, RunNum)
                    DotMove(Axis3, RunNum)
                    DotMove(Axis4, RunNum)
                    DotMove(Axis5, RunNum)
                    If (Axis1.DotFlag(RunNum) = True) AndAlso (Axis2.DotFlag(RunNum) = True) AndAlso (Axis3.DotFlag(RunNum) = True) AndAlso (Axis4.DotFlag(RunNum) = True) AndAlso (Axis5.DotFlag(RunNum) = True) Then
                        PLC.Dot_S(PLC.SNum, 0) = False
                        PLC.DotBusy = False
                    End If
                End If
            End If
        End If

        PLC.SNum += 1
    End Sub
    ''' <summary>
    ''' Six-axis form, with every axis given the same RunNum index into both DotMove and DotFlag.
    ''' </summary>
    Public Shared Sub Dot_PRun(ByVal Axis1 As Wmx_Axis, ByVal Axis2 As Wmx_Axis, ByVal Axis3 As Wmx_Axis, ByVal Axis4 As Wmx_Axis, ByVal Axis5 As Wmx_Axis, ByVal Axis6 As Wmx_Axis, ByVal RunNum As UShort, ByVal EN As Boolean, ByVal Run As Boolean, Optional ByVal Link As Boolean = Nothing)
        If (PLC.PLCRun = False) Then Exit Sub
        If (EN = False) AndAlso (Not Link) AndAlso (PLC.Dot_S(PLC.SNum, 0) = True) Then PLC.DotBusy = False
        If (EN = False) Then PLC.Dot_S(PLC.SNum, 0) = False : PLC.Dot_S(PLC.SNum, 1) = False : PLC.Dot_S(PLC.SNum, 2) = False

        If Link Then
            If (Run = True) AndAlso (PLC.DotBusy = True) Then
                If (EN = True) AndAlso (PLC.Dot_S(PLC.SNum, 0) = False) AndAlso (PLC.Dot_S(PLC.SNum, 1) = False) AndAlso (PLC.Dot_S(PLC.SNum, 2) = False) Then PLC.Dot_S(PLC.SNum, 0) = True
            End If

            ' A linked step whose owner releases DotBusy partway through keeps running, because
            ' after it starts only flag 0 and EN are checked here.
            If (PLC.Dot_S(PLC.SNum, 0) = True) Then
                If (EN = True) Then
                    DotMove(Axis1, RunNum)
                    DotMove(Axis2, RunNum)
                    DotMove(Axis3, RunNum)
                    DotMove(Axis4, RunNum)
                    DotMove(Axis5, RunNum)
                    DotMove(Axis6, RunNum)
                    If (Axis1.DotFlag(RunNum) = True) AndAlso (Axis2.DotFlag(RunNum) = True) AndAlso (Axis3.DotFlag(RunNum) = True) AndAlso (Axis4.DotFlag(RunNum) = True) AndAlso (Axis5.DotFlag(RunNum) = True) AndAlso (Axis6.DotFlag(RunNum) = True) Then
                        PLC.Dot_S(PLC.SNum, 0) = False
                    End If
                End If
            End If
        Else
            If (Run = True) AndAlso (PLC.DotBusy = False) Then
                If (EN = True) AndAlso (PLC.Dot_S(PLC.SNum, 0) = False) AndAlso (PLC.Dot_S(PLC.SNum, 1) = False) AndAlso (PLC.Dot_S(PLC.SNum, 2) = False) Then PLC.DotBusy = True : PLC.Dot_S(PLC.SNum, 0) = True
            End If

            If (PLC.Dot_S(PLC.SNum, 0) = True) Then
                If (EN = True) Then
                    DotMove(Axis1, RunNum)
                    DotMove(Axis2, RunNum)
                    DotMove(Axis3, RunNum)
                    DotMove(Axis4, RunNum)
                    DotMove(Axis5, RunNum)
                    DotMove(Axis6, RunNum)
                    If (Axis1.DotFlag(RunNum) = True) AndAlso (Axis2.DotFlag(RunNum) = True) AndAlso (Axis3.DotFlag(RunNum) = True) AndAlso (Axis4.DotFlag(RunNum) = True) AndAlso (Axis5.DotFlag(RunNum) = True) AndAlso (Axis6.DotFlag(RunNum) = True) Then
                        PLC.Dot_S(PLC.SNum, 0) = False
                        PLC.DotBusy = False
                    End If
                End If
            End If
        End If

        PLC.SNum += 1

    End Sub
    ''' <summary>
    ''' Seven-axis form, with the same interlock and row handling as the smaller overloads.
    ''' </summary>
    Public Shared Sub Dot_PRun(ByVal Axis1 As Wmx_Axis, ByVal Axis2 As Wmx_Axis, ByVal Axis3 As Wmx_Axis, ByVal Axis4 As Wmx_Axis, ByVal Axis5 As Wmx_Axis, ByVal Axis6 As Wmx_Axis, ByVal Axis7 As Wmx_Axis, ByVal RunNum As UShort, ByVal EN As Boolean, ByVal Run As Boolean, Optional ByVal Link As Boolean = Nothing)
        If (PLC.PLCRun = False) Then Exit Sub
        If (EN = False) AndAlso (Not Link) AndAlso (PLC.Dot_S(PLC.SNum, 0) = True) Then PLC.DotBusy = False
        If (EN = False) Then PLC.Dot_S(PLC.SNum, 0) = False : PLC.Dot_S(PLC.SNum, 1) = False : PLC.Dot_S(PLC.SNum, 2) = False

        If Link Then
            If (Run = True) AndAlso (PLC.DotBusy = True) Then
                If (EN = True) AndAlso (PLC.Dot_S(PLC.SNum, 0) = False) AndAlso (PLC.Dot_S(PLC.SNum, 1) = False) AndAlso (PLC.Dot_S(PLC.SNum, 2) = False) Then PLC.Dot_S(PLC.SNum, 0) = True
            End If

            If (PLC.Dot_S(PLC.SNum, 0) = True) Then
                If (EN = True) Then
                    DotMove(Axis1, RunNum)
                    DotMove(Axis2, RunNum)
                    DotMove(Axis3, RunNum)
                    DotMove(Axis4, RunNum)
                    DotMove(Axis5, RunNum)
                    DotMove(Axis6, RunNum)
                    DotMove(Axis7, RunNum)
                    ' Completion needs all seven flags True on one scan, and any axis that lags
                    ' holds flag 0 set for the whole group.
                    If (Axis1.DotFlag(RunNum) = True) AndAlso (Axis2.DotFlag(RunNum) = True) AndAlso (Axis3.DotFlag(RunNum) = True) AndAlso (Axis4.DotFlag(RunNum) = True) AndAlso (Axis5.DotFlag(RunNum) = True) AndAlso (Axis6.DotFlag(RunNum) = True) AndAlso (Axis7.DotFlag(RunNum) = True) Then
                        PLC.Dot_S(PLC.SNum, 0) = False
                    End If
                End If
            End If
        Else
            If (Run = True) AndAlso (PLC.DotBusy = False) Then
                If (EN = True) AndAlso (PLC.Dot_S(PLC.SNum, 0) = False) AndAlso (PLC.Dot_S(PLC.SNum, 1) = False) AndAlso (PLC.Dot_S(PLC.SNum, 2) = False) Then PLC.DotBusy = True : PLC.Dot_S(PLC.SNum, 0) = True
            End If

            If (PLC.Dot_S(PLC.SNum, 0) = True) Then
                If (EN = True) Then
                    DotMove(Axis1, RunNum)
                    DotMove(Axis2, RunNum)
                    DotMove(Axis3, RunNum)
                    DotMove(Axis4, RunNum)
                    DotMove(Axis5, RunNum)
                    DotMove(Axis6, RunNum)
                    DotMove(Axis7, RunNum)
                    If (Axis1.DotFlag(RunNum) = True) AndAlso (Axis2.DotFlag(RunNum) = True) AndAlso (Axis3.DotFlag(RunNum) = True) AndAlso (Axis4.DotFlag(RunNum) = True) AndAlso (Axis5.DotFlag(RunNum) = True) AndAlso (Axis6.DotFlag(RunNum) = True) AndAlso (Axis7.DotFlag(RunNum) = True) Then
                        PLC.Dot_S(PLC.SNum, 0) = False
                        PLC.DotBusy = False
                    End If
                End If
            End If
        End If

        PLC.SNum += 1

    End Sub

    ''' <summary>
    ''' Eight-axis form, the largest overload. A group of more axes would need another overload or
    ''' several linked steps.
    ''' </summary>
    Public Shared Sub Dot_PRun(ByVal Axis1 As Wmx_Axis, ByVal Axis2 As Wmx_Axis, ByVal Axis3 As Wmx_Axis, ByVal Axis4 As Wmx_Axis, ByVal Axis5 As Wmx_Axis, ByVal Axis6 As Wmx_Axis, ByVal Axis7 As Wmx_Axis, ByVal Axis8 As Wmx_Axis, ByVal RunNum As UShort, ByVal EN As Boolean, ByVal Run As Boolean, Optional ByVal Link As Boolean = Nothing)
        If (PLC.PLCRun = False) Then Exit Sub
        If (EN = False) AndAlso (Not Link) AndAlso (PLC.Dot_S(PLC.SNum, 0) = True) Then PLC.DotBusy = False
        If (EN = False) Then PLC.Dot_S(PLC.SNum, 0) = False : PLC.Dot_S(PLC.SNum, 1) = False : PLC.Dot_S(PLC.SNum, 2) = False

        If Link Then
            If (Run = True) AndAlso (PLC.DotBusy = True) Then
                If (EN = True) AndAlso (PLC.Dot_S(PLC.SNum, 0) = False) AndAlso (PLC.Dot_S(PLC.SNum, 1) = False) AndAlso (PLC.Dot_S(PLC.SNum, 2) = False) Then PLC.Dot_S(PLC.SNum, 0) = True
            End If

            If (PLC.Dot_S(PLC.SNum, 0) = True) Then
                If (EN = True) Then
                    DotMove(Axis1, RunNum)
                    DotMove(Axis2, RunNum)
                    DotMove(Axis3, RunNum)
                    DotMove(Axis4, RunNum)
                    DotMove(Axis5, RunNum)
                    DotMove(Axis6, RunNum)
                    DotMove(Axis7, RunNum)
                    DotMove(Axis8, RunNum)
                    If (Axis1.DotFlag(RunNum) = True) AndAlso (Axis2.DotFlag(RunNum) = True) AndAlso (Axis3.DotFlag(RunNum) = True) AndAlso (Axis4.DotFlag(RunNum) = True) AndAlso (Axis5.DotFlag(RunNum) = True) AndAlso (Axis6.DotFlag(RunNum) = True) AndAlso (Axis7.DotFlag(RunNum) = True) AndAlso (Axis8.DotFlag(RunNum) = True) Then
                        PLC.Dot_S(PLC.SNum, 0) = False
                    End If
                End If
            End If
        Else
            If (Run = True) AndAlso (PLC.DotBusy = False) Then
                ' Start rule for the unlinked form: Run, no DotBusy, EN and an idle row. DotBusy
                ' and flag 0 are set together.
                If (EN = True) AndAlso (PLC.Dot_S(PLC.SNum, 0) = False) AndAlso (PLC.Dot_S(PLC.SNum, 1) = False) AndAlso (PLC.Dot_S(PLC.SNum, 2) = False) Then PLC.DotBusy = True : PLC.Dot_S(PLC.SNum, 0) = True
            End If

            If (PLC.Dot_S(PLC.SNum, 0) = True) Then
                If (EN = True) Then
                    DotMove(Axis1, RunNum)
                    DotMove(Axis2, RunNum)
                    DotMove(Axis3, RunNum)
                    DotMove(Axis4, RunNum)
                    DotMove(Axis5, RunNum)
                    DotMove(Axis6, RunNum)
                    DotMove(Axis7, RunNum)
                    DotMove(Axis8, RunNum)
                    If (Axis1.DotFlag(RunNum) = True) AndAlso (Axis2.DotFlag(RunNum) = True) AndAlso (Axis3.DotFlag(RunNum) = True) AndAlso (Axis4.DotFlag(RunNum) = True) AndAlso (Axis5.DotFlag(RunNum) = True) AndAlso (Axis6.DotFlag(RunNum) = True) AndAlso (Axis7.DotFlag(RunNum) = True) AndAlso (Axis8.DotFlag(RunNum) = True) Then
                        PLC.Dot_S(PLC.SNum, 0) = False
                        ' Clearing DotBusy together with flag 0 leaves this row idle and frees the
                        ' interlock for the next unlinked step.
                        PLC.DotBusy = False
                    End If
                End If
            End If
        End If

        PLC.SNum += 1

    End Sub

    ''' <summary>
    ''' 点(运动轴+阀门输出)
    ''' </summary>
    ''' <param name="Axis"></param>
    ''' <param name="AxisZ"></param>
    ''' <param name="Drop">UV 胶水点胶</param>
    ''' <param name="RunNum"></param>
    ''' <param name="EN"></param>
    ''' <param name="Run"></param>
    Public Shared Sub Dot_Run(ByVal Axis As Wmx_Axis, ByVal AxisZ As Cylinder, ByVal Drop As Boolean, ByVal RunNum As UShort, ByVal EN As Boolean, ByVal Run As Boolean)

        ' Three-stage step on one axis and a Cylinder. Flag 0 drives Valve False and waits for
        ' AxisZ.Off. Flag 1 drives DotMove and waits for DotFlag(RunNum). Flag 2, used only when
        ' Drop is True, drives Valve True and waits for AxisZ.On. This step always claims DotBusy
        ' itself and has no linked mode.
        If (PLC.PLCRun = False) Then Exit Sub
        ' Unlike Dot_PRun, this checks all three flags before releasing DotBusy, because the step
        ' can be disabled in any stage, not only while flag 0 is set.
        If (EN = False) AndAlso ((PLC.Dot_S(PLC.SNum, 0) = True) OrElse (PLC.Dot_S(PLC.SNum, 1) = True) OrElse (PLC.Dot_S(PLC.SNum, 2) = True)) Then PLC.DotBusy = False
        If (EN = False) Then PLC.Dot_S(PLC.SNum, 0) = False : PLC.Dot_S(PLC.SNum, 1) = False : PLC.Dot_S(PLC.SNum, 2) = False

        If (Run = True) AndAlso (PLC.DotBusy = False) AndAlso (PLC.Dot_S(PLC.SNum, 0) = False) AndAlso (PLC.Dot_S(PLC.SNum, 1) = False) AndAlso (PLC.Dot_S(PLC.SNum, 2) = False) Then
            If (EN = True) Then
                PLC.DotBusy = True
                PLC.Dot_S(PLC.SNum, 0) = True
            End If
        End If

        If (PLC.Dot_S(PLC.SNum, 0) = True) Then
            If (EN = True) Then
                'UV FALSE
                AxisZ.Valve = False
                If AxisZ.Off = True Then
                    PLC.Dot_S(PLC.SNum, 0) = False
                    ' These stage checks are separate If blocks in order, not ElseIf. Setting flag
                    ' 1 here lets the If below call DotMove in the same call.
                    PLC.Dot_S(PLC.SNum, 1) = True
                End If
            End If
        End If

        If (PLC.Dot_S(PLC.SNum, 1) = True) Then
            If (EN = True) Then
                ' DotMove and the DotFlag test repeat on each scan until the axis reports done for
                ' RunNum.
                DotMove(Axis, RunNum)
                If (Axis.DotFlag(RunNum) = True) Then
                    PLC.Dot_S(PLC.SNum, 1) = False
                    ' With Drop True, the step moves to the valve-on stage. Otherwise it finishes
                    ' at once, with the valve left off from stage 0, and releases DotBusy.
                    If Drop Then
                        PLC.Dot_S(PLC.SNum, 2) = True
                    Else
                        PLC.Dot_S(PLC.SNum, 0) = False
                        PLC.Dot_S(PLC.SNum, 1) = False
                        PLC.Dot_S(PLC.SNum, 2) = False
                        PLC.DotBusy = False
                    End If
                End If
            End If
        End If

        ' Reached in the same call that set flag 2 above, so Valve is switched True on the scan
        ' where the move completes, without waiting a scan.
        If (PLC.Dot_S(PLC.SNum, 2) = True) Then
            If (EN = True) Then
                'uv TRUE
                AxisZ.Valve = True
                ' The step ends only when AxisZ.On reads True. Until then Valve is rewritten True
                ' on each scan and DotBusy stays held.
                If AxisZ.On = True Then
                    PLC.Dot_S(PLC.SNum, 0) = False
                    PLC.Dot_S(PLC.SNum, 1) = False
                    PLC.Dot_S(PLC.SNum, 2) = False
                    PLC.DotBusy = False
                End If
            End If
        End If

        ' Runs on every path except the early exit when the PLC is not running, keeping this
        ' call's row in step with the Dot_PRun calls around it.
        PLC.SNum += 1

    End Sub

#End Region

End Class
End Namespace
