' Drives WMX3 motion axes: homing is done either by the controller's CoreMotion homing or by the
' drive's own EtherCAT homing mode, and there are jog moves, point-to-point moves and a speed cap
' for straight multi-axis moves. Home and DriverHome write their parameters and issue the start
' calls, passing each return code to ErrProcess. Neither waits for homing to finish. Vmove and
' PMove apply the same guards (PLCRun, servo on, CommandReady), clamp the velocity to MaxVel / 60
' * TurnDistance, and build a profile whose jerk is 20 times the acceleration. Homing parameters
' live in the shared Wmx_Axis.SystemParam.HomeParam array, indexed by axis number, so each call
' overwrites that axis's entry before it is sent.
Option Explicit

Imports WMX3ApiCLR
Imports GALVANO

Namespace GALVANO
Partial Public NotInheritable Class Wmx_Controler
    Inherits Wmx_ControlerBase

    ''' <summary>
    ''' Fills the axis's shared HomeParam entry with speeds and accelerations taken from Home_Vel
    ''' and Home_Acc, picks direction and home type by mode, then sends the entry with SetHomeParam
    ''' before calling StartHome.
    ''' </summary>
    Private Shared Sub Home(Axis As Wmx_Axis)
        ' The slow homing speed is 5% of Home_Vel, so Home_Vel 20 gives a slow speed of 1. The
        ' Rev_Z and Fwd_Z cases below overwrite it with the full Home_Vel.
        Wmx_Axis.SystemParam.HomeParam(Axis.Num).HomingVelocitySlow = Axis.Home_Vel * 0.05

        Wmx_Axis.SystemParam.HomeParam(Axis.Num).HomingVelocitySlowAcc = Axis.Home_Acc
        Wmx_Axis.SystemParam.HomeParam(Axis.Num).HomingVelocitySlowDec = Axis.Home_Acc

        Wmx_Axis.SystemParam.HomeParam(Axis.Num).HomingVelocityFast = Axis.Home_Vel
        Wmx_Axis.SystemParam.HomeParam(Axis.Num).HomingVelocityFastAcc = Axis.Home_Acc
        Wmx_Axis.SystemParam.HomeParam(Axis.Num).HomingVelocityFastDec = Axis.Home_Acc

        Wmx_Axis.SystemParam.HomeParam(Axis.Num).HomeShiftAcc = Axis.Home_Acc
        Wmx_Axis.SystemParam.HomeParam(Axis.Num).HomeShiftDec = Axis.Home_Acc

        Wmx_Axis.SystemParam.HomeParam(Axis.Num).HomeShiftVelocity = Axis.Home_Vel
        Wmx_Axis.SystemParam.HomeParam(Axis.Num).HomePosition = Axis.Home_Pos
        Wmx_Axis.SystemParam.HomeParam(Axis.Num).HomeShiftDistance = Axis.HomeShiftDistance
        ' Every mode that sends parameters uses this fixed reverse distance.
        Wmx_Axis.SystemParam.HomeParam(Axis.Num).HomingReverseDistance = 2

        ''未碰到限位时回零会一直运动不到，检出限位后如果继续碰到正限位会碰到底部，可能误电机，因此需要在这里设置一下立即停止
        Wmx_Axis.SystemParam.HomeParam(Axis.Num).ImmediateStopAtLS = True

        ' Holds the return code of each API call, which is then handed to ErrProcess.
        Dim BestSystemParam As Int32

        ' An axis in Jog_Copy mode is always homed at its current position, whatever its HomeMode
        ' is. A mode with no Case here, such as the Dv modes, leaves this method doing nothing.
        Select Case If(Axis.Mode = Axis_Mode.Jog_Copy, Wmx_Axis.Home_Mode.CurPos, Axis.HomeMode)
            Case Wmx_Axis.Home_Mode.Rev_LS
                Wmx_Axis.SystemParam.HomeParam(Axis.Num).HomeDirection = WMX3ApiCLR.Config.HomeDirection.Negative
                If Axis.IsHome_ZPulseFind Then
                    ' The home type is given as a raw number cast to the enum. The Z-pulse flag
                    ' picks between two values, and Fwd_LS uses the same pair, so the two cases
                    ' differ only in direction.
                    Wmx_Axis.SystemParam.HomeParam(Axis.Num).HomeType = CType(9, WMX3ApiCLR.Config.HomeType)
                Else
                    Wmx_Axis.SystemParam.HomeParam(Axis.Num).HomeType = CType(14, WMX3ApiCLR.Config.HomeType)
                End If
                ' The entry is sent before StartHome so that the homing which starts uses the
                ' values written in this call.
                BestSystemParam = CoreMotion.Config.SetHomeParam(Axis.Num, Wmx_Axis.SystemParam.HomeParam(Axis.Num))
                ErrProcess(ErrModule.CoreMotion, "set Home Para failed [SetHomeParam]", BestSystemParam)
                BestSystemParam = CoreMotion.Home.StartHome(Axis.Num)
                ErrProcess(ErrModule.CoreMotion, "Start home failed [StartHome]", BestSystemParam)

            Case Wmx_Axis.Home_Mode.Fwd_LS
                Wmx_Axis.SystemParam.HomeParam(Axis.Num).HomeDirection = WMX3ApiCLR.Config.HomeDirection.Positive
                If Axis.IsHome_ZPulseFind Then
                    Wmx_Axis.SystemParam.HomeParam(Axis.Num).HomeType = CType(9, WMX3ApiCLR.Config.HomeType)
                Else
                    Wmx_Axis.SystemParam.HomeParam(Axis.Num).HomeType = CType(14, WMX3ApiCLR.Config.HomeType)
                End If
                BestSystemParam = CoreMotion.Config.SetHomeParam(Axis.Num, Wmx_Axis.SystemParam.HomeParam(Axis.Num))
                ErrProcess(ErrModule.CoreMotion, "set Home Para failed [SetHomeParam]", BestSystemParam)
                BestSystemParam = CoreMotion.Home.StartHome(Axis.Num)
                ErrProcess(ErrModule.CoreMotion, "Start home failed [StartHome]", BestSystemParam)

            Case Wmx_Axis.Home_Mode.Rev_Z
                ' The Z-pulse modes search at the full Home_Vel instead of the 5% slow speed set
                ' above.
                Wmx_Axis.SystemParam.HomeParam(Axis.Num).HomingVelocitySlow = Axis.Home_Vel
                Wmx_Axis.SystemParam.HomeParam(Axis.Num).HomeDirection = WMX3ApiCLR.Config.HomeDirection.Negative
                Wmx_Axis.SystemParam.HomeParam(Axis.Num).HomeType = WMX3ApiCLR.Config.HomeType.ZPulse
                BestSystemParam = CoreMotion.Config.SetHomeParam(Axis.Num, Wmx_Axis.SystemParam.HomeParam(Axis.Num))
                ErrProcess(ErrModule.CoreMotion, "set Home Para failed [SetHomeParam]", BestSystemParam)
                BestSystemParam = CoreMotion.Home.StartHome(Axis.Num)
                ErrProcess(ErrModule.CoreMotion, "Start home failed [StartHome]", BestSystemParam)
            Case Wmx_Axis.Home_Mode.Fwd_Z
                Wmx_Axis.SystemParam.HomeParam(Axis.Num).HomingVelocitySlow = Axis.Home_Vel
                Wmx_Axis.SystemParam.HomeParam(Axis.Num).HomeDirection = WMX3ApiCLR.Config.HomeDirection.Positive
                Wmx_Axis.SystemParam.HomeParam(Axis.Num).HomeType = WMX3ApiCLR.Config.HomeType.ZPulse
                BestSystemParam = CoreMotion.Config.SetHomeParam(Axis.Num, Wmx_Axis.SystemParam.HomeParam(Axis.Num))
                ErrProcess(ErrModule.CoreMotion, "set Home Para failed [SetHomeParam]", BestSystemParam)
                BestSystemParam = CoreMotion.Home.StartHome(Axis.Num)
                ErrProcess(ErrModule.CoreMotion, "Start home failed [StartHome]", BestSystemParam)
            ' Home_R and Home_F follow the same pattern as the limit-switch cases, using a
            ' different pair of home-type numbers, chosen by IsHome_ZPulseFind.
            Case Wmx_Axis.Home_Mode.Home_R
                Wmx_Axis.SystemParam.HomeParam(Axis.Num).HomeDirection = WMX3ApiCLR.Config.HomeDirection.Negative
                If Axis.IsHome_ZPulseFind Then
                    Wmx_Axis.SystemParam.HomeParam(Axis.Num).HomeType = CType(4, WMX3ApiCLR.Config.HomeType)
                Else
                    Wmx_Axis.SystemParam.HomeParam(Axis.Num).HomeType = CType(3, WMX3ApiCLR.Config.HomeType)
                End If
                BestSystemParam = CoreMotion.Config.SetHomeParam(Axis.Num, Wmx_Axis.SystemParam.HomeParam(Axis.Num))
                ErrProcess(ErrModule.CoreMotion, "set Home Para failed [SetHomeParam]", BestSystemParam)
                BestSystemParam = CoreMotion.Home.StartHome(Axis.Num)
                ErrProcess(ErrModule.CoreMotion, "Start home failed [StartHome]", BestSystemParam)
            Case Wmx_Axis.Home_Mode.Home_F
                Wmx_Axis.SystemParam.HomeParam(Axis.Num).HomeDirection = WMX3ApiCLR.Config.HomeDirection.Positive
                If Axis.IsHome_ZPulseFind Then
                    Wmx_Axis.SystemParam.HomeParam(Axis.Num).HomeType = CType(4, WMX3ApiCLR.Config.HomeType)
                Else
                    Wmx_Axis.SystemParam.HomeParam(Axis.Num).HomeType = CType(3, WMX3ApiCLR.Config.HomeType)
                End If
                BestSystemParam = CoreMotion.Config.SetHomeParam(Axis.Num, Wmx_Axis.SystemParam.HomeParam(Axis.Num))
                ErrProcess(ErrModule.CoreMotion, "set Home Para failed [SetHomeParam]", BestSystemParam)
                BestSystemParam = CoreMotion.Home.StartHome(Axis.Num)
                ErrProcess(ErrModule.CoreMotion, "Start home failed [StartHome]", BestSystemParam)
            Case Wmx_Axis.Home_Mode.CurPos
                ' No direction is set here, so HomeDirection keeps whatever value the shared entry
                ' last held for this axis.
                Wmx_Axis.SystemParam.HomeParam(Axis.Num).HomeType = WMX3ApiCLR.Config.HomeType.CurrentPos
                BestSystemParam = CoreMotion.Config.SetHomeParam(Axis.Num, Wmx_Axis.SystemParam.HomeParam(Axis.Num))
                ErrProcess(ErrModule.CoreMotion, "set Home Para failed [SetHomeParam]", BestSystemParam)
                BestSystemParam = CoreMotion.Home.StartHome(Axis.Num)
                ErrProcess(ErrModule.CoreMotion, "Start home failed [StartHome]", BestSystemParam)
            Case Wmx_Axis.Home_Mode.Abs
                ' Marks the axis as homed without any motion. The parameters written above stay in
                ' the shared array but are not sent to the controller.
                BestSystemParam = CoreMotion.Home.SetHomeDone(Axis.Num, 1)
                ErrProcess(ErrModule.CoreMotion, "绝对值找零", BestSystemParam)
        End Select
    End Sub

    ''' <summary>
    ''' Runs homing inside the drive itself, and only for the three listed vendor IDs. Any other
    ''' vendor does nothing. It switches axis 0 of the slave to HM mode, polls until the master
    ''' reports that mode, then starts drive-side homing.
    ''' </summary>
    Private Shared Sub DriverHome(Axis As Wmx_Axis)
        Dim BestSystemParam As Int32
        Select Case Axis.NodeInfo.VendorId
            Case 1647, 2590, 17185
                ' Axis index 0 of the slave node is used for both the mode switch and the homing
                ' start.
                BestSystemParam = Ecat.SetAxisMode(Axis.NodeInfo.Id, 0, EcApiCLR.EcOperationMode.HM)
                ErrProcess(ErrModule.Ecat, "set Home Para failed [SetHomeParam]", BestSystemParam)
                ' Waits until the master reports axis 0 in HM mode, sleeping 1 ms per round, for
                ' at most 5 s; then the start below is sent and a refusal is shown as its error.
                Dim Waited = Stopwatch.StartNew
                While Card.EcMasterInfo.Slaves(Axis.NodeInfo.Id).AxisInfo(0).OperationMode <> EcApiCLR.EcOperationMode.HM AndAlso Waited.ElapsedMilliseconds < 5000
                    ' Master info is refreshed only when module 0 or module 1 is WMXSlave.dll. If
                    ' neither is, the reported mode never changes and the loop runs the full 5 s.
                    For i = 0 To 1
                        Select Case Card.Modules.Modules(i).FileName
                            Case "WMXSlave.dll"
                                BestSystemParam = Ecat.GetMasterInfo(Card.EcMasterInfo)
                                ErrProcess(ErrModule.Ecat, "Get master info failed [GetMasterInfo]", BestSystemParam)
                        End Select
                    Next
                    Threading.Thread.Sleep(1)
                End While

                ' The homing method code is 1 or 2 with Z-pulse search, else 17 or 18, depending
                ' on direction. Speeds are converted with RatioNumerator / RatioDenominator. With
                ' Home_Vel 10 and a ratio of 1000/1, the fast speed is 10000, the slow speed 500,
                ' and Home_Acc is scaled the same way. Other modes send no start.
                Select Case Axis.HomeMode
                    Case Wmx_Axis.Home_Mode.DvRev_LS
                        If Axis.IsHome_ZPulseFind Then
                            BestSystemParam = Ecat.StartAxisHM(Axis.NodeInfo.Id, 0, 1, Axis.Home_Vel * Axis.RatioNumerator / Axis.RatioDenominator, Axis.Home_Vel * 0.05 * Axis.RatioNumerator / Axis.RatioDenominator, Axis.Home_Acc * Axis.RatioNumerator / Axis.RatioDenominator)
                        Else
                            BestSystemParam = Ecat.StartAxisHM(Axis.NodeInfo.Id, 0, 17, Axis.Home_Vel * Axis.RatioNumerator / Axis.RatioDenominator, Axis.Home_Vel * 0.05 * Axis.RatioNumerator / Axis.RatioDenominator, Axis.Home_Acc * Axis.RatioNumerator / Axis.RatioDenominator)
                        End If

                        ErrProcess(ErrModule.Ecat, "Start home failed [StartAxisHM]", BestSystemParam)
                        Return
                    Case Wmx_Axis.Home_Mode.DvFwd_LS
                        If Axis.IsHome_ZPulseFind Then
                            BestSystemParam = Ecat.StartAxisHM(Axis.NodeInfo.Id, 0, 2, Axis.Home_Vel * Axis.RatioNumerator / Axis.RatioDenominator, Axis.Home_Vel * 0.05 * Axis.RatioNumerator / Axis.RatioDenominator, Axis.Home_Acc * Axis.RatioNumerator / Axis.RatioDenominator)
                        Else
                            BestSystemParam = Ecat.StartAxisHM(Axis.NodeInfo.Id, 0, 18, Axis.Home_Vel * Axis.RatioNumerator / Axis.RatioDenominator, Axis.Home_Vel * 0.05 * Axis.RatioNumerator / Axis.RatioDenominator, Axis.Home_Acc * Axis.RatioNumerator / Axis.RatioDenominator)
                        End If

                        ErrProcess(ErrModule.Ecat, "Start home failed [StartAxisHM]", BestSystemParam)
                        Return

                End Select
        End Select
    End Sub


