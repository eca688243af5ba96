' Starts coordinated straight-line moves on two to six axes through the CoreMotion API, with one
' shared function per axis count. Each function follows the same pipeline: return False unless the
' PLC is running and every axis is servo-on, not stalled and command-ready (and homed, for
' Posi_Mode.绝对); throw on a non-positive speed; let VelLimit veto the speed against per-axis
' ceilings; build one LinearIntplCommand whose profile comes from the first axis; and start it
' with StartLinearIntplPos or StartLinearIntplMov. The return code is passed to ErrProcess. Only a
' zero code marks every axis busy and stamps it with a tick count.
Imports WMX3ApiCLR
Imports CoreMotionApiCLR
Imports Garretor.App.WMX3
Imports Garretor.App

Namespace GALVANO
Partial Public NotInheritable Class Wmx_Controler
    Inherits Wmx_ControlerBase
#Region "直线插补2轴"
    ''' <summary>
    ''' Returns True only when CoreMotion accepted the move. Every refusal before the call returns
    ''' False without touching axis state, except Vel &lt;= 0, which throws. Axis1 and Axis2 map to
    ''' Target(0) and Target(1) in argument order, so swapping the axis arguments swaps which target
    ''' each axis receives.
    ''' </summary>
    Public Shared Function Line2(Axis1 As Wmx_Axis, Axis2 As Wmx_Axis, TargetPos1 As Double, TargetPos2 As Double, Vel As Double, Optional Posi_Mode As Module1.Posi_Mode = Module1.Posi_Mode.绝对) As Boolean
        ' PLC.PLCRun gates everything, and OrElse stops at the first failing term, so with the PLC
        ' stopped no servo state is read.
        If PLC.PLCRun = False OrElse Axis1.Servo_On = False OrElse Axis2.Servo_On = False Then
            Return False
        End If
        ' A not-homed axis blocks only Posi_Mode.绝对. With Posi_Mode.相对 the nested If lets the call
        ' continue, so unhomed axes can still move in that mode.
        If Axis1.Home_OK = False OrElse Axis2.Home_OK = False Then
            If Posi_Mode = Module1.Posi_Mode.绝对 Then
                Return False
            End If
        End If
        ' CommandReady is read from the shared Wmx_Axis.AxisStatus.AxesStatus table indexed by the
        ' axis Num, not from the Wmx_Axis instance itself.
        If Wmx_Axis.AxisStatus.AxesStatus(Axis1.Num).CommandReady = False Then
            Return False
        End If
        If Wmx_Axis.AxisStatus.AxesStatus(Axis2.Num).CommandReady = False Then
            Return False
        End If
        ' Here Stall is tested after CommandReady, while Line3 to Line6 test it first. Either
        ' order yields the same False.
        If Axis1.Stall OrElse Axis2.Stall Then
            Return False
        End If
        ' The speed check runs after the state checks. For example, Vel = 0 on a servo-off axis
        ' returns False rather than throwing.
        If Vel <= 0 Then
            Throw New ArgumentException(Application.Strings.MotionSpeedIsNotlessthan0.Localize)
        End If
        '速度限制
        Dim p As Double() = New Double(1) {}
        ' p, TargetPos and vmax are index-aligned, so element i of each array describes the same
        ' axis when VelLimit compares them.
        Dim TargetPos As Double() = New Double(1) {}
        Dim vmax As Double() = New Double(1) {}
        Dim Ret As Integer
        p(0) = Axis1.Position
        p(1) = Axis2.Position

        TargetPos(0) = TargetPos1
        TargetPos(1) = TargetPos2

        ' Per-axis ceiling: MaxVel divided by 60, times TurnDistance. For example, MaxVel 3000 and
        ' TurnDistance 5 give 3000 / 60 * 5 = 250.
        vmax(0) = (Axis1.MaxVel / 60) * Axis1.TurnDistance
        vmax(1) = (Axis2.MaxVel / 60) * Axis2.TurnDistance

        ' VelLimit gets positions, targets, ceilings and Vel and can veto the move. On False,
        ' nothing is sent to CoreMotion and no axis is marked busy.
        If VelLimit(p, TargetPos, vmax, Vel) = False Then
            Return False
        End If
        ' Both branches fill the command identically. They differ only in the start call and in
        ' the context strings passed to ErrProcess.
        Select Case Posi_Mode
            Case Module1.Posi_Mode.绝对
                '结构体声明
                Dim LinearIntplCommand As New WMX3ApiCLR.Motion.LinearIntplCommand
                ' AxisCount must equal the number of Axis and Target slots filled below. The
                ' command is created fresh here, so no slot keeps a value from an earlier move.
                LinearIntplCommand.AxisCount = 2
                LinearIntplCommand.Axis(0) = Axis1.Num
                LinearIntplCommand.Axis(1) = Axis2.Num
                ' The whole profile comes from Axis1 alone: its ProfileType and Acc drive both
                ' axes, and Axis2's Acc is never read. Reordering the axis arguments can therefore
                ' change the ramp.
                LinearIntplCommand.Profile.Type = Axis1.ProfileType
                LinearIntplCommand.Profile.Acc = Axis1.Acc
                ' Deceleration reuses Acc, which gives a symmetric ramp.
                LinearIntplCommand.Profile.Dec = Axis1.Acc
                ' Jerk for both ramps is fixed at 20 times Acc. With Acc 1000, JerkAcc and JerkDec
                ' are both 20000.
                LinearIntplCommand.Profile.JerkAcc = Axis1.Acc * 20
                LinearIntplCommand.Profile.JerkDec = Axis1.Acc * 20
                ' Vel is sent unchanged as the path speed once VelLimit has accepted it.
                LinearIntplCommand.Profile.Velocity = Vel
                LinearIntplCommand.Target(0) = TargetPos1
                LinearIntplCommand.Target(1) = TargetPos2
                ' Ret receives the library's return code for the Pos start call. Only 0 is treated
                ' as success further down.
                Ret = CoreMotion.Motion.StartLinearIntplPos(LinearIntplCommand)
                ' Str is only a localized label for ErrProcess and has no effect on the command.
                Dim Str$ = Application.Strings.线性插补命令2.Localize
                ' Ret is handed to ErrProcess for reporting. Flow then continues to the result
                ' check below.
                ErrProcess(ErrModule.CoreMotion, Application.Strings.开始绝对线性插补命令2.Localize, Ret, False, Str, StrAlarm, 740)
            Case Module1.Posi_Mode.相对
                '结构体声明
                Dim LinearIntplCommand As New WMX3ApiCLR.Motion.LinearIntplCommand
                LinearIntplCommand.AxisCount = 2
                LinearIntplCommand.Axis(0) = Axis1.Num
                LinearIntplCommand.Axis(1) = Axis2.Num
                LinearIntplCommand.Profile.Type = Axis1.ProfileType
                LinearIntplCommand.Profile.Acc = Axis1.Acc
                LinearIntplCommand.Profile.Dec = Axis1.Acc
                LinearIntplCommand.Profile.JerkAcc = Axis1.Acc * 20
                LinearIntplCommand.Profile.JerkDec = Axis1.Acc * 20
                LinearIntplCommand.Profile.Velocity = Vel
                LinearIntplCommand.Target(0) = TargetPos1
                LinearIntplCommand.Target(1) = TargetPos2

                ' Posi_Mode.相对 uses the Mov start call with the same TargetPos1 and TargetPos2
                ' values. The homing check above did not apply to this mode.
                Ret = CoreMotion.Motion.StartLinearIntplMov(LinearIntplCommand)
                ErrProcess(ErrModule.CoreMotion, Application.Strings.开始相对线性插补命令2.Localize, Ret, False, Application.Strings.线性插补命令2.Localize, StrAlarm, 757)
        End Select
        ' A nonzero code has already been passed to ErrProcess. The function then returns False
        ' and leaves the busy flags as they were.
        If Ret <> 0 Then
            Return False
        End If
        ' Busy flags are set only after the library accepted the command, so a refused move never
        ' leaves an axis marked busy.
        Axis1._AxisBusy = True
        Axis2._AxisBusy = True
        ' Each axis gets its own GetTickCount reading as the moment it went busy. The separate
        ' calls can differ by a tick.
        Axis1.MyBusyTickCount = GetTickCount()
        Axis2.MyBusyTickCount = GetTickCount()
        Return True
    End Function
