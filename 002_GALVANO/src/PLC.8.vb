' Supplies ladder-style PLC instructions as shared members of the PLC class: edge detectors, a
' latch, range-reset and shift-register instructions over the bit and word areas, numeric
' compares, clamping and angle conversion. The edge, latch, reset and shift instructions check
' PLCRun first and do nothing, or return False, while it is False. The comparisons, Limit and the
' angle conversions skip that check. The one-argument edge detectors share the DFTemp array
' through the DFNum cursor, so each call site's memory depends on the order of calls. Their ByRef
' overloads keep that memory in a Boolean the caller owns. ZRST and SR walk bit addresses through
' BaseStructure.CHData, which steps across word boundaries, while their T and CT cases and DT_SR
' index by whole numbers.
Imports GALVANO.BaseStructure

Namespace GALVANO
Partial Public Class PLC

    '''--------------------------------------------------------------------------------
    ''' <summary> 分配信号输入 微分边沿上升沿 </summary>
    ''' 
    ''' <remarks> 边沿 信号响应 </remarks>
    '''--------------------------------------------------------------------------------
    Public Shared Function DF(ByVal input As Boolean) As Boolean
        ' Rising-edge detector whose memory bit is DFTemp(DFNum). Each running call reads and
        ' rewrites one slot and then advances DFNum by one. A call site therefore keeps its own
        ' memory only if every pass makes the same sequence of one-argument DF/DN/DFN calls from
        ' the same starting DFNum. While PLCRun is False it returns before touching either the
        ' slot or the cursor.
        If PLCRun = False Then Return False '判断PLC输出状态
        If input Then
            ' The slot holds the input seen on the previous running pass, so False here means this
            ' is the first pass with input True. Inputs False, True, True give False, True, False.
            If DFTemp(DFNum) = False Then
                DFTemp(DFNum) = True
                DFNum += 1
                Return True
            Else
                ' The slot stays True while input stays True, so a held input pulses only once.
                DFTemp(DFNum) = True
                DFNum += 1
                Return False
            End If
        End If
        ' A False input clears the slot so the next True gives a pulse again. The cursor still
        ' advances so that later calls keep their own slots.
        DFTemp(DFNum) = False
        DFNum += 1
        Return False
    End Function
    '''--------------------------------------------------------------------------------
    ''' <summary> 分配信号输入 微分边沿下降沿 </summary>
    ''' 
    ''' <remarks> 边沿 信号响应</remarks>
    '''--------------------------------------------------------------------------------
    Public Shared Function DN(ByVal input As Boolean) As Boolean
        ' Falling-edge counterpart of DF on the same DFTemp/DFNum slots. Here the slot becomes
        ' True once input has been False for a pass and is False while input is True. The output
        ' is True only on the first False pass. A slot that is still False when input is first
        ' False also yields True, so inputs False, True, False give True, False, True.
        If PLCRun = False Then Return False '判断PLC输出状态
        If input = False Then
            If DFTemp(DFNum) = False Then
                DFTemp(DFNum) = True
                DFNum += 1
                Return True
            Else
                ' Input still False from an earlier pass: the slot is already True and no pulse is
                ' given.
                DFTemp(DFNum) = True
                DFNum += 1
                Return False
            End If
        Else
            ' A True input arms the detector by clearing the slot, while still consuming it and
            ' advancing the cursor.
            DFTemp(DFNum) = False
            DFNum += 1
            Return False
        End If
    End Function
    '''--------------------------------------------------------------------------------
    ''' <summary> 上电首次响应指令  发送脉冲可采用 </summary>
    ''' 
    ''' <remarks> 初次 信号响应 一个时钟宽度脉冲 </remarks>
    '''--------------------------------------------------------------------------------
    Public Shared Function DFN(ByVal input As Boolean) As Boolean
        ' Change detector: the slot keeps the last input, and Xor is True whenever the input
        ' differs from it, so both rising and falling edges give a one-pass pulse. With the slot
        ' starting False, inputs False, True, True, False give False, True, False, True.
        If PLCRun = False Then Return False '判断PLC输出状态
        If input Xor DFTemp(DFNum) Then
            DFTemp(DFNum) = input
            DFNum += 1
            Return True
        Else
            ' The slot is rewritten and the cursor advanced on both branches, so each running call
            ' consumes one slot whatever it returns.
            DFTemp(DFNum) = input
            DFNum += 1
            Return False
        End If
    End Function
    '''--------------------------------------------------------------------------------
    ''' <summary> 分配信号输入 微分边沿上升沿 </summary>
    ''' 
    ''' <remarks> 边沿 </remarks>
    '''--------------------------------------------------------------------------------
    Public Shared Function DF(ByVal input As Boolean, ByRef temp As Boolean) As Boolean
        ' Same rising-edge rule as the one-argument DF, but the memory is the caller's temp
        ' variable, so DFTemp and DFNum are not used and call order does not matter. Each call
        ' site needs its own temp, because two sites sharing one would see each other's writes.
        If PLCRun = False Then Return False '判断PLC输出状态
        If input Then
            If temp = False Then
                temp = True
                Return True
            Else
                temp = True
                Return False
            End If
        Else
            ' Clearing temp on a False input is what lets the next True produce a pulse.
            temp = False
            Return False
        End If
    End Function
    '''--------------------------------------------------------------------------------
    ''' <summary> 分配信号输入 微分边沿下降沿 </summary>
    ''' 
    ''' <remarks>边沿 </remarks>
    '''--------------------------------------------------------------------------------
    Public Shared Function DN(ByVal input As Boolean, ByRef temp As Boolean) As Boolean
        ' Falling-edge rule of the one-argument DN held in the caller's temp. The result is True
        ' on the first pass with input False after temp was cleared by a True input, or while temp
        ' is still False from the start.
        If PLCRun = False Then Return False '判断PLC输出状态
        If input = False Then
            If temp = False Then
                temp = True
                Return True
            Else
                temp = True
                Return False
            End If
        Else
            ' A True input clears temp, so the next False input gives a pulse.
            temp = False
            Return False
        End If
    End Function
    '''--------------------------------------------------------------------------------
    ''' <summary> 上电首次响应指令  发送脉冲可采用 </summary>
    ''' 
    '''--------------------------------------------------------------------------------
    Public Shared Function DFN(ByVal input As Boolean, ByRef temp As Boolean) As Boolean
        ' Both-edge detector with caller-owned memory: temp ends as the current input, and the
        ' result is True whenever the input changed since the last running pass. Passes with
        ' PLCRun False leave temp untouched, so a change made while stopped is reported on the
        ' first running pass.
        If PLCRun = False Then Return False '判断PLC输出状态
        If input Xor temp Then
            temp = input
            Return True
        Else
            temp = input
            Return False
        End If
    End Function

    ''' <summary>
    ''' 弧度与角度的转换
    ''' </summary>
    Public Shared Function R_To_A(ByVal Data As Double) As Double
        ' Radians to degrees: Math.PI gives 180, and 1 gives about 57.2958.
        Return Data / Math.PI * 180
    End Function

    ''' <summary>
    ''' 角度转为弧度
    ''' </summary>
    Public Shared Function A_To_R(ByVal Data As Double) As Double
        ' Degrees to radians: 90 gives Math.PI / 2, about 1.5708, and 180 gives Math.PI.
        Return Data / 180.0 * Math.PI
    End Function

    '''--------------------------------------------------------------------------------
    ''' <summary> 分配信号输入 自保持关断功能 </summary>
    ''' 
    ''' <param name="Start"> 自保持 开始信号 </param>
    ''' <param name="Rst"> 自保持 关断信号 </param>
    ''' <param name="out"> 自保持 输出信号 </param>
    ''' <remarks> 边沿 开始信号 关闭信号 输出信号 </remarks>
    '''--------------------------------------------------------------------------------
    Public Shared Sub KEEP(ByVal Start As Boolean, ByVal Rst As Boolean, ByRef out As Boolean)
        ' Latch with reset priority: Rst clears out even when Start is also True, and Start alone
        ' sets it. With neither, the ByRef out keeps its old value, which is what holds the latch
        ' between passes. A stopped PLC leaves out unchanged.
        If PLCRun = False Then Exit Sub '判断PLC输出状态
        If Rst Then
            out = False
        ElseIf Start Then
            out = True
        End If
    End Sub


    '''--------------------------------------------------------------------------------
    ''' <summary> 分配信号批量复位功能 </summary>
    ''' 
    ''' <param name="Start"> 批量复位 开始信号 </param>
    ''' <param name="Start_Addr"> 批量复位 地址首位 </param>
    ''' <param name="End_Addr"> 批量复位 地址末位 </param>
    ''' <param name="Type"> 地址区字母首位 默认R区 </param>
    ''' <remarks> 边沿 开始信号 地址首位 地址末位 地址区域 </remarks>
    '''--------------------------------------------------------------------------------
    Public Shared Sub ZRST(ByVal Start As Boolean, ByVal Start_Addr As Double, ByVal End_Addr As Double,
                           Optional ByVal Type As Module1.Bit_Type = Module1.Bit_Type.R)
        If PLCRun = False Then Exit Sub '判断PLC输出状态
        ' The Double arguments become bit addresses through CHData. Interval_ is the bit-step
        ' count between them that the bit-area loops use.
        Dim st As New BaseStructure.CHData(Start_Addr), et As New BaseStructure.CHData(End_Addr)
        Dim Interval_ As Integer = BaseStructure.CHData.Interval(st.Addr, et.Addr)
        ' One area is cleared per call, chosen by Type. With Start False no case writes anything,
        ' although the T and CT cases still recompute Interval_.
        Select Case Type
            Case Module1.Bit_Type.X
                If Start Then
                    ' Works whichever of the two addresses is larger. The first address is
                    ' cleared, then st is stepped toward et and each address cleared, so both
                    ' ends are included.
                    X(st.Addr) = False
                    ' Each pass moves st one bit step toward et and clears the new address, so
                    ' after Interval_ passes st has reached et. If Interval_ is 3 from 10.14 to
                    ' 11.01, the cleared addresses are 10.14, 10.15, 11.00 and 11.01.
                    For i As Integer = 0 To Interval_ - 1
                        ' At most one of the two checks applies on a pass. If st already equals
                        ' et, neither moves it and the same address is cleared again.
                        If et.Addr > st.Addr Then
                            st.Add(1)
                        End If
                        If et.Addr < st.Addr Then
                            st.Dec(1)
                        End If
                        X(st.Addr) = False
                    Next
                End If

            Case Module1.Bit_Type.Y
                If Start Then
                    ' Same walk as the X case, clearing the Y area.
                    Y(st.Addr) = False
                    For i As Integer = 0 To Interval_ - 1
                        If et.Addr > st.Addr Then
                            st.Add(1)
                        End If
                        If et.Addr < st.Addr Then
                            st.Dec(1)
                        End If
                        Y(st.Addr) = False
                    Next
                End If
            Case Module1.Bit_Type.R
                If Start Then
                    ' Same walk over the R area, which is the default when Type is omitted.
                    R(st.Addr) = False
                    For i As Integer = 0 To Interval_ - 1
                        If et.Addr > st.Addr Then
                            st.Add(1)
                        End If
                        If et.Addr < st.Addr Then
                            st.Dec(1)
                        End If
                        R(st.Addr) = False
                    Next
                End If

            Case Module1.Bit_Type.HR
                If Start Then
                    ' Same walk over the HR area.
                    HR(st.Addr) = False
                    For i As Integer = 0 To Interval_ - 1
                        If et.Addr > st.Addr Then
                            st.Add(1)
                        End If
                        If et.Addr < st.Addr Then
                            st.Dec(1)
                        End If
                        HR(st.Addr) = False
                    Next
                End If

            Case Module1.Bit_Type.S
                If Start Then
                    ' Same walk over the S area.
                    S(st.Addr) = False
                    For i As Integer = 0 To Interval_ - 1
                        If et.Addr > st.Addr Then
                            st.Add(1)
                        End If
                        If et.Addr < st.Addr Then
                            st.Dec(1)
                        End If
                        S(st.Addr) = False
                    Next
                End If
            ' L and LW are empty cases. VB Select Case does not fall through, so they clear
            ' nothing and never reach the DT code.
            Case Module1.Bit_Type.L
            Case Module1.Bit_Type.LW
            Case Module1.Bit_Type.DT
                If Start Then
                    ' Clears bits of the DT_B bit view, walked the same way as in the X case.
                    DT_B(st.Addr) = False
                    For i As Integer = 0 To Interval_ - 1
                        If et.Addr > st.Addr Then
                            st.Add(1)
                        End If
                        If et.Addr < st.Addr Then
                            st.Dec(1)
                        End If
                        DT_B(st.Addr) = False
                    Next
                End If

            Case Module1.Bit_Type.T
                ' Timers are indexed by whole numbers, not bit addresses, so the count is
                ' recomputed from the CInt values. The loop clears Out from the lower number
                ' upward Interval_ times, so the higher number itself is left as it is. Start 3
                ' and End 6 clear T(3), T(4) and T(5), and equal numbers clear none.
                If CInt(End_Addr) > CInt(Start_Addr) Then
                    Interval_ = CInt(End_Addr) - CInt(Start_Addr)
                    If Start Then
                        For i As Integer = 0 To Interval_ - 1
                            T(Start_Addr + i).Out = False
                        Next
                    End If
                Else
                    ' Covers End below or equal to Start, counting up from End, so Start 6 and End
                    ' 3 also clear T(3) to T(5).
                    Interval_ = CInt(Start_Addr) - CInt(End_Addr)
                    If Start Then
                        For i As Integer = 0 To Interval_ - 1
                            T(End_Addr + i).Out = False
                        Next
                    End If

                End If
            Case Module1.Bit_Type.TS
                If Start Then
                    ' Clears the T_SV_Bit flags over the bit range, walked as in the X case.
                    T_SV_Bit(st.Addr) = False
                    For i As Integer = 0 To Interval_ - 1
                        If et.Addr > st.Addr Then
                            st.Add(1)
                        End If
                        If et.Addr < st.Addr Then
                            st.Dec(1)
                        End If
                        T_SV_Bit(st.Addr) = False
                    Next
                End If

            Case Module1.Bit_Type.TE
                If Start Then
                    ' Clears the T_EV_Bit flags over the bit range, walked as in the X case.
                    T_EV_Bit(st.Addr) = False
                    For i As Integer = 0 To Interval_ - 1
                        If et.Addr > st.Addr Then
                            st.Add(1)
                        End If
                        If et.Addr < st.Addr Then
                            st.Dec(1)
                        End If
                        T_EV_Bit(st.Addr) = False
                    Next
                End If

            ' TS1 is an empty case and clears nothing.
            Case Module1.Bit_Type.TS1
            Case Module1.Bit_Type.CT
                ' Counters follow the same whole-number rule as the T case: Start 3 and End 6
                ' clear C(3) to C(5), and the higher number is not cleared.
                If CInt(End_Addr) > CInt(Start_Addr) Then
                    Interval_ = CInt(End_Addr) - CInt(Start_Addr)
                    If Start Then
                        For i As Integer = 0 To Interval_ - 1
                            C(Start_Addr + i).Out = False
                        Next
                    End If
                Else
                    Interval_ = CInt(Start_Addr) - CInt(End_Addr)
                    If Start Then
                        For i As Integer = 0 To Interval_ - 1
                            C(End_Addr + i).Out = False
                        Next
                    End If
                End If


            Case Module1.Bit_Type.CS
                If Start Then
                    ' Clears the C_SV_Bit flags over the bit range, walked as in the X case.
                    C_SV_Bit(st.Addr) = False
                    For i As Integer = 0 To Interval_ - 1
                        If et.Addr > st.Addr Then
                            st.Add(1)
                        End If
                        If et.Addr < st.Addr Then
                            st.Dec(1)
                        End If
                        C_SV_Bit(st.Addr) = False
                    Next
                End If

            Case Module1.Bit_Type.CE
                If Start Then
                    ' Clears the C_EV_Bit flags over the bit range, walked as in the X case.
                    C_EV_Bit(st.Addr) = False
                    For i As Integer = 0 To Interval_ - 1
                        If et.Addr > st.Addr Then
                            st.Add(1)
                        End If
                        If et.Addr < st.Addr Then
                            st.Dec(1)
                        End If
                        C_EV_Bit(st.Addr) = False
                    Next
                End If

            ' Any other Type is ignored without an error.
            Case Else
        End Select

    End Sub

    '''--------------------------------------------------------------------------------
    ''' <summary> 分配信号移位 温度，湿度，SV，EV 中间值 </summary>
    ''' 
    ''' <param name="Start"> 移动 开始信号 </param>
    ''' <param name="State"> 数据 移动 状态信号 </param>
    ''' <param name="Start_Addr"> 移动 地址首位 </param>
    ''' <param name="End_Addr"> 移动地址末位 </param>
    ''' <param name="Type"> 地址区字母首位 默认R区 </param>
    ''' <remarks> 边沿 开始信号 持续数据信号 数据信号地址 目的数据信号地址 </remarks>
    '''--------------------------------------------------------------------------------
    Public Shared Sub SR(ByVal Start As Boolean, ByVal State As Boolean, ByVal Start_Addr As Double, ByVal End_Addr As Double, Optional ByVal Type As Module1.Bit_Type = Module1.Bit_Type.R)
        '判断PLC输出状态
        If PLCRun = False Then Exit Sub
        ' Shift register: on a pass with Start True, every bit in the range moves one step toward
        ' et, the value that was at et is overwritten by its neighbour, and State enters at st.
        ' Repeated calls with Start True shift once per call.
        Dim st As New BaseStructure.CHData(Start_Addr), et As New BaseStructure.CHData(End_Addr)
        ' The span in bit steps. The passes before the last do the moves, and the last pass
        ' (i = Interval_) writes State into st.Addr.
        Dim Interval_ As Integer = BaseStructure.CHData.Interval(st.Addr, et.Addr)
        ' The address n bit steps from et, carried across word boundaries (111.15 + 1 = 112.00).
        Dim Bit As Func(Of Integer, Double) = Function(n) BaseStructure.CHData.No_To_Addr(BaseStructure.CHData.Addr_To_No(et.Addr) + n)
        ' Only one area is shifted per call, chosen by Type. L, LW and TS1 are empty cases, and
        ' Case Else ignores all other types.
        Select Case Type
            Case Module1.Bit_Type.X
                ' When et is above st, the copies run from et back toward st so each bit is read
                ' before it is overwritten. For st = 10.00 and et = 10.03: 10.03 takes 10.02,
                ' 10.02 takes 10.01, 10.01 takes 10.00, then 10.00 gets State. When Interval_ is 0
                ' the single pass only writes State into st.
                If Start And Interval_ >= 0 Then
                    For i As Integer = 0 To Interval_
                        If i < Interval_ Then
                            If et.Addr > st.Addr Then
                                X(Bit(-i)) = X(Bit(-i - 1))
                            ElseIf et.Addr < st.Addr Then
                                ' When et is below st, the copies climb from et instead. For st =
                                ' 10.03 and et = 10.00: 10.00 takes 10.01, 10.01 takes 10.02,
                                ' 10.02 takes 10.03, then 10.03 gets State.
                                X(Bit(i)) = X(Bit(i + 1))
                            End If
                        Else
                            X(st.Addr) = State
                        End If
                    Next
                End If
            Case Module1.Bit_Type.Y
                ' Same shift as the X case on the Y area.
                If Start And Interval_ >= 0 Then
                    For i As Integer = 0 To Interval_
                        If i < Interval_ Then
                            If et.Addr > st.Addr Then
                                Y(Bit(-i)) = Y(Bit(-i - 1))
                            ElseIf et.Addr < st.Addr Then
                                Y(Bit(i)) = Y(Bit(i + 1))
                            End If
                        Else
                            Y(st.Addr) = State
                        End If
                    Next
                End If
            Case Module1.Bit_Type.R
                ' R and S require Interval_ > 0, so a one-address range is left unchanged. The
                ' other bit areas write State into it instead.
                If Start And Interval_ > 0 Then
                    For i As Integer = 0 To Interval_
                        If i < Interval_ Then
                            If et.Addr > st.Addr Then
                                R(Bit(-i)) = R(Bit(-i - 1))
                            ElseIf et.Addr < st.Addr Then
                                R(Bit(i)) = R(Bit(i + 1))
                            End If
                        Else
                            R(st.Addr) = State
                        End If
                    Next
                End If

            Case Module1.Bit_Type.HR
                ' Same shift as the X case on the HR area, including the one-address case.
                If Start And Interval_ >= 0 Then
                    For i As Integer = 0 To Interval_
                        If i < Interval_ Then
                            If et.Addr > st.Addr Then
                                HR(Bit(-i)) = HR(Bit(-i - 1))
                            ElseIf et.Addr < st.Addr Then
                                HR(Bit(i)) = HR(Bit(i + 1))
                            End If
                        Else
                            HR(st.Addr) = State
                        End If
                    Next
                End If
            Case Module1.Bit_Type.S
                ' Same strict > 0 test as the R case, on the S area.
                If Start And Interval_ > 0 Then
                    For i As Integer = 0 To Interval_
                        If i < Interval_ Then
                            If et.Addr > st.Addr Then
                                S(Bit(-i)) = S(Bit(-i - 1))
                            ElseIf et.Addr < st.Addr Then
                                S(Bit(i)) = S(Bit(i + 1))
                            End If
                        Else
                            S(st.Addr) = State
                        End If
                    Next
                End If
            ' L and LW are empty cases and shift nothing.
            Case Module1.Bit_Type.L
            Case Module1.Bit_Type.LW
            Case Module1.Bit_Type.DT
                ' Shifts the DT_B bit view the same way as the X case.
                If Start And Interval_ >= 0 Then
                    For i As Integer = 0 To Interval_
                        If i < Interval_ Then
                            If et.Addr > st.Addr Then
                                DT_B(Bit(-i)) = DT_B(Bit(-i - 1))
                            ElseIf et.Addr < st.Addr Then
                                DT_B(Bit(i)) = DT_B(Bit(i + 1))
                            End If
                        Else
                            DT_B(st.Addr) = State
                        End If
                    Next
                End If


            Case Module1.Bit_Type.T
                ' Timer Out flags are indexed by whole numbers, and the shift includes both ends.
                ' Start 2 and End 5 give: T(5) takes T(4), T(4) takes T(3), T(3) takes T(2), then
                ' T(2) gets State.
                If CInt(End_Addr) > CInt(Start_Addr) Then
                    Interval_ = CInt(End_Addr) - CInt(Start_Addr)
                    If Start And Interval_ >= 0 Then
                        For i As Integer = 0 To Interval_
                            If i < Interval_ Then
                                T(CInt(End_Addr) - i).Out = T(CInt(End_Addr) - i - 1).Out
                            Else
                                T(Start_Addr).Out = State
                            End If
                        Next
                    End If
                Else
                    ' Covers End below or equal to Start. Start 5 and End 2 give: T(2) takes T(3),
                    ' T(3) takes T(4), T(4) takes T(5), then T(5) gets State. Equal numbers run
                    ' one pass that only writes State into T(Start).
                    Interval_ = CInt(Start_Addr) - CInt(End_Addr)
                    If Start And Interval_ >= 0 Then
                        For i As Integer = 0 To Interval_
                            If i < Interval_ Then
                                T(CInt(End_Addr) + i).Out = T(CInt(End_Addr) + i + 1).Out
                            Else
                                T(Start_Addr).Out = State
                            End If
                        Next
                    End If
                End If
            Case Module1.Bit_Type.TS
                ' Shifts T_SV_Bit flags as in the X case.
                If Start And Interval_ >= 0 Then
                    For i As Integer = 0 To Interval_
                        If i < Interval_ Then
                            If et.Addr > st.Addr Then
                                T_SV_Bit(Bit(-i)) = T_SV_Bit(Bit(-i - 1))
                            ElseIf et.Addr < st.Addr Then
                                T_SV_Bit(Bit(i)) = T_SV_Bit(Bit(i + 1))
                            End If
                        Else
                            T_SV_Bit(st.Addr) = State
                        End If
                    Next
                End If

            Case Module1.Bit_Type.TE
                ' Shifts T_EV_Bit flags as in the X case.
                If Start And Interval_ >= 0 Then
                    For i As Integer = 0 To Interval_
                        If i < Interval_ Then
                            If et.Addr > st.Addr Then
                                T_EV_Bit(Bit(-i)) = T_EV_Bit(Bit(-i - 1))
                            ElseIf et.Addr < st.Addr Then
                                T_EV_Bit(Bit(i)) = T_EV_Bit(Bit(i + 1))
                            End If
                        Else
                            T_EV_Bit(st.Addr) = State
                        End If
                    Next
                End If

            ' TS1 is an empty case and shifts nothing.
            Case Module1.Bit_Type.TS1
            Case Module1.Bit_Type.CT
                ' Counters use the same whole-number shift as the T case, applied to C(...).Out
                ' with both ends included.
                If CInt(End_Addr) > CInt(Start_Addr) Then
                    Interval_ = CInt(End_Addr) - CInt(Start_Addr)
                    If Start And Interval_ >= 0 Then
                        For i As Integer = 0 To Interval_
                            If i < Interval_ Then
                                C(CInt(End_Addr) - i).Out = C(CInt(End_Addr) - i - 1).Out
                            Else
                                C(Start_Addr).Out = State
                            End If
                        Next
                    End If
                Else
                    Interval_ = CInt(Start_Addr) - CInt(End_Addr)
                    If Start And Interval_ >= 0 Then
                        For i As Integer = 0 To Interval_
                            If i < Interval_ Then
                                C(CInt(End_Addr) + i).Out = C(CInt(End_Addr) + i + 1).Out
                            Else
                                C(Start_Addr).Out = State
                            End If
                        Next
                    End If

                End If
            Case Module1.Bit_Type.CS
                ' Shifts C_SV_Bit flags as in the X case.
                If Start And Interval_ >= 0 Then
                    For i As Integer = 0 To Interval_
                        If i < Interval_ Then
                            If et.Addr > st.Addr Then
                                C_SV_Bit(Bit(-i)) = C_SV_Bit(Bit(-i - 1))
                            ElseIf et.Addr < st.Addr Then
                                C_SV_Bit(Bit(i)) = C_SV_Bit(Bit(i + 1))
                            End If
                        Else
                            C_SV_Bit(st.Addr) = State
                        End If
                    Next
                End If

            Case Module1.Bit_Type.CE
                ' Shifts C_EV_Bit flags as in the X case.
                If Start And Interval_ >= 0 Then
                    For i As Integer = 0 To Interval_
                        If i < Interval_ Then
                            If et.Addr > st.Addr Then
                                C_EV_Bit(Bit(-i)) = C_EV_Bit(Bit(-i - 1))
                            ElseIf et.Addr < st.Addr Then
                                C_EV_Bit(Bit(i)) = C_EV_Bit(Bit(i + 1))
                            End If
                        Else
                            C_EV_Bit(st.Addr) = State
                        End If
                    Next
                End If

            ' Any other Type is ignored.
            Case Else
        End Select

    End Sub

    '''--------------------------------------------------------------------------------
    ''' <summary> 分配信号 二进制字 移位 内部通用数据区 </summary>
    ''' 
    ''' <param name="Start"> 移动 开始信号 </param>
    ''' <param name="Data"> 移动 状态信号 </param>
    ''' <param name="Start_Addr"> 移动 地址首位 </param>
    ''' <param name="End_Addr"> 移动地址末位 </param>
    ''' <remarks> 边沿 开始信号 持续数据信号 数据信号地址 目的数据信号地址 </remarks> 
    '''--------------------------------------------------------------------------------
    Public Shared Sub DT_SR(ByVal Start As Boolean, ByVal Data As Short, ByVal Start_Addr As UShort, ByVal End_Addr As UShort)
        ' Word shift over DT registers by whole address. Existing words are copied through the U
        ' member, and Data enters at Start_Addr through the signed S member. Start 100 and End 103
        ' give: DT(103) takes DT(102), DT(102) takes DT(101), DT(101) takes DT(100), then
        ' DT(100).S = Data.
        If PLCRun = False Then Exit Sub '判断PLC输出状态
        ' The difference is taken in Integer before Math.Abs, so an End below Start gives a
        ' positive count rather than a UShort subtraction.
        Dim Interval_ As Integer = Math.Abs(CInt(End_Addr) - CInt(Start_Addr)), i As Integer
        ' Equal addresses give Interval_ 0, and then nothing is written, not even Data.
        If Start And Interval_ > 0 Then
            For i = 0 To Interval_
                If i < Interval_ Then
                    If End_Addr > Start_Addr Then
                        DT(End_Addr - i).U = DT(End_Addr - i - 1).U
                    End If
                    If End_Addr < Start_Addr Then
                        ' With End below Start the copies climb from End, so Start 103 and End 100
                        ' give DT(100) takes DT(101) and so on, and Data lands in DT(103).
                        DT(End_Addr + i).U = DT(End_Addr + i + 1).U
                    End If
                Else
                    DT(Start_Addr).S = Data
                End If
            Next
        End If
    End Sub

    'WORD 16BIT 位 二进制移位
    Public Shared Sub DT_SR(ByVal Start As Boolean, ByVal Data As UShort, ByVal Start_Addr As UShort, ByVal End_Addr As UShort)
        ' Same shift for an unsigned word. VB picks this overload when Data is a UShort and stores
        ' it through U.
        If PLCRun = False Then Exit Sub '判断PLC输出状态
        Dim Interval_ As Integer = Math.Abs(CInt(End_Addr) - CInt(Start_Addr)), i As Integer
        If Start And Interval_ > 0 Then
            For i = 0 To Interval_
                If i < Interval_ Then
                    If End_Addr > Start_Addr Then
                        DT(End_Addr - i).U = DT(End_Addr - i - 1).U
                    End If
                    If End_Addr < Start_Addr Then
                        DT(End_Addr + i).U = DT(End_Addr + i + 1).U
                    End If
                Else
                    DT(Start_Addr).U = Data
                End If
            Next
        End If
    End Sub


    '''--------------------------------------------------------------------------------
    ''' <summary> 比较信号 比较大小 小于 </summary>
    ''' 
    ''' <param name="p1"> 被比较数1 </param>
    ''' <param name="p2"> 被比较数2 </param>
    ''' <remarks> 信号响应 被比较数1 被比较数2 </remarks>
    '''--------------------------------------------------------------------------------
    Public Shared Function LT(ByVal p1 As UShort, ByVal p2 As UShort) As Boolean
        ' There is one overload per numeric type, so the caller's operand type chooses the
        ' comparison without mixing signed and unsigned values. Unlike the edge instructions,
        ' these comparisons ignore PLCRun.
        If p1 < p2 Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Shared Function LT(ByVal p1 As Short, ByVal p2 As Short) As Boolean
        If p1 < p2 Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Shared Function LT(ByVal p1 As UInteger, ByVal p2 As UInteger) As Boolean
        If p1 < p2 Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Shared Function LT(ByVal p1 As Integer, ByVal p2 As Integer) As Boolean
        If p1 < p2 Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' For Single, and for Double below, a NaN operand makes LT, LE, GT, GE and EQ all return
    ''' False.
    ''' </summary>
    Public Shared Function LT(ByVal p1 As Single, ByVal p2 As Single) As Boolean
        If p1 < p2 Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Shared Function LT(ByVal p1 As Double, ByVal p2 As Double) As Boolean
        If p1 < p2 Then
            Return True
        Else
            Return False
        End If
    End Function

    '''--------------------------------------------------------------------------------
    ''' <summary> 比较信号 比较大小 小于或等于 </summary>
    ''' 
    ''' <param name="p1"> 被比较数1 </param>
    ''' <param name="p2"> 被比较数2 </param>
    ''' <remarks>信号响应 被比较数1 被比较数2 </remarks>
    '''--------------------------------------------------------------------------------
    Public Shared Function LE(ByVal p1 As UShort, ByVal p2 As UShort) As Boolean
        ' LE is True for equal values: LE(5, 5) is True where LT(5, 5) is False.
        If p1 <= p2 Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Shared Function LE(ByVal p1 As Short, ByVal p2 As Short) As Boolean
        If p1 <= p2 Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Shared Function LE(ByVal p1 As UInteger, ByVal p2 As UInteger) As Boolean
        If p1 <= p2 Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Shared Function LE(ByVal p1 As Integer, ByVal p2 As Integer) As Boolean
        If p1 <= p2 Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Shared Function LE(ByVal p1 As Single, ByVal p2 As Single) As Boolean
        If p1 <= p2 Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Shared Function LE(ByVal p1 As Double, ByVal p2 As Double) As Boolean
        If p1 <= p2 Then
            Return True
        Else
            Return False
        End If
    End Function

    '''--------------------------------------------------------------------------------
    ''' <summary> 比较信号 比较大小 大于 </summary>
    ''' 
    ''' <param name="p1"> 被比较数1 </param>
    ''' <param name="p2"> 被比较数2 </param>
    ''' <remarks> 信号响应 被比较数1 被比较数2 </remarks>
    '''--------------------------------------------------------------------------------
    Public Shared Function GT(ByVal p1 As UShort, ByVal p2 As UShort) As Boolean
        ' GT(a, b) gives the same result as LT(b, a), NaN included.
        If p1 > p2 Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Shared Function GT(ByVal p1 As Short, ByVal p2 As Short) As Boolean
        If p1 > p2 Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Shared Function GT(ByVal p1 As UInteger, ByVal p2 As UInteger) As Boolean
        If p1 > p2 Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Shared Function GT(ByVal p1 As Integer, ByVal p2 As Integer) As Boolean
        If p1 > p2 Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Shared Function GT(ByVal p1 As Single, ByVal p2 As Single) As Boolean
        If p1 > p2 Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Shared Function GT(ByVal p1 As Double, ByVal p2 As Double) As Boolean
        If p1 > p2 Then
            Return True
        Else
            Return False
        End If
    End Function


    '''--------------------------------------------------------------------------------
    ''' <summary> 比较信号 比较大小 大于或等于 </summary>
    ''' 
    ''' <param name="p1"> 被比较数1 </param>
    ''' <param name="p2"> 被比较数2 </param>
    ''' <remarks> 信号响应 被比较数1 被比较数2 </remarks>
    '''--------------------------------------------------------------------------------
    Public Shared Function GE(ByVal p1 As UShort, ByVal p2 As UShort) As Boolean
        ' GE(a, b) gives the same result as LE(b, a). GE(5, 5) is True.
        If p1 >= p2 Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Shared Function GE(ByVal p1 As Short, ByVal p2 As Short) As Boolean
        If p1 >= p2 Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Shared Function GE(ByVal p1 As UInteger, ByVal p2 As UInteger) As Boolean
        If p1 >= p2 Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Shared Function GE(ByVal p1 As Integer, ByVal p2 As Integer) As Boolean
        If p1 >= p2 Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Shared Function GE(ByVal p1 As Single, ByVal p2 As Single) As Boolean
        If p1 >= p2 Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Shared Function GE(ByVal p1 As Double, ByVal p2 As Double) As Boolean
        If p1 >= p2 Then
            Return True
        Else
            Return False
        End If
    End Function

    '''--------------------------------------------------------------------------------
    ''' <summary> 比较信号 比较大小 等于 </summary>
    ''' 
    ''' <param name="p1"> 被比较数1 </param>
    ''' <param name="p2"> 被比较数2 </param>
    ''' <remarks> 信号响应 被比较数1 被比较数2 </remarks>
    '''--------------------------------------------------------------------------------
    Public Shared Function EQ(ByVal p1 As UShort, ByVal p2 As UShort) As Boolean
        ' EQ compares values of the same type only. Callers with mixed types must convert first to
        ' reach one of these overloads.
        If p1 = p2 Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Shared Function EQ(ByVal p1 As Short, ByVal p2 As Short) As Boolean
        If p1 = p2 Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Shared Function EQ(ByVal p1 As UInteger, ByVal p2 As UInteger) As Boolean
        If p1 = p2 Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Shared Function EQ(ByVal p1 As Integer, ByVal p2 As Integer) As Boolean
        If p1 = p2 Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Single and Double equality is exact, so values that differ only by rounding, such as 0.1 +
    ''' 0.2 and 0.3 as Double, compare unequal.
    ''' </summary>
    Public Shared Function EQ(ByVal p1 As Single, ByVal p2 As Single) As Boolean
        If p1 = p2 Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Shared Function EQ(ByVal p1 As Double, ByVal p2 As Double) As Boolean
        If p1 = p2 Then
            Return True
        Else
            Return False
        End If
    End Function

    '''--------------------------------------------------------------------------------
    ''' <summary> 比较信号 限幅比较函数</summary>
    ''' 
    ''' <param name="input">输入值</param>
    ''' <param name="min">低限</param>
    ''' <param name="max">上限</param>
    ''' <remarks> 信号响应 输入值 低限 上限 </remarks>
    '''--------------------------------------------------------------------------------
    Public Shared Function Limit(input As UShort, min As UShort, max As UShort) As UShort
        'Min Input Max
        If input < min Then
            ' Clamps input to the range from min to max by assigning to the function name. Min is
            ' tested first, so if min exceeds max, inputs below min return min and all others
            ' return max: with min 10 and max 5, input 7 gives 10 and input 12 gives 5.
            Limit = min
        ElseIf input > max Then
            ' In the normal case, min 0 and max 100 with input 150 return 100, and input 40
            ' returns 40 unchanged.
            Limit = max
        Else
            Limit = input
        End If
    End Function

    ''' <summary>
    ''' Signed version with the same order of tests: min -10 and max 10 with input -20 give -10, and
    ''' input 25 gives 10.
    ''' </summary>
    Public Shared Function Limit(input As Short, min As Short, max As Short) As Short
        'Min Input Max
        If input < min Then
            Limit = min
        ElseIf input > max Then
            Limit = max
        Else
            Limit = input
        End If
    End Function
End Class
End Namespace