#Region "Function"

    ''' <summary>
    ''' Starts an endless jog. It returns False without moving if the PLC is not running, the servo
    ''' is off, or the axis is not CommandReady, and it throws when Vel is zero or negative. It
    ''' returns True once past those checks, whatever code StartJog returned, and unlike PMove it
    ''' does not set _AxisBusy.
    ''' </summary>
    Public Overloads Shared Function Vmove(ByVal Axis As Wmx_Axis, ByVal Dir As Module1.Orientation, ByVal Vel As Double, ByVal Acc As Double) As Boolean
        If Not PLCRun Then Return False
        If Not Axis.Servo_On Then Return False
        If Vel <= 0 Then Throw New ArgumentException("Velocity must be positive.")
        If Wmx_Axis.AxisStatus.AxesStatus(Axis.Num).CommandReady = False Then Return False

        Dim SystemParam As Int32

        ' The acceleration is stored on the axis and reused for both acceleration and deceleration
        ' of the profile.
        Axis.Acc = Acc
        ' MaxVel is divided by 60 and multiplied by TurnDistance to give the cap. For example,
        ' MaxVel 3000 and TurnDistance 10 limit Vel to 500.
        If Vel > Axis.MaxVel / 60 * Axis.TurnDistance Then Vel = Axis.MaxVel / 60 * Axis.TurnDistance
        Select Case Dir
            Case Module1.Orientation.正向

                Dim JogPara As New WMX3ApiCLR.Motion.JogCommand
                JogPara.Axis = Axis.Num
                JogPara.Profile.Type = Axis.ProfileType
                JogPara.Profile.Acc = Axis.Acc
                JogPara.Profile.Dec = Axis.Acc
                ' The jerk is tied to the acceleration: an Acc of 1000 gives a jerk of 20000 on
                ' both ramps.
                JogPara.Profile.JerkAcc = Axis.Acc * 20
                JogPara.Profile.JerkDec = Axis.Acc * 20
                JogPara.Profile.Velocity = Vel
                SystemParam = CoreMotion.Motion.StartJog(JogPara)
                ErrProcess(ErrModule.CoreMotion, "Start Jog failed [StartJog]", SystemParam, False)
            Case Module1.Orientation.反向

                Dim JogPara As New WMX3ApiCLR.Motion.JogCommand
                JogPara.Axis = Axis.Num
                JogPara.Profile.Type = Axis.ProfileType
                JogPara.Profile.Acc = Axis.Acc
                JogPara.Profile.Dec = Axis.Acc
                JogPara.Profile.JerkAcc = Axis.Acc * 20
                JogPara.Profile.JerkDec = Axis.Acc * 20
                ' Reverse motion is expressed only by a negative velocity; the rest of the command
                ' matches the forward case.
                JogPara.Profile.Velocity = -Vel
                SystemParam = CoreMotion.Motion.StartJog(JogPara)
                ErrProcess(ErrModule.CoreMotion, "Start Jog failed [StartJog]", SystemParam, False)
        End Select

        ' Records when the motion was started, for code that tracks the axis's busy time.
        Axis.MyBusyTickCount = GetTickCount()

        Return (True)
    End Function


    ''' <summary>
    ''' 绝对定位
    ''' </summary>
    ''' <param name="Axis"></param>
    ''' <param name="Vel"></param>
    ''' <param name="TargetPos"></param>
    ''' <param name="Acc"></param>
    ''' <param name="Posi_Mode">0 绝对 | 1 相对 (增量)</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Shared Function PMove(ByVal Axis As Wmx_Axis, ByVal Vel As Double, ByVal TargetPos As Double, ByVal Acc As Double, Optional ByVal Posi_Mode As Module1.Posi_Mode = Module1.Posi_Mode.绝对) As Boolean
        ' Uses the same guards and velocity clamp as Vmove. Unlike Vmove, it reports a failed
        ' start call as False.
        If Not PLCRun Then Return False
        If Not Axis.Servo_On Then Return False

        If Vel <= 0 Then Throw New ArgumentException("Velocity must be positive.")
        If Not Wmx_Axis.AxisStatus.AxesStatus(Axis.Num).CommandReady Then Return False

        Dim SystemParam As Int32

        Axis.Acc = Acc
        If Vel > Axis.MaxVel / 60 * Axis.TurnDistance Then Vel = Axis.MaxVel / 60 * Axis.TurnDistance
        ' An absolute target goes to StartPos and an incremental one to StartMov. Both receive an
        ' identical profile and the same TargetPos value.
        Select Case Posi_Mode
            '目标位置是绝对
            Case Module1.Posi_Mode.绝对
                Dim MovPara As New WMX3ApiCLR.Motion.PosCommand
                MovPara.Axis = Axis.Num
                MovPara.Profile.Type = Axis.ProfileType
                MovPara.Profile.Acc = Axis.Acc
                MovPara.Profile.Dec = Axis.Acc
                MovPara.Profile.JerkAcc = Axis.Acc * 20
                MovPara.Profile.JerkDec = Axis.Acc * 20
                MovPara.Profile.Velocity = Vel
                MovPara.Target = TargetPos
                SystemParam = CoreMotion.Motion.StartPos(MovPara)

                ErrProcess(ErrModule.CoreMotion, "Start Move failed [StartMov]", SystemParam, False)
            '目标位置是增量
            Case Module1.Posi_Mode.增量
                Dim MovPara As New WMX3ApiCLR.Motion.PosCommand
                MovPara.Axis = Axis.Num
                MovPara.Profile.Type = Axis.ProfileType
                MovPara.Profile.Acc = Axis.Acc
                MovPara.Profile.Dec = Axis.Acc
                MovPara.Profile.JerkAcc = Axis.Acc * 20
                MovPara.Profile.JerkDec = Axis.Acc * 20
                MovPara.Profile.Velocity = Vel
                MovPara.Target = TargetPos
                SystemParam = CoreMotion.Motion.StartMov(MovPara)

                ErrProcess(ErrModule.CoreMotion, "Start Move failed [StartMov]", SystemParam, False)
        End Select
        ' A nonzero code from the start call returns False and leaves the busy flag and tick
        ' untouched. A Posi_Mode matching neither case leaves the code at 0, so execution
        ' continues past this check.
        If SystemParam <> 0 Then
            Return False
        End If

        ' The busy flag and tick are set once the start call succeeded.
        Axis._AxisBusy = True
        Axis.MyBusyTickCount = GetTickCount()
        Return True
    End Function


    ''' <summary>
    ''' 两点间速度限制
    ''' </summary>
    ''' <param name="start">起点坐标数组</param>
    ''' <param name="end">终点坐标数组</param>
    ''' <param name="axisLimit">轴速度限制参数数组</param>
    ''' <param name="vel">输入输出参数：输入为理论速度，输出为实际速度</param>
    ''' <returns>更新后的速度值</returns>
    Public Overloads Shared Function VelLimit(ByVal start() As Double, ByVal [end]() As Double, ByVal axisLimit() As Double, ByRef vel As Double) As Boolean
        ' 输入验证
        If start Is Nothing OrElse start.Length = 0 OrElse start.Length <> [end].Length OrElse start.Length <> axisLimit.Length Then
            ' On invalid input, vel is left unchanged and False is returned.
            Return False
        End If

        ' Lowers the path speed vel so that each axis's share of the motion stays within its
        ' axisLimit. The result comes back through the ByRef vel, and the return value only says
        ' whether the input was accepted.
        Dim axisCount As Integer = start.Length

        ' 单轴情况
        If axisCount = 1 Then
            ' With a single axis the path speed equals the axis speed, so a plain clamp is enough.
            If vel > axisLimit(0) Then
                vel = axisLimit(0)
            End If
            Return True
        End If

        ' 多轴情况
        Dim diffs(axisCount - 1) As Double
        Dim vels(axisCount - 1) As Double
        Dim distance As Double = 0

        ' 计算各轴差值和总距离
        For i As Integer = 0 To axisCount - 1
            ' The path length is the Euclidean distance. From (0,0) to (30,40), distance is 50 and
            ' the diffs are 30 and 40.
            distance += Math.Pow(start(i) - [end](i), 2)
            diffs(i) = Math.Abs(start(i) - [end](i))
        Next
        distance = Math.Sqrt(distance)

        ' 计算初始速度
        For j As Integer = 0 To axisCount - 1
            ' Each axis gets the share of vel in proportion to its travel. With vel 100 in the
            ' example, the axes get 60 and 80. If start equals end, distance is 0, the shares
            ' become NaN, no comparison below succeeds, and vel comes back unchanged.
            vels(j) = vel * diffs(j) / distance
        Next

        ' 检查速度限制并调整
        For i As Integer = 0 To axisCount - 1
            ' With limits 50 and 100, axis 0 exceeds its limit at 60, so vel becomes 50 * 50 / 30
            ' ≈ 83.33 and the shares become 50 and 66.67. Because vel only ever decreases, axes
            ' checked earlier stay within their limits, and one pass is enough.
            If vels(i) > axisLimit(i) Then
                ' 超出限制，使用限制速度
                vels(i) = axisLimit(i)

                ' 根据相似三角形比例推导 Vel
                vel = vels(i) * distance / diffs(i)

                ' 重新计算所有轴速度
                For j As Integer = 0 To axisCount - 1
                    vels(j) = vel * diffs(j) / distance
                Next
            End If
        Next

        ' The reached speed is already in vel. True only means the input arrays were usable.
        Return True

    End Function

#End Region

End Class
End Namespace