#End Region
#Region "直线插补3轴"
    ''' <summary>
    ''' Same pipeline as Line2 with a third axis: Axis1 to Axis3 map to Target(0) to Target(2), and
    ''' the profile still comes from Axis1 alone.
    ''' </summary>
    Public Shared Function Line3(Axis1 As Wmx_Axis, Axis2 As Wmx_Axis, Axis3 As Wmx_Axis, TargetPos1 As Double, TargetPos2 As Double, TargetPos3 As Double, Vel As Double, Optional Posi_Mode As Module1.Posi_Mode = Module1.Posi_Mode.绝对) As Boolean
        If PLC.PLCRun = False OrElse Axis1.Servo_On = False OrElse Axis2.Servo_On = False OrElse Axis3.Servo_On = False Then
            Return False
        End If
        ' One unhomed axis out of three is enough to refuse a Posi_Mode.绝对 move, while
        ' Posi_Mode.相对 continues.
        If Axis1.Home_OK = False OrElse Axis2.Home_OK = False OrElse Axis3.Home_OK = False Then
            If Posi_Mode = Module1.Posi_Mode.绝对 Then
                Return False
            End If
        End If
        ' Stall is checked before CommandReady here. Both checks return False, so the order
        ' changes nothing for the caller.
        If Axis1.Stall OrElse Axis2.Stall OrElse Axis3.Stall Then
            Return False
        End If
        ' The three CommandReady reads use each axis's Num as the index into the shared status
        ' table. The first axis that is not ready stops the call.
        If Wmx_Axis.AxisStatus.AxesStatus(Axis1.Num).CommandReady = False Then
            Return False
        End If
        If Wmx_Axis.AxisStatus.AxesStatus(Axis2.Num).CommandReady = False Then
            Return False
        End If
        If Wmx_Axis.AxisStatus.AxesStatus(Axis3.Num).CommandReady = False Then
            Return False
        End If
        'Alarm
        If Vel <= 0 Then
            ' This is reached only after every state check has passed. The message is the
            ' localized MotionSpeedIsNotlessthan0 string.
            Throw New ArgumentException(Application.Strings.MotionSpeedIsNotlessthan0.Localize)
        End If
        '速度限制
        Dim p As Double() = New Double(2) {}
        ' New Double(2) holds indexes 0 to 2, which is three entries, one per axis.
        Dim TargetPos As Double() = New Double(2) {}
        Dim vmax As Double() = New Double(2) {}
        Dim Ret As Integer
        p(0) = Axis1.Position
        p(1) = Axis2.Position
        p(2) = Axis3.Position
        TargetPos(0) = TargetPos1
        TargetPos(1) = TargetPos2
        TargetPos(2) = TargetPos3

        ' Each ceiling is independent of the others. For example, MaxVel 1200 and TurnDistance 10
        ' give 1200 / 60 * 10 = 200 for that axis only.
        vmax(0) = (Axis1.MaxVel / 60) * Axis1.TurnDistance
        vmax(1) = (Axis2.MaxVel / 60) * Axis2.TurnDistance
        vmax(2) = (Axis3.MaxVel / 60) * Axis3.TurnDistance

        ' If VelLimit returns False, the function returns before any command object is built.
        If VelLimit(p, TargetPos, vmax, Vel) = False Then
            Return False
        End If
        Select Case Posi_Mode
            Case Module1.Posi_Mode.绝对
                '结构体声明
                Dim LinearIntplCommand As New WMX3ApiCLR.Motion.LinearIntplCommand
                ' AxisCount 3 tells CoreMotion to use Axis(0) to Axis(2) and Target(0) to
                ' Target(2) together.
                LinearIntplCommand.AxisCount = 3
                LinearIntplCommand.Axis(0) = Axis1.Num
                LinearIntplCommand.Axis(1) = Axis2.Num
                LinearIntplCommand.Axis(2) = Axis3.Num
                LinearIntplCommand.Profile.Type = Axis1.ProfileType
                LinearIntplCommand.Profile.Acc = Axis1.Acc
                LinearIntplCommand.Profile.Dec = Axis1.Acc
                ' As in Line2, JerkAcc and JerkDec are 20 times Axis1.Acc. Axis2 and Axis3
                ' contribute no profile values.
                LinearIntplCommand.Profile.JerkAcc = Axis1.Acc * 20
                LinearIntplCommand.Profile.JerkDec = Axis1.Acc * 20
                LinearIntplCommand.Profile.Velocity = Vel
                LinearIntplCommand.Target(0) = TargetPos1
                LinearIntplCommand.Target(1) = TargetPos2
                LinearIntplCommand.Target(2) = TargetPos3
                ' The return code from the Pos call goes to ErrProcess on the next lines, before
                ' the success check.
                Ret = CoreMotion.Motion.StartLinearIntplPos(LinearIntplCommand)
                Dim Str$ = Application.Strings.线性插补命令3.Localize
                ErrProcess(ErrModule.CoreMotion, Application.Strings.开始绝对线性插补命令2.Localize, Ret, False, Str, StrAlarm, 829)
            Case Module1.Posi_Mode.相对
                '结构体声明
                Dim LinearIntplCommand As New WMX3ApiCLR.Motion.LinearIntplCommand
                LinearIntplCommand.AxisCount = 3
                LinearIntplCommand.Axis(0) = Axis1.Num
                LinearIntplCommand.Axis(1) = Axis2.Num
                LinearIntplCommand.Axis(2) = Axis3.Num
                LinearIntplCommand.Profile.Type = Axis1.ProfileType
                LinearIntplCommand.Profile.Acc = Axis1.Acc
                LinearIntplCommand.Profile.Dec = Axis1.Acc
                LinearIntplCommand.Profile.JerkAcc = Axis1.Acc * 20
                LinearIntplCommand.Profile.JerkDec = Axis1.Acc * 20
                LinearIntplCommand.Profile.Velocity = Vel
                LinearIntplCommand.Target(0) = TargetPos1
                LinearIntplCommand.Target(1) = TargetPos2
                LinearIntplCommand.Target(2) = TargetPos3
                ' The Mov start call for Posi_Mode.相对. The targets are passed exactly as received.
                Ret = CoreMotion.Motion.StartLinearIntplMov(LinearIntplCommand)
                ErrProcess(ErrModule.CoreMotion, Application.Strings.开始相对线性插补命令2.Localize, Ret, False, Application.Strings.线性插补命令3.Localize, StrAlarm, 848)
        End Select
        ' Shared exit for both branches. Any nonzero Ret ends the call with False.
        If Ret <> 0 Then
            Return False
        End If
        ' All three flags are set together and only on success, so either every axis of the move
        ' is marked busy or none is.
        Axis1._AxisBusy = True
        Axis2._AxisBusy = True
        Axis3._AxisBusy = True
        Axis1.MyBusyTickCount = GetTickCount()
        Axis2.MyBusyTickCount = GetTickCount()
        Axis3.MyBusyTickCount = GetTickCount()
        Return True
    End Function
