' Starts multi-axis interpolated moves through the WMX3 CoreMotion API: straight lines over seven
' or eight axes, center-and-end arcs, helical arcs and arcs through a given point. Every method
' follows the same path: guard checks on the PLC run flag, servo state, homing, motion state and
' command readiness, then a velocity check, then a command built from the first axis's profile
' settings, then the absolute (Pos) or relative (Mov) start call. Rejected conditions return False
' rather than throwing, except a non-positive velocity, which raises ArgumentException. Only after
' the start call returns zero are the axes marked busy and their tick counts recorded.
Imports System.Runtime.InteropServices
Imports WMX3ApiCLR


Namespace GALVANO
Partial Public NotInheritable Class Wmx_Controler
    Inherits Wmx_ControlerBase

#Region "建议使用该方法 直线运动指令7轴，目标位置单位：mm；速度单位：mm/s"
    ''' <summary>
    ''' Starts a seven-axis linear interpolated move, pairing Axis1..Axis7 with
    ''' TargetPos1..TargetPos7 by position in the argument list. It returns True only when the
    ''' motion was started. It returns False when any guard fails, when VelLimit rejects the speed,
    ''' or when CoreMotion returns a non-zero error code.
    ''' </summary>
    Public Shared Function Line7(Axis1 As Wmx_Axis, Axis2 As Wmx_Axis, Axis3 As Wmx_Axis, Axis4 As Wmx_Axis, Axis5 As Wmx_Axis, Axis6 As Wmx_Axis, Axis7 As Wmx_Axis,
                            ByVal TargetPos1 As Double, ByVal TargetPos2 As Double, ByVal TargetPos3 As Double, ByVal TargetPos4 As Double, ByVal TargetPos5 As Double, ByVal TargetPos6 As Double, ByVal TargetPos7 As Double,
                            ByVal Vel As Double, Optional ByVal Posi_Mode As Module1.Posi_Mode = Module1.Posi_Mode.绝对) As Boolean

        ' Any one axis with its servo off, or the PLC not running, blocks the whole move, so no
        ' axis of the group is commanded on its own.
        If PLC.PLCRun = False OrElse Axis1.Servo_On = False OrElse Axis2.Servo_On = False OrElse
                   Axis3.Servo_On = False OrElse Axis4.Servo_On = False OrElse Axis5.Servo_On = False OrElse
                   Axis6.Servo_On = False OrElse Axis7.Servo_On = False Then

            Return False
        End If

        ' Unhomed axes only block absolute moves. In relative mode the move still goes ahead,
        ' because the targets are offsets and do not depend on a homed zero.
        If Axis1.Home_OK = False OrElse Axis2.Home_OK = False OrElse Axis3.Home_OK = False OrElse Axis4.Home_OK = False OrElse Axis5.Home_OK = False OrElse Axis6.Home_OK = False OrElse Axis7.Home_OK = False Then
            If Posi_Mode = Module1.Posi_Mode.绝对 Then
                Return False
            End If
        End If

        ' 检查运动状态
        If Axis1(False) = True OrElse Axis2(False) = True OrElse Axis3(False) = True OrElse
                  Axis4(False) = True OrElse Axis5(False) = True OrElse Axis6(False) = True OrElse
                  Axis7(False) = True Then
            Return False
        End If

        ' 检查轴可以接收命令的状态
        If Wmx_Axis.AxisStatus.AxesStatus(Axis1.Num).CommandReady = False Then Return False
        If Wmx_Axis.AxisStatus.AxesStatus(Axis2.Num).CommandReady = False Then Return False
        If Wmx_Axis.AxisStatus.AxesStatus(Axis3.Num).CommandReady = False Then Return False
        If Wmx_Axis.AxisStatus.AxesStatus(Axis4.Num).CommandReady = False Then Return False
        If Wmx_Axis.AxisStatus.AxesStatus(Axis5.Num).CommandReady = False Then Return False
        If Wmx_Axis.AxisStatus.AxesStatus(Axis6.Num).CommandReady = False Then Return False
        If Wmx_Axis.AxisStatus.AxesStatus(Axis7.Num).CommandReady = False Then Return False

        ' The check comes after the status guards. If an axis is not ready, a bad Vel returns
        ' False instead of throwing.
        If Vel <= 0 Then Throw New ArgumentException("速度不能为负值或0")

        ' VB array bounds are inclusive, so (6) gives seven slots, indexes 0 to 6, one per axis in
        ' argument order.
        Dim CurrentCoord(6) As Double
        Dim ErrCode As Integer
        Dim TargetCoord(6) As Double
        Dim vmax(6) As Double

        ' Reads each axis's current Position so VelLimit can compare it against the targets.
        CurrentCoord(0) = Axis1.Position
        CurrentCoord(1) = Axis2.Position
        CurrentCoord(2) = Axis3.Position
        CurrentCoord(3) = Axis4.Position
        CurrentCoord(4) = Axis5.Position
        CurrentCoord(5) = Axis6.Position
        CurrentCoord(6) = Axis7.Position

        TargetCoord(0) = TargetPos1
        TargetCoord(1) = TargetPos2
        TargetCoord(2) = TargetPos3
        TargetCoord(3) = TargetPos4
        TargetCoord(4) = TargetPos5
        TargetCoord(5) = TargetPos6
        TargetCoord(6) = TargetPos7

        ' Converts each axis's MaxVel into a per-second speed scaled by TurnDistance. For example,
        ' MaxVel 3000 and TurnDistance 10 give 3000 / 60 * 10 = 500.
        vmax(0) = (Axis1.MaxVel / 60.0# * Axis1.TurnDistance)
        vmax(1) = (Axis2.MaxVel / 60.0# * Axis2.TurnDistance)
        vmax(2) = (Axis3.MaxVel / 60.0# * Axis3.TurnDistance)
        vmax(3) = (Axis4.MaxVel / 60.0# * Axis4.TurnDistance)
        vmax(4) = (Axis5.MaxVel / 60.0# * Axis5.TurnDistance)
        vmax(5) = (Axis6.MaxVel / 60.0# * Axis6.TurnDistance)
        vmax(6) = (Axis7.MaxVel / 60.0# * Axis7.TurnDistance)

        ' VelLimit gets the current positions, the targets, the per-axis limits and the requested
        ' path speed. A False result stops the method before any command is built.
        If VelLimit(CurrentCoord, TargetCoord, vmax, Vel) = False Then Return False

        ' 绝对 sends the targets as positions through StartLinearIntplPos. 相对 sends the same values
        ' as distances through StartLinearIntplMov. Both branches build an identical command and
        ' differ only in that call.
        Select Case (Posi_Mode)
            Case Module1.Posi_Mode.绝对 ' 绝对模式
                Dim LinePoint_W As New Motion.LinearIntplCommand
                ' AxisCount must match the number of Axis and Target slots filled below; seven
                ' here.
                LinePoint_W.AxisCount = 7
                LinePoint_W.Axis(0) = Axis1.Num
                LinePoint_W.Axis(1) = Axis2.Num
                LinePoint_W.Axis(2) = Axis3.Num
                LinePoint_W.Axis(3) = Axis4.Num
                LinePoint_W.Axis(4) = Axis5.Num
                LinePoint_W.Axis(5) = Axis6.Num
                LinePoint_W.Axis(6) = Axis7.Num

                ' The whole interpolated path uses Axis1's profile type and acceleration. The
                ' settings of the other axes are ignored, so Axis1 should be the axis whose
                ' dynamics suit the group.
                LinePoint_W.Profile.Type = Axis1.ProfileType
                LinePoint_W.Profile.Acc = Axis1.Acc
                ' Deceleration is set equal to acceleration, so the path ramps up and down at the
                ' same rate.
                LinePoint_W.Profile.Dec = Axis1.Acc
                ' Jerk is fixed at 20 times the acceleration. For example, Acc 1000 gives JerkAcc
                ' and JerkDec of 20000.
                LinePoint_W.Profile.JerkAcc = (Axis1.Acc * 20)
                LinePoint_W.Profile.JerkDec = (Axis1.Acc * 20)
                LinePoint_W.Profile.Velocity = Vel
                LinePoint_W.Target(0) = TargetPos1
                LinePoint_W.Target(1) = TargetPos2
                LinePoint_W.Target(2) = TargetPos3
                LinePoint_W.Target(3) = TargetPos4
                LinePoint_W.Target(4) = TargetPos5
                LinePoint_W.Target(5) = TargetPos6
                LinePoint_W.Target(6) = TargetPos7
                ' The returned code is kept in ErrCode and also passed to ErrProcess under the
                ' CoreMotion module with the failure text. The final flag passed to ErrProcess is
                ' False.
                ErrCode = CoreMotion.Motion.StartLinearIntplPos(LinePoint_W)
                ErrProcess(ErrModule.CoreMotion, "Coremotion 启动直线插补运动失败:", ErrCode, False)
            Case Module1.Posi_Mode.相对 ' 相对模式
                Dim LinePoint_W As New Motion.LinearIntplCommand
                LinePoint_W.AxisCount = 7
                LinePoint_W.Axis(0) = Axis1.Num
                LinePoint_W.Axis(1) = Axis2.Num
                LinePoint_W.Axis(2) = Axis3.Num
                LinePoint_W.Axis(3) = Axis4.Num
                LinePoint_W.Axis(4) = Axis5.Num
                LinePoint_W.Axis(5) = Axis6.Num
                LinePoint_W.Axis(6) = Axis7.Num

                LinePoint_W.Profile.Type = Axis1.ProfileType
                LinePoint_W.Profile.Acc = Axis1.Acc
                LinePoint_W.Profile.Dec = Axis1.Acc
                LinePoint_W.Profile.JerkAcc = (Axis1.Acc * 20)
                LinePoint_W.Profile.JerkDec = (Axis1.Acc * 20)
                LinePoint_W.Profile.Velocity = Vel
                LinePoint_W.Target(0) = TargetPos1
                LinePoint_W.Target(1) = TargetPos2
                LinePoint_W.Target(2) = TargetPos3
                LinePoint_W.Target(3) = TargetPos4
                LinePoint_W.Target(4) = TargetPos5
                LinePoint_W.Target(5) = TargetPos6
                LinePoint_W.Target(6) = TargetPos7
                ' Relative variant: each Target value is a distance from the axis's current
                ' position, not an absolute coordinate.
                ErrCode = CoreMotion.Motion.StartLinearIntplMov(LinePoint_W)
                ErrProcess(ErrModule.CoreMotion, "Coremotion 启动直线插补运动失败:", ErrCode, False)
            Case Else

        End Select
        ' A non-zero code means CoreMotion did not accept the move. The busy flags below stay
        ' unchanged in that case.
        If ErrCode <> 0 Then
            Return False
        End If
        ' Marks every axis in the group as busy, since one interpolated command drives all seven
        ' together.
        Axis1._AxisBusy = True
        Axis2._AxisBusy = True
        Axis3._AxisBusy = True
        Axis4._AxisBusy = True
        Axis5._AxisBusy = True
        Axis6._AxisBusy = True
        Axis7._AxisBusy = True
        ' Records a tick count for each axis at the moment the move was issued. Each call to
        ' GetTickCount is separate, so the stored values can differ slightly between axes.
        Axis1.MyBusyTickCount = GetTickCount()
        Axis2.MyBusyTickCount = GetTickCount()
        Axis3.MyBusyTickCount = GetTickCount()
        Axis4.MyBusyTickCount = GetTickCount()
        Axis5.MyBusyTickCount = GetTickCount()
        Axis6.MyBusyTickCount = GetTickCount()
        Axis7.MyBusyTickCount = GetTickCount()
        Return True

    End Function

#End Region

#Region "建议使用该方法 直线运动指令8轴，目标位置单位：mm；速度单位：mm/s"
    ''' <summary>
    ''' Eight-axis form of Line7 with the same guards, limits and busy handling. Axis8 and
    ''' TargetPos8 fill slot 7 of each array and of the command.
    ''' </summary>
    Public Shared Function Line8(Axis1 As Wmx_Axis, Axis2 As Wmx_Axis, Axis3 As Wmx_Axis, Axis4 As Wmx_Axis, Axis5 As Wmx_Axis, Axis6 As Wmx_Axis, Axis7 As Wmx_Axis, Axis8 As Wmx_Axis,
                          ByVal TargetPos1 As Double, ByVal TargetPos2 As Double, ByVal TargetPos3 As Double, ByVal TargetPos4 As Double, ByVal TargetPos5 As Double, ByVal TargetPos6 As Double, ByVal TargetPos7 As Double, ByVal TargetPos8 As Double,
                          ByVal Vel As Double, Optional ByVal Posi_Mode As Module1.Posi_Mode = Module1.Posi_Mode.绝对) As Boolean

        ' All eight servos and the PLC run flag must be on. A single off axis rejects the move.
        If PLC.PLCRun = False OrElse Axis1.Servo_On = False OrElse Axis2.Servo_On = False OrElse
                   Axis3.Servo_On = False OrElse Axis4.Servo_On = False OrElse Axis5.Servo_On = False OrElse
                   Axis6.Servo_On = False OrElse Axis7.Servo_On = False OrElse Axis8.Servo_On = False Then
            Return False
        End If

        ' As in Line7, missing homing only rejects absolute moves.
        If Axis1.Home_OK = False OrElse Axis2.Home_OK = False OrElse Axis3.Home_OK = False OrElse Axis4.Home_OK = False OrElse Axis5.Home_OK = False OrElse Axis6.Home_OK = False OrElse Axis7.Home_OK = False OrElse Axis8.Home_OK = False Then
            If Posi_Mode = Module1.Posi_Mode.绝对 Then
                Return False
            End If
        End If

        ' 检查运动状态
        If Axis1(False) = True OrElse Axis2(False) = True OrElse Axis3(False) = True OrElse
                  Axis4(False) = True OrElse Axis5(False) = True OrElse Axis6(False) = True OrElse
                  Axis7(False) = True OrElse Axis8(False) = True Then
            Return False
        End If

        ' 检查轴可以接收命令的状态
        If Wmx_Axis.AxisStatus.AxesStatus(Axis1.Num).CommandReady = False Then
            Return False
        End If
        If Wmx_Axis.AxisStatus.AxesStatus(Axis2.Num).CommandReady = False Then
            Return False
        End If
        If Wmx_Axis.AxisStatus.AxesStatus(Axis3.Num).CommandReady = False Then
            Return False
        End If
        If Wmx_Axis.AxisStatus.AxesStatus(Axis4.Num).CommandReady = False Then
            Return False
        End If
        If Wmx_Axis.AxisStatus.AxesStatus(Axis5.Num).CommandReady = False Then
            Return False
        End If
        If Wmx_Axis.AxisStatus.AxesStatus(Axis6.Num).CommandReady = False Then
            Return False
        End If
        If Wmx_Axis.AxisStatus.AxesStatus(Axis7.Num).CommandReady = False Then
            Return False
        End If
        If Wmx_Axis.AxisStatus.AxesStatus(Axis8.Num).CommandReady = False Then
            Return False
        End If

        ' Reached only after every axis has passed the readiness checks. A non-positive speed
        ' throws here instead of returning False.
        If Vel <= 0 Then Throw New ArgumentException("速度不能为负值或0")

        ' Upper bound 7 gives eight elements, indexes 0 to 7.
        Dim CurrentCoord(7) As Double
        Dim ErrCode As Integer
        Dim TargetCoord(7) As Double
        Dim vmax(7) As Double

        CurrentCoord(0) = Axis1.Position
        CurrentCoord(1) = Axis2.Position
        CurrentCoord(2) = Axis3.Position
        CurrentCoord(3) = Axis4.Position
        CurrentCoord(4) = Axis5.Position
        CurrentCoord(5) = Axis6.Position
        CurrentCoord(6) = Axis7.Position
        CurrentCoord(7) = Axis8.Position

        TargetCoord(0) = TargetPos1
        TargetCoord(1) = TargetPos2
        TargetCoord(2) = TargetPos3
        TargetCoord(3) = TargetPos4
        TargetCoord(4) = TargetPos5
        TargetCoord(5) = TargetPos6
        TargetCoord(6) = TargetPos7
        TargetCoord(7) = TargetPos8

        ' Same per-second limit as in Line7. For example, MaxVel 1200 and TurnDistance 5 give 1200
        ' / 60 * 5 = 100.
        vmax(0) = (Axis1.MaxVel / 60.0# * Axis1.TurnDistance)
        vmax(1) = (Axis2.MaxVel / 60.0# * Axis2.TurnDistance)
        vmax(2) = (Axis3.MaxVel / 60.0# * Axis3.TurnDistance)
        vmax(3) = (Axis4.MaxVel / 60.0# * Axis4.TurnDistance)
        vmax(4) = (Axis5.MaxVel / 60.0# * Axis5.TurnDistance)
        vmax(5) = (Axis6.MaxVel / 60.0# * Axis6.TurnDistance)
        vmax(6) = (Axis7.MaxVel / 60.0# * Axis7.TurnDistance)
        vmax(7) = (Axis8.MaxVel / 60.0# * Axis8.TurnDistance)

        ' Returns False without moving when VelLimit refuses the requested Vel for this eight-axis
        ' path.
        If VelLimit(CurrentCoord, TargetCoord, vmax, Vel) = False Then Return False

        Select Case (Posi_Mode)
            Case Module1.Posi_Mode.绝对 ' 绝对模式
                Dim LinePoint_W As New Motion.LinearIntplCommand
                ' Set to 8 so CoreMotion reads all eight Axis and Target entries.
                LinePoint_W.AxisCount = 8
                LinePoint_W.Axis(0) = Axis1.Num
                LinePoint_W.Axis(1) = Axis2.Num
                LinePoint_W.Axis(2) = Axis3.Num
                LinePoint_W.Axis(3) = Axis4.Num
                LinePoint_W.Axis(4) = Axis5.Num
                LinePoint_W.Axis(5) = Axis6.Num
                LinePoint_W.Axis(6) = Axis7.Num
                LinePoint_W.Axis(7) = Axis8.Num

                ' Profile values again come only from Axis1, with Dec equal to Acc and jerk at 20
                ' times Acc.
                LinePoint_W.Profile.Type = Axis1.ProfileType
                LinePoint_W.Profile.Acc = Axis1.Acc
                LinePoint_W.Profile.Dec = Axis1.Acc
                LinePoint_W.Profile.JerkAcc = (Axis1.Acc * 20)
                LinePoint_W.Profile.JerkDec = (Axis1.Acc * 20)
                LinePoint_W.Profile.Velocity = Vel
                LinePoint_W.Target(0) = TargetPos1
                LinePoint_W.Target(1) = TargetPos2
                LinePoint_W.Target(2) = TargetPos3
                LinePoint_W.Target(3) = TargetPos4
                LinePoint_W.Target(4) = TargetPos5
                LinePoint_W.Target(5) = TargetPos6
                LinePoint_W.Target(6) = TargetPos7
                LinePoint_W.Target(7) = TargetPos8
                ' Absolute start: the eight targets are machine coordinates.
                ErrCode = CoreMotion.Motion.StartLinearIntplPos(LinePoint_W)
                ErrProcess(ErrModule.CoreMotion, "Coremotion 启动直线插补运动失败:", ErrCode, False)
            Case Module1.Posi_Mode.相对 ' 相对模式
                Dim LinePoint_W As New Motion.LinearIntplCommand
                LinePoint_W.AxisCount = 8
                LinePoint_W.Axis(0) = Axis1.Num
                LinePoint_W.Axis(1) = Axis2.Num
                LinePoint_W.Axis(2) = Axis3.Num
                LinePoint_W.Axis(3) = Axis4.Num
                LinePoint_W.Axis(4) = Axis5.Num
                LinePoint_W.Axis(5) = Axis6.Num
                LinePoint_W.Axis(6) = Axis7.Num
                LinePoint_W.Axis(7) = Axis8.Num

                LinePoint_W.Profile.Type = Axis1.ProfileType
                LinePoint_W.Profile.Acc = Axis1.Acc
                LinePoint_W.Profile.Dec = Axis1.Acc
                LinePoint_W.Profile.JerkAcc = (Axis1.Acc * 20)
                LinePoint_W.Profile.JerkDec = (Axis1.Acc * 20)
                LinePoint_W.Profile.Velocity = Vel
                LinePoint_W.Target(0) = TargetPos1
                LinePoint_W.Target(1) = TargetPos2
                LinePoint_W.Target(2) = TargetPos3
                LinePoint_W.Target(3) = TargetPos4
                LinePoint_W.Target(4) = TargetPos5
                LinePoint_W.Target(5) = TargetPos6
                LinePoint_W.Target(6) = TargetPos7
                LinePoint_W.Target(7) = TargetPos8
                ' Relative start: the eight targets are offsets from where each axis stands now.
                ErrCode = CoreMotion.Motion.StartLinearIntplMov(LinePoint_W)
                ErrProcess(ErrModule.CoreMotion, "Coremotion 启动直线插补运动失败:", ErrCode, False)

            Case Else

        End Select
        ' Any CoreMotion error leaves the axes unmarked and returns False.
        If ErrCode <> 0 Then
            Return False
        End If
        ' Flags all eight axes busy and then stamps their tick counts, only after a successful
        ' start.
        Axis1._AxisBusy = True
        Axis2._AxisBusy = True
        Axis3._AxisBusy = True
        Axis4._AxisBusy = True
        Axis5._AxisBusy = True
        Axis6._AxisBusy = True
        Axis7._AxisBusy = True
        Axis8._AxisBusy = True
        Axis1.MyBusyTickCount = GetTickCount()
        Axis2.MyBusyTickCount = GetTickCount()
        Axis3.MyBusyTickCount = GetTickCount()
        Axis4.MyBusyTickCount = GetTickCount()
        Axis5.MyBusyTickCount = GetTickCount()
        Axis6.MyBusyTickCount = GetTickCount()
        Axis7.MyBusyTickCount = GetTickCount()
        Axis8.MyBusyTickCount = GetTickCount()
        Return True

    End Function

#End Region

#Region "建议使用该方法 圆弧运动，目标位置单位：mm；速度单位：mm/s"
    ''' <summary>
    ''' Starts a two-axis circular move defined by a center point and an end point. AxisX and AxisY
    ''' map to slots 0 and 1 of CenterPos and EndPos. Unlike the linear methods, no VelLimit check
    ''' is made, so Vel goes to CoreMotion unchanged.
    ''' </summary>
    Public Shared Function Arc_Move(ByVal AxisX As Wmx_Axis, ByVal AxisY As Wmx_Axis, ByVal TargetPosX As Double, ByVal TargetPosY As Double, ByVal CenPosX As Double, ByVal CenPosY As Double,
                           ByVal Vel As Double, ByVal Arc_Dir As Module1.Arc_Dir, ByVal Circle As Integer, Optional ByVal Posi_Mode As Module1.Posi_Mode = Module1.Posi_Mode.绝对) As Boolean
        ' Both arc axes need their servo on and the PLC must be running, or the arc is refused.
        If PLC.PLCRun = False OrElse AxisX.Servo_On = False OrElse AxisY.Servo_On = False Then
            Return False
        End If

        ' An unhomed X or Y axis rejects absolute arcs but still allows relative ones.
        If AxisX.Home_OK = False OrElse AxisY.Home_OK = False Then
            If Posi_Mode = Module1.Posi_Mode.绝对 Then
                Return False
            End If

        End If

        ' 检查轴可以接收命令的状态
        If Wmx_Axis.AxisStatus.AxesStatus(AxisX.Num).CommandReady = False Then Return False
        ' Both axes must report CommandReady. Failing either one returns False before the
        ' motion-state check below.
        If Wmx_Axis.AxisStatus.AxesStatus(AxisY.Num).CommandReady = False Then Return False

        ' 检查运动状态
        If AxisX(False) = True OrElse AxisY(False) = True Then Return False

        ' Thrown only after all status checks pass. For example, Vel 0 on ready axes raises
        ' ArgumentException.
        If Vel <= 0 Then Throw New ArgumentException("速度不能为负值或0")
        Dim ErrCode As Integer

        ' 绝对 treats the center and end as coordinates through StartCircularIntplPos. 相对 treats
        ' them as offsets through StartCircularIntplMov.
        Select Case (Posi_Mode)
            Case Module1.Posi_Mode.绝对 ' 绝对模式
                Dim CircularPoint_L As New Motion.CenterAndEndCircularIntplCommand
                CircularPoint_L.Axis(0) = AxisX.Num
                CircularPoint_L.Axis(1) = AxisY.Num
                ' Profile type and acceleration come from AxisX only. Dec equals Acc and jerk is
                ' 20 times Acc, as in the linear moves.
                CircularPoint_L.Profile.Type = AxisX.ProfileType
                CircularPoint_L.Profile.Acc = AxisX.Acc
                CircularPoint_L.Profile.Dec = AxisX.Acc
                CircularPoint_L.Profile.JerkAcc = (AxisX.Acc * 20)
                CircularPoint_L.Profile.JerkDec = (AxisX.Acc * 20)
                CircularPoint_L.Profile.Velocity = Vel
                CircularPoint_L.CenterPos(0) = CenPosX
                CircularPoint_L.CenterPos(1) = CenPosY
                CircularPoint_L.EndPos(0) = TargetPosX
                CircularPoint_L.EndPos(1) = TargetPosY
                ' The command takes 1 for clockwise and 0 otherwise, so any Arc_Dir value other
                ' than CW gives a counter-clockwise arc.
                CircularPoint_L.Clockwise = If(Arc_Dir = Module1.Arc_Dir.CW, 1, 0)
                ' Absolute center-and-end arc start. The code is both stored and reported through
                ' ErrProcess.
                ErrCode = CoreMotion.Motion.StartCircularIntplPos(CircularPoint_L)
                ErrProcess(ErrModule.CoreMotion, "Coremotion 启动圆弧插补运动失败:", ErrCode, False)
            Case Module1.Posi_Mode.相对 ' 相对模式
                Dim CircularPoint_L As New Motion.CenterAndEndCircularIntplCommand
                CircularPoint_L.Axis(0) = AxisX.Num
                CircularPoint_L.Axis(1) = AxisY.Num
                CircularPoint_L.Profile.Type = AxisX.ProfileType
                CircularPoint_L.Profile.Acc = AxisX.Acc
                CircularPoint_L.Profile.Dec = AxisX.Acc
                CircularPoint_L.Profile.JerkAcc = (AxisX.Acc * 20)
                CircularPoint_L.Profile.JerkDec = (AxisX.Acc * 20)
                CircularPoint_L.Profile.Velocity = Vel
                CircularPoint_L.CenterPos(0) = CenPosX
                CircularPoint_L.CenterPos(1) = CenPosY
                CircularPoint_L.EndPos(0) = TargetPosX
                CircularPoint_L.EndPos(1) = TargetPosY
                CircularPoint_L.Clockwise = If(Arc_Dir = Module1.Arc_Dir.CW, 1, 0)
                ' Relative center-and-end arc start, with CenterPos and EndPos taken as offsets
                ' from the current X and Y positions.
                ErrCode = CoreMotion.Motion.StartCircularIntplMov(CircularPoint_L)
                ErrProcess(ErrModule.CoreMotion, "Coremotion 启动圆弧插补运动失败:", ErrCode, False)

            Case Else

        End Select
        ' A failed start returns False and leaves both axes not busy.
        If ErrCode <> 0 Then
            Return False
        End If
        ' Marks both arc axes busy and records their start ticks.
        AxisX._AxisBusy = True
        AxisY._AxisBusy = True
        AxisX.MyBusyTickCount = GetTickCount()
        AxisY.MyBusyTickCount = GetTickCount()
        Return True
    End Function
#End Region

#Region "建议使用该方法 螺旋式圆弧插补运动，目标位置单位：mm；速度单位：mm/s"
    ''' <summary>
    ''' Overload for a helical move: X and Y follow an arc around CenPosX and CenPosY for
    ''' ArcLengthDegree degrees while AxisZ travels to TargetPosZ. It takes three axes, where the
    ''' planar arc takes two, and uses the same guards. No VelLimit check is made.
    ''' </summary>
    Public Shared Function Arc_Move(ByRef AxisX As Wmx_Axis, ByRef AxisY As Wmx_Axis, ByRef AxisZ As Wmx_Axis, ByVal ArcLengthDegree As Double, ByVal TargetPosZ As Double, ByVal CenPosX As Double, ByVal CenPosY As Double,
                       ByVal Vel As Double, ByVal Arc_Dir As Module1.Arc_Dir, ByVal Circle As Integer, Optional ByVal Posi_Mode As Module1.Posi_Mode = Module1.Posi_Mode.绝对) As Boolean
        ' All three axes must have their servo on, including Z, or nothing moves.
        If PLC.PLCRun = False OrElse AxisX.Servo_On = False OrElse AxisY.Servo_On = False OrElse AxisZ.Servo_On = False Then Return False

        ' Any of the three axes being unhomed blocks only the absolute form.
        If AxisX.Home_OK = False OrElse AxisY.Home_OK = False OrElse AxisZ.Home_OK = False Then
            If Posi_Mode = Module1.Posi_Mode.绝对 Then
                Return False
            End If
        End If

        ' 检查轴可以接收命令的状态
        If Wmx_Axis.AxisStatus.AxesStatus(AxisX.Num).CommandReady = False Then Return False
        If Wmx_Axis.AxisStatus.AxesStatus(AxisY.Num).CommandReady = False Then Return False
        ' Z is checked for CommandReady like X and Y, because the helical command drives it too.
        If Wmx_Axis.AxisStatus.AxesStatus(AxisZ.Num).CommandReady = False Then Return False

        ' 检查运动状态
        If AxisX(False) = True OrElse AxisY(False) = True OrElse AxisZ(False) = True Then Return False

        ' Thrown only when all three axes passed their checks and Vel is zero or negative.
        If Vel <= 0 Then Throw New ArgumentException("速度不能为负值或0")
        Dim ErrCode As Integer

        ' The absolute branch calls StartHelicalIntplPos and the relative branch calls
        ' StartHelicalIntplMov. The command fields are filled identically in both.
        Select Case (Posi_Mode)
            Case Module1.Posi_Mode.绝对 ' 绝对模式
                Dim CircularPoint_L As New Motion.HelicalIntplCommand
                CircularPoint_L.Axis(0) = AxisX.Num
                CircularPoint_L.Axis(1) = AxisY.Num
                ' Z is set through its own ZAxis field rather than a third Axis slot.
                CircularPoint_L.ZAxis = AxisZ.Num
                ' The profile is taken from AxisX only, with Dec equal to Acc and jerk at 20 times
                ' Acc.
                CircularPoint_L.Profile.Type = AxisX.ProfileType
                CircularPoint_L.Profile.Acc = AxisX.Acc
                CircularPoint_L.Profile.Dec = AxisX.Acc
                CircularPoint_L.Profile.JerkAcc = (AxisX.Acc * 20)
                CircularPoint_L.Profile.JerkDec = (AxisX.Acc * 20)
                CircularPoint_L.Profile.Velocity = Vel
                CircularPoint_L.CenterPos(0) = CenPosX
                CircularPoint_L.CenterPos(1) = CenPosY
                ' The arc extent is given as an angle in degrees, not as an end point, so XY end
                ' coordinates are not passed for this move.
                CircularPoint_L.ArcLengthDegree = ArcLengthDegree
                ' ZEndPos is where Z finishes when the arc completes. In the relative branch it is
                ' a Z distance.
                CircularPoint_L.ZEndPos = TargetPosZ
                ' 1 for CW, else 0, the same mapping as the planar arc.
                CircularPoint_L.Clockwise = If(Arc_Dir = Module1.Arc_Dir.CW, 1, 0)
                ' Absolute helical start, with the code stored and reported through ErrProcess.
                ErrCode = CoreMotion.Motion.StartHelicalIntplPos(CircularPoint_L)
                ErrProcess(ErrModule.CoreMotion, "Coremotion 启动螺旋式圆弧插补运动失败:", ErrCode, False)
            Case Module1.Posi_Mode.相对 ' 相对模式
                Dim CircularPoint_L As New Motion.HelicalIntplCommand
                CircularPoint_L.Axis(0) = AxisX.Num
                CircularPoint_L.Axis(1) = AxisY.Num
                CircularPoint_L.ZAxis = AxisZ.Num
                CircularPoint_L.Profile.Type = AxisX.ProfileType
                CircularPoint_L.Profile.Acc = AxisX.Acc
                CircularPoint_L.Profile.Dec = AxisX.Acc
                CircularPoint_L.Profile.JerkAcc = (AxisX.Acc * 20)
                CircularPoint_L.Profile.JerkDec = (AxisX.Acc * 20)
                CircularPoint_L.Profile.Velocity = Vel
                CircularPoint_L.CenterPos(0) = CenPosX
                CircularPoint_L.CenterPos(1) = CenPosY
                CircularPoint_L.ArcLengthDegree = ArcLengthDegree
                CircularPoint_L.ZEndPos = TargetPosZ
                CircularPoint_L.Clockwise = If(Arc_Dir = Module1.Arc_Dir.CW, 1, 0)
                ' Relative helical start: center and Z end are offsets from the current positions.
                ErrCode = CoreMotion.Motion.StartHelicalIntplMov(CircularPoint_L)
                ErrProcess(ErrModule.CoreMotion, "Coremotion 启动螺旋式圆弧插补运动失败:", ErrCode, False)

            Case Else

        End Select
        ' Any non-zero code returns False before the three axes are marked busy.
        If ErrCode <> 0 Then
            Return False
        End If
        ' Marks all three axes busy and stamps their tick counts together.
        AxisX._AxisBusy = True
        AxisY._AxisBusy = True
        AxisZ._AxisBusy = True
        AxisX.MyBusyTickCount = GetTickCount()
        AxisY.MyBusyTickCount = GetTickCount()
        AxisZ.MyBusyTickCount = GetTickCount()
        Return True
    End Function
#End Region

#Region "圆弧通过点目标位置"
    ''' <summary>
    ''' Starts a two-axis arc defined by a point it must pass through and an end point. The three
    ''' points (current, through and end) fix the circle, so no center or direction parameter is
    ''' needed. It uses the same guards as Arc_Move and no VelLimit check.
    ''' </summary>
    Public Shared Function Arc_Move_Pass(ByVal AxisX As Wmx_Axis, ByVal AxisY As Wmx_Axis, ByVal PassPosX As Double, ByVal PassPosY As Double, ByVal TargetPosX As Double, ByVal TargetPosY As Double,
                        ByVal Vel As Double, Optional ByVal Posi_Mode As Module1.Posi_Mode = Module1.Posi_Mode.绝对) As Boolean
        ' Servo on for both axes and the PLC running are required, or False is returned.
        If PLC.PLCRun = False OrElse AxisX.Servo_On = False OrElse AxisY.Servo_On = False Then Return False

        ' Homing is required only when Posi_Mode is absolute.
        If AxisX.Home_OK = False OrElse AxisY.Home_OK = False Then
            If Posi_Mode = Module1.Posi_Mode.绝对 Then
                Return False
            End If
        End If

        ' 检查运动状态
        If AxisX(False) = True OrElse AxisY(False) = True Then Return False

        ' 检查轴可以接收命令的状态
        If Wmx_Axis.AxisStatus.AxesStatus(AxisX.Num).CommandReady = False Then Return False
        ' Both axes must be ready for commands. The motion-state check has already run above,
        ' which is the reverse of the order used in the center-and-end arc.
        If Wmx_Axis.AxisStatus.AxesStatus(AxisY.Num).CommandReady = False Then Return False

        ' A non-positive speed throws only once all the guards have passed.
        If Vel <= 0 Then Throw New ArgumentException("速度不能为负值或0")
        Dim ErrCode As Integer

        ' The branches differ only in the start call: Pos for coordinates and Mov for offsets.
        Select Case (Posi_Mode)
            Case Module1.Posi_Mode.绝对 ' 绝对模式
                Dim CircularPoint_L As New Motion.ThroughAndEndCircularIntplCommand
                CircularPoint_L.Axis(0) = AxisX.Num
                CircularPoint_L.Axis(1) = AxisY.Num
                ' The profile is taken from AxisX only, with Dec equal to Acc and jerk at 20 times
                ' Acc.
                CircularPoint_L.Profile.Type = AxisX.ProfileType
                CircularPoint_L.Profile.Acc = AxisX.Acc
                CircularPoint_L.Profile.Dec = AxisX.Acc
                CircularPoint_L.Profile.JerkAcc = (AxisX.Acc * 20)
                CircularPoint_L.Profile.JerkDec = (AxisX.Acc * 20)
                CircularPoint_L.Profile.Velocity = Vel
                ' ThroughPos is the intermediate point. In the relative branch it is an offset
                ' from the current position, like EndPos.
                CircularPoint_L.ThroughPos(0) = PassPosX
                CircularPoint_L.ThroughPos(1) = PassPosY
                CircularPoint_L.EndPos(0) = TargetPosX
                CircularPoint_L.EndPos(1) = TargetPosY
                ' Uses the StartCircularIntplPos overload that accepts a through-and-end command,
                ' so the same method name as the center-and-end arc handles a different command
                ' type.
                ErrCode = CoreMotion.Motion.StartCircularIntplPos(CircularPoint_L)
                ErrProcess(ErrModule.CoreMotion, "Coremotion 启动圆弧插补运动失败:", ErrCode, False)
            Case Module1.Posi_Mode.相对 ' 相对模式
                Dim CircularPoint_L As New Motion.ThroughAndEndCircularIntplCommand
                CircularPoint_L.Axis(0) = AxisX.Num
                CircularPoint_L.Axis(1) = AxisY.Num
                CircularPoint_L.Profile.Type = AxisX.ProfileType
                CircularPoint_L.Profile.Acc = AxisX.Acc
                CircularPoint_L.Profile.Dec = AxisX.Acc
                CircularPoint_L.Profile.JerkAcc = (AxisX.Acc * 20)
                CircularPoint_L.Profile.JerkDec = (AxisX.Acc * 20)
                CircularPoint_L.Profile.Velocity = Vel
                CircularPoint_L.ThroughPos(0) = PassPosX
                CircularPoint_L.ThroughPos(1) = PassPosY
                CircularPoint_L.EndPos(0) = TargetPosX
                CircularPoint_L.EndPos(1) = TargetPosY
                ' Relative through-point arc: ThroughPos and EndPos are offsets from the current X
                ' and Y positions.
                ErrCode = CoreMotion.Motion.StartCircularIntplMov(CircularPoint_L)
                ErrProcess(ErrModule.CoreMotion, "Coremotion 启动圆弧插补运动失败:", ErrCode, False)
            Case Else

        End Select
        ' A failed start returns False with the busy flags untouched.
        If ErrCode <> 0 Then
            Return False
        End If
        ' Marks both axes busy and records their start ticks once CoreMotion has accepted the arc.
        AxisX._AxisBusy = True
        AxisY._AxisBusy = True
        AxisX.MyBusyTickCount = GetTickCount()
        AxisY.MyBusyTickCount = GetTickCount()
        Return True
    End Function
#End Region

End Class
End Namespace
