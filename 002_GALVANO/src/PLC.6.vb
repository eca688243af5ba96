' Runs a scan-cycle controller: Run starts a 20 ms clock-pulse timer, the main scan timer and
' optional serial polling threads, and Colse undoes this in reverse order, waiting for each thread
' to finish before closing its ports. Each main scan holds MainSl while it reads inputs, runs the
' program delegate, performs homing and writes outputs, then checks for T and C entries used in
' more than one place. The serial threads fill shared weight and value arrays that the scan can
' read. The counting helpers update DT totals at once and push saving and logging to background
' tasks.
Imports System.Threading
Imports Garretor.App.WMX3
Imports GALVANO.Plc

Namespace GALVANO
Partial Public Class PLC

#Region " 实体 "
    Public Shared Sub Run()
        Dog.DogCheck.Init(True)
        ' The system timer is raised to 1 ms before any timer starts so that the 20 ms timer and
        ' the scan interval can tick close to their nominal periods; Colse restores it.
        If Environment.OSVersion.Platform <> PlatformID.Unix Then timeBeginPeriod(1) '更改系统定时器时间为1ms
        ' PLCRun must be True before the timers start, because MainWork calls Run_Stop at the end
        ' of any tick where it is False.
        PLCRun = True
        St.Start()

        RunCounter = 0

        TimWork = New QueueTimerPrecision("TimWork", 20) '使用20ms做定时器
        TimWork.Start(0)

        DoWork = New QueueTimer("DoWork", Interval)
        DoWork.Start(0)

        ' The shared RS485 port and its thread exist only when DTC or ST03D devices are
        ' configured; Colse checks the same condition before waiting on the thread, so the two
        ' tests must stay identical.
        If (RS485.DTC_Count > 0) Or (RS485.ST03D_Count > 0) Then
            RS485.SerialPort_Open()
            RS485_DoWork_Thread = New PLC_Timer("RS485", RS485.Interval)
            RS485_DoWork_Thread.Start()
        End If

        ' Every ST03D port is opened before the polling thread starts, so the first tick never
        ' reads from a closed port.
        If GALVANO.St03d.Count > 0 Then
            For i = 0 To GALVANO.St03d.Count - 1
                ST03D(i).SerialPort_Open()
            Next
            ST03D_DoWork_Thread = New PLC_Timer("ST03D", GALVANO.St03d.Interval)
            ST03D_DoWork_Thread.Start()
        End If

        If GALVANO.St06d.Count > 0 Then
            For i = 0 To GALVANO.St06d.Count - 1
                ST06D(i).SerialPort_Open()
            Next
            ST06D_DoWork_Thread = New PLC_Timer("ST06D", GALVANO.St06d.Interval)
            ST06D_DoWork_Thread.Start()
        End If

        Select Case SysLanguage
            Case LanguageEnum.英文
                AddLog("PLC Start", ProgramNum)
            Case Else
                AddLog("PLC启动", ProgramNum)
        End Select
    End Sub
    Public Shared Sub Colse()
        Try
            ' Teardown order matters: PLCRun is cleared and Run_Stop called first, then each
            ' worker is polled until it is no longer alive, and only then are the ports that
            ' worker reads closed.
            If Environment.OSVersion.Platform <> PlatformID.Unix Then timeEndPeriod(1) '还原系统定时器

            OnClosing()

            If PortCOM > 0 Then
                ToolPort.SerialPort_Close()
            End If
            ' The listener is closed only when an IP port is configured and ToolPort exists; the
            ' COM branch above has no null check.
            If (PortIP <> String.Empty) AndAlso (IsNothing(ToolPort) = False) Then
                ToolPort.CloseListen()
                ToolPort.Dispose()
            End If
            PLCRun = False

            Run_Stop()

            While TimWork.IsAlive
                Thread.Sleep(1)
            End While
            While DoWork.IsAlive
                Thread.Sleep(1)
            End While

            If (RS485.DTC_Count > 0) Or (RS485.ST03D_Count > 0) Then
                While RS485_DoWork_Thread.IsAlive
                    Thread.Sleep(1)
                End While
                RS485.SerialPort_Close()
            End If
            If GALVANO.St03d.Count > 0 Then
                While ST03D_DoWork_Thread.IsAlive
                    Thread.Sleep(1)
                End While
                For i = 0 To GALVANO.St03d.Count - 1
                    ST03D(i).SerialPort_Close()
                Next
            End If
            If GALVANO.St06d.Count > 0 Then
                While ST06D_DoWork_Thread.IsAlive
                    Thread.Sleep(1)
                End While
                For i = 0 To GALVANO.St06d.Count - 1
                    ST06D(i).SerialPort_Close()
                Next
            End If
            ' Dis items are closed only after every worker has stopped, because MainWork calls
            ' Dis(i).Ex on each scan.
            If Dis.Count > 0 Then
                For i = 0 To Dis.Count - 1
                    Dis(i).Close()
                Next
            End If

            Wmx_Controler.Colse()
            Cam?.Close()

            Select Case SysLanguage
                Case LanguageEnum.英文
                    AddLog("PLC Stop", ProgramNum)
                Case Else
                    AddLog("PLC停止", ProgramNum)
            End Select

            ' Element 15 of SaveBase is set before SaveBase.Close, so the write happens while
            ' SaveBase is still open.
            If CloseServiceEn Then SaveBase(15) = True

            SaveBase.Close()
        Catch ex As Exception
            ' Any failure during teardown stops the remaining steps and is shown to the user
            ' rather than thrown.
            MessageBox.Show(ex.ToString, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Logs only when St was running, so repeated calls from MainWork and Colse add one stop entry
    ''' per run.
    ''' </summary>
    Public Shared Sub Run_Stop()
        If St.IsRunning = True Then
            St.Stop()
            Select Case SysLanguage
                Case LanguageEnum.英文
                    AddLog("PLC stop", ProgramNum)
                Case Else
                    AddLog("PLC停止", ProgramNum)
            End Select
        End If
    End Sub


    ''' <summary>
    ''' Each counter adds the tick interval and flips its pulse when it reaches half the named
    ''' period, so each pulse has a full cycle of that period. Example with Interval 20:
    ''' Counter_100ms goes 20, 40, 60; at 60 Pulse_100ms flips and the counter keeps the remainder
    ''' 10, so no time is lost between flips.
    ''' </summary>
    Private Shared Sub Tim_Work(Name As String, Interval As Integer) Handles TimWork.Tick
        Counter_100ms += Interval
        If Counter_100ms >= 50 Then
            Counter_100ms = Counter_100ms Mod 50
            Pulse_100ms = Not Pulse_100ms
        End If
        Counter_200ms += Interval
        If Counter_200ms >= 100 Then
            Counter_200ms = Counter_200ms Mod 100
            Pulse_200ms = Not Pulse_200ms
        End If
        Counter_500ms += Interval
        If Counter_500ms >= 250 Then
            Counter_500ms = Counter_500ms Mod 250
            Pulse_500ms = Not Pulse_500ms
        End If
        Counter_1s += Interval
        If Counter_1s >= 500 Then
            Counter_1s = Counter_1s Mod 500
            Pulse_1s = Not Pulse_1s
        End If
        Counter_5s += Interval
        If Counter_5s >= 2500 Then
            Counter_5s = Counter_5s Mod 2500
            Pulse_5s = Not Pulse_5s
        End If
        Counter_10s += Interval
        If Counter_10s >= 5000 Then
            Counter_10s = Counter_10s Mod 5000
            Pulse_10s = Not Pulse_10s
        End If
        Counter_1min += Interval
        If Counter_1min >= 30000 Then
            Counter_1min = Counter_1min Mod 30000
            Pulse_1min = Not Pulse_1min
        End If
        Counter_1h += Interval
        If Counter_1h >= 1800000 Then
            Counter_1h = Counter_1h Mod 1800000
            Pulse_1h = Not Pulse_1h
        End If
        ' Only T entries below InternalTimStart advance on this 20 ms timer; the rest advance once
        ' per main scan at the end of MainWork.
        For i As Integer = 0 To InternalTimStart - 1
            T(i).Ex(TimWork.Interval)
        Next
        TimerRunTime = TimWork.RunTime

    End Sub
    ''' <summary>
    ''' One scan. MainSl is held for the whole body and released in Finally, even on the early
    ''' Return or an exception. UseCount values are cleared first so the checks after the program
    ''' run count only this scan's uses.
    ''' </summary>
    Private Shared Sub MainWork(Name As String, Interval As Integer) Handles DoWork.Tick
        Try
            MainSl.WaitOne()
            For i = 0 To T.Length - 1
                T(i).UseCount = 0
            Next
            For i = 0 To C.Length - 1
                C(i).UseCount = 0
                If C(i).Useing Then
                    ' A C entry in use whose EV is above SV is clamped to SV, so a lowered SV
                    ' takes effect on the next scan.
                    If C(i).EV > C(i).SV Then '计数器配置过大,清除计数值
                        C(i).EV = C(i).SV
                    End If
                End If
            Next
            If Dis.Count > 0 Then
                For i = 0 To Dis.Count - 1
                    Dis(i).Ex()
                Next
            End If


            ' Inputs are read before the program delegate runs and outputs are written after
            ' homing, so Main.Invoke sees inputs from this scan and its results go out in the same
            ' scan.
            Input_Read()

            Alm.RunWorkerAsyncStart()

            Main.Invoke()
            StandbyEx()

            If Wmx_ControlerBase.Card.Axis.Count > 0 Then
                For i = 0 To Wmx_ControlerBase.Card.Axis.Count - 1
                    ' Homing runs only for axes whose Control flag is set, after the program may
                    ' have changed that flag in this scan.
                    If Wmx_ControlerBase.Card.Axis(i).Control Then
                        Wmx_Controler.Homeing(Wmx_ControlerBase.Card.Axis(i))
                    End If
                Next
            End If

            Output_Write()

            Alm.RunWorkerAsyncEnd()

            ' T entries from InternalTimStart upward advance by the scan interval, after the
            ' program has used them in this scan.
            For i = InternalTimStart To T.Length - 1
                T(i).Ex(DoWork.Interval)
            Next
            For i = 0 To T.Length - 1
                If T(i).Useing Then
                    ' A T or C entry used more than once in a scan throws; the Catch below logs
                    ' the error to System_Run_Error.cfg, stops the run and closes the motion
                    ' controller.
                    If T(i).UseCount > 1 Then
                        Throw New ArgumentException("定时器: " & i & " 在多处使用(" & T(i).UseCount & ")")
                    End If
                End If
            Next
            For i = 0 To C.Length - 1
                If C(i).Useing Then
                    If C(i).UseCount > 1 Then
                        Throw New ArgumentException("计数器: " & i & " 在多处使用(" & C(i).UseCount & ")")
                    End If
                End If
            Next
            ' DFNum is counted during the scan and compared with the value from the last scan. On
            ' a mismatch, Cancel stops DoWork and starts Colse on another task, because Colse
            ' waits for DoWork to end and cannot be run from this thread. Retry accepts the new
            ' count.
            If (DFNum > 0) AndAlso (DFNum <> DFUserNum) Then
                If (DFUserNum > 0) Then
                    If MessageBox.Show(String.Format("定义的定时器或计数器的数量不足本程序所需使用的控件.需要使用: {0}  已定义： {1}  是否关闭程序？", DFNum, DFUserNum),
                                       "DoWork",
                                       MessageBoxButtons.RetryCancel
                                      ) = DialogResult.Cancel Then
                        DoWork.Stop()
                        Task.Run(Sub() Colse())
                        Return
                    End If
                End If
                DFUserNum = DFNum
            End If
            DFNum = 0
            SNum = 0

            ' The internal base address is recomputed every scan, which resets the address
            ' StandbyEx advances. Example: InternalTimStart 1000, ProgramTotal 3, ProgramNum 1
            ' gives 1000 + (3000 / 3) × 1 = 2000.
            InternalTimAddr = CUShort(InternalTimStart + ((4000 - InternalTimStart) / ProgramTotal) * ProgramNum)
            InternalCtAddr = CUShort(InternalCtStart + ((4000 - InternalCtStart) / ProgramTotal) * ProgramNum)

            ' Check on SaveBase's slot for this program. If the slot is still True from the last
            ' scan, StateT counts up and MyResourceServiceIsOpen is cleared after about 50 scans.
            ' If the slot has been reset, it is set True again and the flag is restored.
            If SaveBase.Item(ProgramNum) = True Then
                If StateT < 50 Then
                    StateT += 1
                Else
                    MyResourceServiceIsOpen = False
                End If
            Else
                SaveBase.Item(ProgramNum) = True
                StateT = 0
                MyResourceServiceIsOpen = True
            End If

            ' FirstPulse is cleared only at the end of a scan with no exception, so it stays True
            ' until one full scan succeeds.
            FirstPulse = False

        Catch ex As Exception
            OnMainWorkErroring(ex.ToString)
            System.IO.File.AppendAllText(IO.Path.Combine(AppDataPath, "System_Run_Error.cfg"), Now.ToString & " : " & " : " & ex.ToString & vbCrLf)

            Run_Stop()
            Wmx_Controler.Colse()

        Finally
            MainSl.ReleaseMutex()
        End Try
        RunTime = DoWork.RunTime

        ' Checked after the lock is released, so a stop request from either flag takes effect at
        ' the end of the current scan.
        If (PLCRun = False) OrElse (Runing = False) Then Run_Stop()

    End Sub
    Protected Friend Shared Sub Input_Read()
        If Wmx_ControlerBase.Enable Then
            Wmx_ControlerBase.CheckCommunicat()

            Wmx_Controler.Input_Read()

            Wmx_Axis.GetAxisStatus(True)
        End If


        ' GetCurrentID runs once for each ProductUpdata request, because the flag is cleared right
        ' after.
        If SaveBase.ProductUpdata Then
            GetCurrentID()
            SaveBase.ProductUpdata = False
        End If


    End Sub

    Protected Friend Shared Sub Output_Write()
        If Wmx_ControlerBase.Enable Then
            Wmx_Controler.Output_Write()
        End If

        If UnitObject.UserCount > 0 Then
            For i As Integer = 0 To UnitObject.UserCount - 1
                ' Each program writes its own block of UnitObj, offset by 300 / ProgramTotal ×
                ' ProgramNum. Example: ProgramTotal 4, ProgramNum 1 starts at index 75.
                UnitObject.Write(UnitObj(i + 300 / ProgramTotal * ProgramNum))
            Next
        End If
    End Sub


#Region "  外围子站"
    Private Shared Sub RS485_DoWork(Name As String, Interval As Integer) Handles RS485_DoWork_Thread.Tick
        ' The Static buffers are sized on the first call from the device counts then in force, and
        ' are kept across later ticks.
        Static ST03D_Data(,) As Integer = New Integer(RS485.ST03D_Count - 1,
                                                      RS485.ST03D_buffer - 1
                                                      ) {}
        Static ST03D_Data_Se() As Integer = New Integer(RS485.ST03D_Count - 1) {}
        Dim RunState As Integer
        Dim V As Int32, Vs As Long


        Try
            If RS485.DTC_Count > 0 Then
                ' Panel mode polls only the device at DTC_Panel_Addr and stores its values at
                ' index DTC_Panel_Addr − 1. The other mode polls addresses 1 through DTC_Count
                ' into indexes 0 through Count − 1 and reads only three values per device.
                If RS485.DTC_Panel Then
                    RS485.Read_Data(RS485.DTC_Panel_Addr, 4096, RS485.PV(RS485.DTC_Panel_Addr - 1), True)
                    RS485.Read_Data(RS485.DTC_Panel_Addr, 4153, RunState, True)
                    RS485.CT_ALM(RS485.DTC_Panel_Addr - 1) = CBool(RunState)
                    RS485.Read_Data(RS485.DTC_Panel_Addr, 4139, RS485.CT_Current(RS485.DTC_Panel_Addr - 1), True)

                    RS485.Read_Data(RS485.DTC_Panel_Addr, 4097, RS485.SV(RS485.DTC_Panel_Addr - 1), True)
                    RS485.Read_Data(RS485.DTC_Panel_Addr, 4114, RS485.OUT_Value(RS485.DTC_Panel_Addr - 1), True)
                    RS485.Read_Data(RS485.DTC_Panel_Addr, 4151, RS485.OUT_Max(RS485.DTC_Panel_Addr - 1), True)
                    RS485.Read_Data(RS485.DTC_Panel_Addr, 4152, RS485.OUT_Min(RS485.DTC_Panel_Addr - 1), True)
                    RS485.Read_Data(RS485.DTC_Panel_Addr, 4118, RS485.补偿值(RS485.DTC_Panel_Addr - 1), True)
                    RS485.Read_Data(RS485.DTC_Panel_Addr, 4132, RS485.ALM_U(RS485.DTC_Panel_Addr - 1), True)
                    RS485.Read_Data(RS485.DTC_Panel_Addr, 4133, RS485.ALM_D(RS485.DTC_Panel_Addr - 1), True)
                    RS485.Read_Data(RS485.DTC_Panel_Addr, 4142, RunState, True)
                    ' Several flags come from masked bits of one status read.
                    RS485.RUN(RS485.DTC_Panel_Addr - 1) = RunState And &H1
                    RS485.RX(RS485.DTC_Panel_Addr - 1) = RunState And &H10
                    RS485.TX(RS485.DTC_Panel_Addr - 1) = RunState And &H20
                    RS485.AT(RS485.DTC_Panel_Addr - 1) = RunState And &H40

                    RS485.Read_Data(RS485.DTC_Panel_Addr, 4138, RunState, True)
                    RS485.Out1(RS485.DTC_Panel_Addr - 1) = RunState And &H40
                    RS485.Out2(RS485.DTC_Panel_Addr - 1) = RunState And &H10
                    RS485.ALM1(RS485.DTC_Panel_Addr - 1) = RunState And &H1
                Else
                    For i As Integer = 0 To RS485.DTC_Count - 1
                        RS485.Read_Data(i + 1, 4096, RS485.PV(i), True)
                        RS485.Read_Data(i + 1, 4153, RunState, True)
                        RS485.CT_ALM(i) = CBool(RunState)
                        RS485.Read_Data(i + 1, 4139, RS485.CT_Current(i), True)
                    Next
                End If
            End If

            If RS485.ST03D_Count > 0 Then
                For i As Integer = 0 To RS485.ST03D_Count - 1
                    V = 0
                    ' Rolling average. Each good reading goes into the slot at the write index,
                    ' and the index wraps to 0 at the buffer length. The weight is the mean of all
                    ' slots × scale + zero offset. Slots not yet written hold 0: with a buffer of
                    ' 4, a first reading of 100 gives a mean of 25.
                    If RS485.GetData(1 + i, GALVANO.RS485.Command_FUN.测量值, V) Then
                        ST03D_Data(i, ST03D_Data_Se(i)) = V
                        If ST03D_Data_Se(i) < RS485.ST03D_buffer Then
                            ST03D_Data_Se(i) += 1
                        End If
                        If ST03D_Data_Se(i) >= RS485.ST03D_buffer Then
                            ST03D_Data_Se(i) = 0
                        End If
                        Vs = 0
                        For i1 As Integer = 0 To RS485.ST03D_buffer - 1
                            Vs += ST03D_Data(i, i1)
                        Next
                        RS485.ST03D_Weight(i) = CInt((Vs / RS485.ST03D_buffer) * (RS485.ST03D_Scale(i))) + RS485.ST03D_ZERO(i)
                    End If
                Next
            End If

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Works like the RS485 ST03D average, but each device has its own port, Scale and ZERO, and
    ''' reports its poll time in RunTime.
    ''' </summary>
    Private Shared Sub ST03D_DoWork(Name As String, Interval As Integer) Handles ST03D_DoWork_Thread.Tick
        Static ST03D_Data(,) As Integer = New Integer(GALVANO.St03d.Count - 1,
                                                      GALVANO.St03d.Buffer - 1
                                                      ) {}
        Static ST03D_Data_Se() As Integer = New Integer(GALVANO.St03d.Count - 1) {}
        Dim V As Int32, Vs As Long
        Try


            If ST03D.Count > 0 Then
                For i As Integer = 0 To GALVANO.St03d.Count - 1
                    ' St is started and reset around each device, so RunTime holds the
                    ' milliseconds spent on that device alone.
                    ST03D(i).St.Start()
                    V = 0
                    If ST03D(i).GetData(GALVANO.St03d.Command_FUN.测量值, V) Then
                        ST03D_Data(i, ST03D_Data_Se(i)) = V
                        If ST03D_Data_Se(i) < GALVANO.St03d.Buffer Then
                            ST03D_Data_Se(i) += 1
                        End If
                        If ST03D_Data_Se(i) >= GALVANO.St03d.Buffer Then
                            ST03D_Data_Se(i) = 0
                        End If
                        Vs = 0
                        For i1 As Integer = 0 To GALVANO.St03d.Buffer - 1
                            Vs += ST03D_Data(i, i1)
                        Next
                        ST03D(i).Weight = CInt((Vs / GALVANO.St03d.Buffer) * (ST03D(i).Scale)) + ST03D(i).ZERO
                    End If
                    ST03D(i).St.Stop()
                    ST03D(i).RunTime = ST03D(i).St.ElapsedMilliseconds
                    ST03D(i).St.Reset()
                Next
            End If

        Catch ex As Exception
            ' After an exception the remaining devices are skipped and every device's St is reset,
            ' so the next pass starts timing from zero.
            For i As Integer = 0 To ST03D.Count - 1
                ST03D(i).St.Reset()
            Next
        End Try

    End Sub
    Private Shared Sub ST06D_DoWork(Name As String, Interval As Integer) Handles ST06D_DoWork_Thread.Tick
        Dim rDa(11) As BaseStructure.Bit16_Base
        Dim D As BaseStructure.Bit32_Base
        Try
            If ST06D.Count > 0 Then
                For i As Integer = 0 To ST06D.Count - 1
                    ST06D(i).St.Start()
                    ' Reads 12 16-bit words and combines them into six 32-bit channel values. For
                    ' channel Di, word 2·Di goes into S(1) and word 2·Di+1 into S(0) before D.L is
                    ' read; for example, channel 2 uses words 4 and 5.
                    If ST06D(i).ReadData(i, GALVANO.St06d.CommandCode.PV1, 12, rDa, 5) Then
                        If rDa.Length = 12 Then
                            For Di As Integer = 0 To 5
                                D.S(1) = rDa((Di * 2)).S
                                D.S(0) = rDa((Di * 2) + 1).S
                                ST06D(i).Weight(Di) = CInt(D.L * (ST06D(i).Scale(Di))) + ST06D(i).ZERO(Di)
                            Next
                        End If
                    End If
                    ST06D(i).St.Stop()
                    ST06D(i).RunTime = ST06D(i).St.ElapsedMilliseconds
                    ST06D(i).St.Reset()
                Next
            End If

        Catch ex As Exception
            For i As Integer = 0 To ST06D.Count - 1
                ST06D(i).St.Reset()
            Next
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Runs inside the scan lock with Tim_Internal set, so the T call is marked as internal. It
    ''' then moves InternalTimAddr up by one, so each internal use in a scan gets the next slot
    ''' after the base computed in MainWork.
    ''' </summary>
    Private Shared Sub StandbyEx()
        Tim_Internal = True

        If (T(InternalTimAddr + 0).Out) Then
            Task.Run(Sub()
                     End Sub
                    )
        End If
        T(InternalTimAddr + 0).Tim(Not T(InternalTimAddr + 0).Out, 100, TIM_TYPE._10ms, Dir._Sub)
        Tim_Internal = False

        InternalTimAddr += 1
    End Sub

#End Region

#Region "  计件 和 计不良 "


    ''' <summary>
    ''' Counts good parts. A nonzero remaining count at Mission_CompleteAddr is reduced, floored at
    ''' zero, and Mission_Complete is set when it reaches zero; a remaining count of 0 stays 0 and
    ''' does not set the flag. Count of zero or less does nothing.
    ''' </summary>
    Public Shared Sub ADD_OKCount(Count As Integer,
                                  ByRef Mission_Complete As Boolean,
                                  Mission_CompleteAddr As UInt16,
                                  YieldAddr As UInt16,
                                  Accumulative As UInt16
                                 )
        Dim TempCount As Long = Count

        If TempCount > 0 Then
            If DT(Mission_CompleteAddr).D Then
                If DT(Mission_CompleteAddr).D - TempCount > 0 Then
                    DT(Mission_CompleteAddr).D -= TempCount
                Else
                    DT(Mission_CompleteAddr).D = 0
                End If
                If DT(Mission_CompleteAddr).D = 0 Then
                    Mission_Complete = True
                End If
            End If
            ' Totals roll over. Example: with a total of 4294967290 and a count of 10, the sum
            ' 4294967300 is not below UInt32.MaxValue, so 4294967295 is subtracted and the total
            ' becomes 5.
            If DT(YieldAddr).D + TempCount < UInt32.MaxValue Then
                DT(YieldAddr).D += TempCount
            Else
                DT(YieldAddr).D = (DT(YieldAddr).D + TempCount) - UInt32.MaxValue
            End If
            If DT(Accumulative).D + TempCount < UInt32.MaxValue Then
                DT(Accumulative).D += TempCount
            Else
                DT(Accumulative).D = (DT(Accumulative).D + TempCount) - UInt32.MaxValue
            End If

            If TempCount > 0 Then
                ' Saving and logging run on a background task, so the caller returns at once and
                ' the log entry may appear after later scan work.
                Task.Run(Sub()

                             SaveBase.AddOutCom(True, CInt(TempCount), 0)
                             Select Case SysLanguage
                                 Case LanguageEnum.英文
                                     AddLog("Add count: " & TempCount & " same mode", ProgramNum)
                                 Case Else
                                     AddLog("增加计数: " & TempCount & " 连续最后模式", ProgramNum)
                             End Select
                         End Sub
                        )
            End If
        End If
    End Sub

    ''' <summary>
    '''  增加NG不良数
    ''' </summary>
    Public Shared Sub ADD_NGCount(Optional ByVal Count As Integer = 1)
        ' Count of zero or less is ignored. The DT totals are not touched; the NG count is
        ' recorded only through SaveBase on a background task, so the caller returns at once.
        Dim TempCount As Long = Count

        If TempCount > 0 Then
            Task.Run(Sub()
                         SaveBase.AddOutCom(False, 0, CInt(TempCount))
                         Select Case SysLanguage
                             Case LanguageEnum.英文
                                 AddLog("Add NGcount: " & TempCount, ProgramNum)
                             Case Else
                                 AddLog("增加不良: " & TempCount, ProgramNum)
                         End Select
                     End Sub
                    )
        End If
    End Sub

#End Region

End Class
End Namespace