#End Region
#Region "直线插补4轴"
    ''' <summary>
    ''' Same pipeline for four axes, with Axis1 to Axis4 mapped to Target(0) to Target(3) in
    ''' argument order.
    ''' </summary>
    Public Shared Function Line4(Axis1 As Wmx_Axis, Axis2 As Wmx_Axis, Axis3 As Wmx_Axis, Axis4 As Wmx_Axis, TargetPos1 As Double, TargetPos2 As Double, TargetPos3 As Double, TargetPos4 As Double, Vel As Double, Optional Posi_Mode As Module1.Posi_Mode = Module1.Posi_Mode.绝对) As Boolean
        If PLC.PLCRun = False OrElse Axis1.Servo_On = False OrElse Axis2.Servo_On = False OrElse Axis3.Servo_On = False OrElse Axis4.Servo_On = False Then
            Return False
        End If
        ' The homing requirement applies to all four axes, but only for Posi_Mode.绝对.
        If Axis1.Home_OK = False OrElse Axis2.Home_OK = False OrElse Axis3.Home_OK = False OrElse Axis4.Home_OK = False Then
            If Posi_Mode = Module1.Posi_Mode.绝对 Then
                Return False
            End If
        End If
        ' A stall on any one of the four axes refuses the whole move.
        If Axis1.Stall OrElse Axis2.Stall OrElse Axis3.Stall OrElse Axis4.Stall Then
            Return False
        End If
        ' Each of the four CommandReady checks returns on its own, so later axes are not read once
        ' one fails.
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
        'Alarm
        If Vel <= 0 Then
            ' A speed check that fails is the only case here that throws rather than returning
            ' False.
            Throw New ArgumentException(Application.Strings.MotionSpeedIsNotlessthan0.Localize)
        End If
        '速度限制
        Dim p As Double() = New Double(3) {}
        ' New Double(3) gives four entries, indexes 0 to 3.
        Dim TargetPos As Double() = New Double(3) {}
        Dim vmax As Double() = New Double(3) {}
        Dim Ret As Integer
        p(0) = Axis1.Position
        p(1) = Axis2.Position
        p(2) = Axis3.Position
        p(3) = Axis4.Position
        TargetPos(0) = TargetPos1
        TargetPos(1) = TargetPos2
        TargetPos(2) = TargetPos3
        TargetPos(3) = TargetPos4

        ' For example, MaxVel 600 and TurnDistance 20 give 600 / 60 * 20 = 200 for the first axis.
        vmax(0) = (Axis1.MaxVel / 60) * Axis1.TurnDistance
        vmax(1) = (Axis2.MaxVel / 60) * Axis2.TurnDistance
        vmax(2) = (Axis3.MaxVel / 60) * Axis3.TurnDistance
        vmax(3) = (Axis4.MaxVel / 60) * Axis4.TurnDistance

        ' VelLimit sees all four ceilings at once and can refuse the move as a whole.
        If VelLimit(p, TargetPos, vmax, Vel) = False Then
            Return False
        End If
        Select Case Posi_Mode
            Case Module1.Posi_Mode.绝对
                '结构体声明
                Dim LinearIntplCommand As New WMX3ApiCLR.Motion.LinearIntplCommand
                ' AxisCount 4 must stay in step with the four Axis and Target assignments.
                LinearIntplCommand.AxisCount = 4
                LinearIntplCommand.Axis(0) = Axis1.Num
                LinearIntplCommand.Axis(1) = Axis2.Num
                LinearIntplCommand.Axis(2) = Axis3.Num
                LinearIntplCommand.Axis(3) = Axis4.Num
                LinearIntplCommand.Profile.Type = Axis1.ProfileType
                LinearIntplCommand.Profile.Acc = Axis1.Acc
                LinearIntplCommand.Profile.Dec = Axis1.Acc
                ' The jerk for all four axes derives from Axis1.Acc alone.
                LinearIntplCommand.Profile.JerkAcc = Axis1.Acc * 20
                LinearIntplCommand.Profile.JerkDec = Axis1.Acc * 20
                LinearIntplCommand.Profile.Velocity = Vel
                LinearIntplCommand.Target(0) = TargetPos1
                LinearIntplCommand.Target(1) = TargetPos2
                LinearIntplCommand.Target(2) = TargetPos3
                LinearIntplCommand.Target(3) = TargetPos4
                ' Ret holds the Pos call's code and is checked only after the Select Case ends.
                Ret = CoreMotion.Motion.StartLinearIntplPos(LinearIntplCommand)
                Dim Str$ = Application.Strings.线性插补命令4.Localize
                ErrProcess(ErrModule.CoreMotion, Application.Strings.开始绝对线性插补命令2.Localize, Ret, False, Str, StrAlarm, 930)
            Case Module1.Posi_Mode.相对
                '结构体声明
                Dim LinearIntplCommand As New WMX3ApiCLR.Motion.LinearIntplCommand
                LinearIntplCommand.AxisCount = 4
                LinearIntplCommand.Axis(0) = Axis1.Num
                LinearIntplCommand.Axis(1) = Axis2.Num
                LinearIntplCommand.Axis(2) = Axis3.Num
                LinearIntplCommand.Axis(3) = Axis4.Num
                LinearIntplCommand.Profile.Type = Axis1.ProfileType
                LinearIntplCommand.Profile.Acc = Axis1.Acc
                LinearIntplCommand.Profile.Dec = Axis1.Acc
                LinearIntplCommand.Profile.JerkAcc = Axis1.Acc * 20
                LinearIntplCommand.Profile.JerkDec = Axis1.Acc * 20
                LinearIntplCommand.Profile.Velocity = Vel
                LinearIntplCommand.Target(0) = TargetPos1
                LinearIntplCommand.Target(1) = TargetPos2
                LinearIntplCommand.Target(2) = TargetPos3
                LinearIntplCommand.Target(3) = TargetPos4
                ' The Mov call for Posi_Mode.相对, with the same targets and profile as the other
                ' branch.
                Ret = CoreMotion.Motion.StartLinearIntplMov(LinearIntplCommand)
                ErrProcess(ErrModule.CoreMotion, Application.Strings.开始相对线性插补命令2.Localize, Ret, False, Application.Strings.线性插补命令4.Localize, StrAlarm, 951)
        End Select
        ' A nonzero code returns False with no busy flag or tick changed.
        If Ret <> 0 Then
            Return False
        End If
        ' The four busy flags are set together, only after a zero return code.
        Axis1._AxisBusy = True
        Axis2._AxisBusy = True
        Axis3._AxisBusy = True
        Axis4._AxisBusy = True
        ' Each of the four axes gets its own tick reading.
        Axis1.MyBusyTickCount = GetTickCount()
        Axis2.MyBusyTickCount = GetTickCount()
        Axis3.MyBusyTickCount = GetTickCount()
        Axis4.MyBusyTickCount = GetTickCount()
        Return True
    End Function
#End Region
#Region "直线插补5轴"
    ''' <summary>
    ''' Same pipeline for five axes, with Axis1 to Axis5 mapped to Target(0) to Target(4).
    ''' </summary>
    Public Shared Function Line5(Axis1 As Wmx_Axis, Axis2 As Wmx_Axis, Axis3 As Wmx_Axis, Axis4 As Wmx_Axis, Axis5 As Wmx_Axis, TargetPos1 As Double, TargetPos2 As Double, TargetPos3 As Double, TargetPos4 As Double, TargetPos5 As Double, Vel As Double, Optional Posi_Mode As Module1.Posi_Mode = Module1.Posi_Mode.绝对) As Boolean
        If PLC.PLCRun = False OrElse Axis1.Servo_On = False OrElse Axis2.Servo_On = False OrElse Axis3.Servo_On = False OrElse Axis4.Servo_On = False OrElse Axis5.Servo_On = False Then
            Return False
        End If
        ' For Posi_Mode.绝对, all five axes must be homed.
        If Axis1.Home_OK = False OrElse Axis2.Home_OK = False OrElse Axis3.Home_OK = False OrElse Axis4.Home_OK = False OrElse Axis5.Home_OK = False Then
            If Posi_Mode = Module1.Posi_Mode.绝对 Then
                Return False
            End If
        End If
        ' Any stalled axis out of the five blocks the move.
        If Axis1.Stall OrElse Axis2.Stall OrElse Axis3.Stall OrElse Axis4.Stall OrElse Axis5.Stall Then
            Return False
        End If
        ' The five CommandReady checks each index the shared status table by that axis's Num.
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
        'Alarm
        If Vel <= 0 Then
            ' This is reached only when all state checks pass and Vel is zero or negative.
            Throw New ArgumentException(Application.Strings.MotionSpeedIsNotlessthan0.Localize)
        End If
        '速度限制
        Dim p As Double() = New Double(4) {}
        ' New Double(4) gives five entries, indexes 0 to 4.
        Dim TargetPos As Double() = New Double(4) {}
        Dim vmax As Double() = New Double(4) {}
        Dim Ret As Integer
        p(0) = Axis1.Position
        p(1) = Axis2.Position
        p(2) = Axis3.Position
        p(3) = Axis4.Position
        p(4) = Axis5.Position
        TargetPos(0) = TargetPos1
        TargetPos(1) = TargetPos2
        TargetPos(2) = TargetPos3
        TargetPos(3) = TargetPos4
        TargetPos(4) = TargetPos5

        ' Same per-axis formula. For example, MaxVel 3000 and TurnDistance 2 give 100.
        vmax(0) = (Axis1.MaxVel / 60) * Axis1.TurnDistance
        vmax(1) = (Axis2.MaxVel / 60) * Axis2.TurnDistance
        vmax(2) = (Axis3.MaxVel / 60) * Axis3.TurnDistance
        vmax(3) = (Axis4.MaxVel / 60) * Axis4.TurnDistance
        vmax(4) = (Axis5.MaxVel / 60) * Axis5.TurnDistance
        ' If VelLimit returns False, nothing is sent and no state changes.
        If VelLimit(p, TargetPos, vmax, Vel) = False Then
            Return False
        End If
        Select Case Posi_Mode
            Case Module1.Posi_Mode.绝对
                '结构体声明
                Dim LinearIntplCommand As New WMX3ApiCLR.Motion.LinearIntplCommand
                ' AxisCount 5 matches the five Axis and Target slots filled below.
                LinearIntplCommand.AxisCount = 5
                LinearIntplCommand.Axis(0) = Axis1.Num
                LinearIntplCommand.Axis(1) = Axis2.Num
                LinearIntplCommand.Axis(2) = Axis3.Num
                LinearIntplCommand.Axis(3) = Axis4.Num
                LinearIntplCommand.Axis(4) = Axis5.Num
                LinearIntplCommand.Profile.Type = Axis1.ProfileType
                LinearIntplCommand.Profile.Acc = Axis1.Acc
                LinearIntplCommand.Profile.Dec = Axis1.Acc
                ' Jerk is 20 times Axis1.Acc for all five axes.
                LinearIntplCommand.Profile.JerkAcc = Axis1.Acc * 20
                LinearIntplCommand.Profile.JerkDec = Axis1.Acc * 20
                LinearIntplCommand.Profile.Velocity = Vel
                LinearIntplCommand.Target(0) = TargetPos1
                LinearIntplCommand.Target(1) = TargetPos2
                LinearIntplCommand.Target(2) = TargetPos3
                LinearIntplCommand.Target(3) = TargetPos4
                LinearIntplCommand.Target(4) = TargetPos5
                ' This is the Pos start call, and Ret is inspected after the Select Case.
                Ret = CoreMotion.Motion.StartLinearIntplPos(LinearIntplCommand)
                Dim Str$ = Application.Strings.线性插补命令5.Localize
                ErrProcess(ErrModule.CoreMotion, Application.Strings.开始绝对线性插补命令2.Localize, Ret, False, Str, StrAlarm, 1043)
            Case Module1.Posi_Mode.相对
                '结构体声明
                Dim LinearIntplCommand As New WMX3ApiCLR.Motion.LinearIntplCommand
                LinearIntplCommand.AxisCount = 5
                LinearIntplCommand.Axis(0) = Axis1.Num
                LinearIntplCommand.Axis(1) = Axis2.Num
                LinearIntplCommand.Axis(2) = Axis3.Num
                LinearIntplCommand.Axis(3) = Axis4.Num
                LinearIntplCommand.Axis(4) = Axis5.Num
                LinearIntplCommand.Profile.Type = Axis1.ProfileType
                LinearIntplCommand.Profile.Acc = Axis1.Acc
                LinearIntplCommand.Profile.Dec = Axis1.Acc
                LinearIntplCommand.Profile.JerkAcc = Axis1.Acc * 20
                LinearIntplCommand.Profile.JerkDec = Axis1.Acc * 20
                LinearIntplCommand.Profile.Velocity = Vel
                LinearIntplCommand.Target(0) = TargetPos1
                LinearIntplCommand.Target(1) = TargetPos2
                LinearIntplCommand.Target(2) = TargetPos3
                LinearIntplCommand.Target(3) = TargetPos4
                LinearIntplCommand.Target(4) = TargetPos5
                ' This is the Mov start call for Posi_Mode.相对.
                Ret = CoreMotion.Motion.StartLinearIntplMov(LinearIntplCommand)
                ErrProcess(ErrModule.CoreMotion, Application.Strings.开始相对线性插补命令2.Localize, Ret, False, Application.Strings.线性插补命令5.Localize, StrAlarm, 1066)
        End Select
        ' A nonzero code means failure: return False and leave the axes untouched.
        If Ret <> 0 Then
            Return False
        End If
        ' All five busy flags are set only after the library accepted the command.
        Axis1._AxisBusy = True
        Axis2._AxisBusy = True
        Axis3._AxisBusy = True
        Axis4._AxisBusy = True
        Axis5._AxisBusy = True
        ' Each of the five axes records its own start tick.
        Axis1.MyBusyTickCount = GetTickCount()
        Axis2.MyBusyTickCount = GetTickCount()
        Axis3.MyBusyTickCount = GetTickCount()
        Axis4.MyBusyTickCount = GetTickCount()
        Axis5.MyBusyTickCount = GetTickCount()
        Return True
    End Function
#End Region
#Region "直线插补6轴"
    ''' <summary>
    ''' Same pipeline for six axes, the largest count in this class. Axis1 to Axis6 map to Target(0)
    ''' to Target(5).
    ''' </summary>
    Public Shared Function Line6(Axis1 As Wmx_Axis, Axis2 As Wmx_Axis, Axis3 As Wmx_Axis, Axis4 As Wmx_Axis, Axis5 As Wmx_Axis, Axis6 As Wmx_Axis, TargetPos1 As Double, TargetPos2 As Double, TargetPos3 As Double, TargetPos4 As Double, TargetPos5 As Double, TargetPos6 As Double, Vel As Double, Optional Posi_Mode As Module1.Posi_Mode = Module1.Posi_Mode.绝对) As Boolean
        If PLC.PLCRun = False OrElse Axis1.Servo_On = False OrElse Axis2.Servo_On = False OrElse Axis3.Servo_On = False OrElse Axis4.Servo_On = False OrElse Axis5.Servo_On = False OrElse Axis6.Servo_On = False Then
            Return False
        End If
        ' For Posi_Mode.绝对, all six axes must be homed.
        If Axis1.Home_OK = False OrElse Axis2.Home_OK = False OrElse Axis3.Home_OK = False OrElse Axis4.Home_OK = False OrElse Axis5.Home_OK = False OrElse Axis6.Home_OK = False Then
            If Posi_Mode = Module1.Posi_Mode.绝对 Then
                Return False
            End If
        End If
        ' A stall on any of the six axes refuses the move.
        If Axis1.Stall OrElse Axis2.Stall OrElse Axis3.Stall OrElse Axis4.Stall OrElse Axis5.Stall OrElse Axis6.Stall Then
            Return False
        End If
        ' The six CommandReady reads stop at the first axis that is not ready.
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
        'Alarm
        If Vel <= 0 Then
            ' The exception is raised only after all six axes have passed every state check.
            Throw New ArgumentException(Application.Strings.MotionSpeedIsNotlessthan0.Localize)
        End If
        '速度限制
        Dim p As Double() = New Double(5) {}
        ' New Double(5) gives six entries, indexes 0 to 5.
        Dim TargetPos As Double() = New Double(5) {}
        Dim vmax As Double() = New Double(5) {}
        Dim Ret As Integer
        p(0) = Axis1.Position
        p(1) = Axis2.Position
        p(2) = Axis3.Position
        p(3) = Axis4.Position
        p(4) = Axis5.Position
        p(5) = Axis6.Position
        TargetPos(0) = TargetPos1
        TargetPos(1) = TargetPos2
        TargetPos(2) = TargetPos3
        TargetPos(3) = TargetPos4
        TargetPos(4) = TargetPos5
        TargetPos(5) = TargetPos6

        ' For example, MaxVel 1800 and TurnDistance 4 give 1800 / 60 * 4 = 120.
        vmax(0) = (Axis1.MaxVel / 60) * Axis1.TurnDistance
        vmax(1) = (Axis2.MaxVel / 60) * Axis2.TurnDistance
        vmax(2) = (Axis3.MaxVel / 60) * Axis3.TurnDistance
        vmax(3) = (Axis4.MaxVel / 60) * Axis4.TurnDistance
        vmax(4) = (Axis5.MaxVel / 60) * Axis5.TurnDistance
        vmax(5) = (Axis6.MaxVel / 60) * Axis6.TurnDistance
        ' VelLimit weighs Vel against all six ceilings before any command is built.
        If VelLimit(p, TargetPos, vmax, Vel) = False Then
            Return False
        End If
        Select Case Posi_Mode
            Case Module1.Posi_Mode.绝对
                '结构体声明
                Dim LinearIntplCommand As New WMX3ApiCLR.Motion.LinearIntplCommand
                ' AxisCount 6 must match the six Axis and Target assignments.
                LinearIntplCommand.AxisCount = 6
                LinearIntplCommand.Axis(0) = Axis1.Num
                LinearIntplCommand.Axis(1) = Axis2.Num
                LinearIntplCommand.Axis(2) = Axis3.Num
                LinearIntplCommand.Axis(3) = Axis4.Num
                LinearIntplCommand.Axis(4) = Axis5.Num
                LinearIntplCommand.Axis(5) = Axis6.Num
                ' Only Axis1's ProfileType and Acc shape the move for all six axes.
                LinearIntplCommand.Profile.Type = Axis1.ProfileType
                LinearIntplCommand.Profile.Acc = Axis1.Acc
                LinearIntplCommand.Profile.Dec = Axis1.Acc
                ' With Axis1.Acc 500, JerkAcc and JerkDec are both 10000.
                LinearIntplCommand.Profile.JerkAcc = Axis1.Acc * 20
                LinearIntplCommand.Profile.JerkDec = Axis1.Acc * 20
                LinearIntplCommand.Profile.Velocity = Vel
                LinearIntplCommand.Target(0) = TargetPos1
                LinearIntplCommand.Target(1) = TargetPos2
                LinearIntplCommand.Target(2) = TargetPos3
                LinearIntplCommand.Target(3) = TargetPos4
                LinearIntplCommand.Target(4) = TargetPos5
                LinearIntplCommand.Target(5) = TargetPos6
                ' This is the Pos start call, and its code is reported before the success check.
                Ret = CoreMotion.Motion.StartLinearIntplPos(LinearIntplCommand)
                Dim Str$ = Application.Strings.线性插补命令6.Localize
                ErrProcess(ErrModule.CoreMotion, Application.Strings.开始绝对线性插补命令2.Localize, Ret, False, Str, StrAlarm, 1168)
            Case Module1.Posi_Mode.相对
                '结构体声明
                Dim LinearIntplCommand As New WMX3ApiCLR.Motion.LinearIntplCommand
                LinearIntplCommand.AxisCount = 6
                LinearIntplCommand.Axis(0) = Axis1.Num
                LinearIntplCommand.Axis(1) = Axis2.Num
                LinearIntplCommand.Axis(2) = Axis3.Num
                LinearIntplCommand.Axis(3) = Axis4.Num
                LinearIntplCommand.Axis(4) = Axis5.Num
                LinearIntplCommand.Axis(5) = Axis6.Num
                LinearIntplCommand.Profile.Type = Axis1.ProfileType
                LinearIntplCommand.Profile.Acc = Axis1.Acc
                LinearIntplCommand.Profile.Dec = Axis1.Acc
                LinearIntplCommand.Profile.JerkAcc = Axis1.Acc * 20
                LinearIntplCommand.Profile.JerkDec = Axis1.Acc * 20
                LinearIntplCommand.Profile.Velocity = Vel
                LinearIntplCommand.Target(0) = TargetPos1
                LinearIntplCommand.Target(1) = TargetPos2
                LinearIntplCommand.Target(2) = TargetPos3
                LinearIntplCommand.Target(3) = TargetPos4
                LinearIntplCommand.Target(4) = TargetPos5
                LinearIntplCommand.Target(5) = TargetPos6
                ' This is the Mov start call for Posi_Mode.相对.
                Ret = CoreMotion.Motion.StartLinearIntplMov(LinearIntplCommand)
                ErrProcess(ErrModule.CoreMotion, Application.Strings.开始相对线性插补命令2.Localize, Ret, False, Application.Strings.线性插补命令6.Localize, StrAlarm, 1193)
        End Select
        ' Nonzero Ret returns False with no axis marked busy.
        If Ret <> 0 Then
            Return False
        End If
        ' The six busy flags are set together, and only on success.
        Axis1._AxisBusy = True
        Axis2._AxisBusy = True
        Axis3._AxisBusy = True
        Axis4._AxisBusy = True
        Axis5._AxisBusy = True
        Axis6._AxisBusy = True
        ' Each of the six axes gets its own tick reading.
        Axis1.MyBusyTickCount = GetTickCount()
        Axis2.MyBusyTickCount = GetTickCount()
        Axis3.MyBusyTickCount = GetTickCount()
        Axis4.MyBusyTickCount = GetTickCount()
        Axis5.MyBusyTickCount = GetTickCount()
        Axis6.MyBusyTickCount = GetTickCount()
        ' True means the command was accepted and all six axes are flagged busy.
        Return True
    End Function
#End Region

End Class
End Namespace
