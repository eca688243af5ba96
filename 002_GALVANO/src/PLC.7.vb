' Validates PLC addresses against the size of each memory area, and reads and writes typed values
' in those areas by area and field kind. BitAddrChecked is a range gate: it either passes an
' address through or returns 0, so its result never goes past the target area's size plus a small
' allowance. GetValue and SetValue are mirror dispatchers that share the static arrays WX, WY, WR,
' WHR, WS, WL, DT, LW, T and C, the persistent SaveBase store and the motion card. For integer
' fields, both methods convert between engineering units and stored counts by a power of ten. A
' value written by SetValue reads back unchanged through GetValue only if both calls use the same
' Data_Type, DT_Type, Addr and DecimalPlaces.
Namespace GALVANO
Partial Public Class PLC
    ''' <summary>
    ''' Gets a bit address for the area named by Type, or 0 when the address is outside that area.
    ''' Most cases compare AddrCheck(value) with the area's Length plus 0.15 and return that same
    ''' AddrCheck result. AddrCheck is evaluated twice, once to test and once to return, so it must
    ''' give the same answer each time it gets the same input. A returned 0 can mean a rejected
    ''' address or a real address 0, and the caller cannot tell these apart from the result alone.
    ''' </summary>
    Public Shared Function BitAddrChecked(ByVal value As Double, Type As Bit_Type) As Double
        Select Case Type
            Case Bit_Type.X
                ' Worked bound: with WX.Length = 20, a checked address of 20.1 passes because 20.1
                ' <= 20.15, and it is returned. A checked address of 20.2 fails and gives 0. The
                ' comparison is inclusive, so the allowance over Length is exactly 0.15.
                If AddrCheck(value) <= WX.Length + 0.15 Then
                    Return AddrCheck(value)
                Else
                    Return 0
                End If
            Case Bit_Type.Y
                If AddrCheck(value) <= WY.Length + 0.15 Then
                    Return AddrCheck(value)
                Else
                    Return 0
                End If
            Case Bit_Type.R
                If AddrCheck(value) <= WR.Length + 0.15 Then
                    Return AddrCheck(value)
                Else
                    Return 0
                End If
            Case Bit_Type.HR
                If AddrCheck(value) <= WHR.Length + 0.15 Then
                    Return AddrCheck(value)
                Else
                    Return 0
                End If
            Case Bit_Type.S
                If AddrCheck(value) <= WS.Length + 0.15 Then
                    Return AddrCheck(value)
                Else
                    Return 0
                End If
            ' DT is bounded by its own array length with the same 0.15 allowance. This keeps the
            ' DT bit check consistent with the DT reads and writes in GetValue and SetValue.
            Case Bit_Type.DT
                If AddrCheck(value) <= DT.Length + 0.15 Then
                    Return AddrCheck(value)
                Else
                    Return 0
                End If
            ' Unlike the word areas, T is checked on the raw value with no AddrCheck and a strict
            ' less-than. Any value from 0 up to T.Length minus something is returned unchanged,
            ' and T.Length itself already gives 0.
            Case Bit_Type.T
                If value < T.Length Then
                    Return value
                Else
                    Return 0
                End If
            ' TS and TS1 share one bound and are checked against the same T.Length as the T case.
            ' Here they go through AddrCheck with the 0.15 allowance instead of the strict raw
            ' test.
            Case Bit_Type.TS, Bit_Type.TS1
                If AddrCheck(value) <= T.Length + 0.15 Then
                    Return AddrCheck(value)
                Else
                    Return 0
                End If
            ' TE uses the same T-based bound as TS, so one address can be valid for TS and TE but
            ' rejected for T when it reaches T.Length.
            Case Bit_Type.TE
                If AddrCheck(value) <= T.Length + 0.15 Then
                    Return AddrCheck(value)
                Else
                    Return 0
                End If
            ' CT mirrors the T case for C: the raw value is compared strictly against C.Length and
            ' returned without AddrCheck.
            Case Bit_Type.CT
                If value < C.Length Then
                    Return value
                Else
                    Return 0
                End If
            ' CS and CE, in the next case, both use C.Length with the 0.15 allowance. They accept
            ' slightly larger values than CT does.
            Case Bit_Type.CS
                If AddrCheck(value) <= C.Length + 0.15 Then
                    Return AddrCheck(value)
                Else
                    Return 0
                End If
            Case Bit_Type.CE
                If AddrCheck(value) <= C.Length + 0.15 Then
                    Return AddrCheck(value)
                Else
                    Return 0
                End If
            ' L is bounded by the WL array rather than by an array named after the case. Resizing
            ' WL therefore changes which L addresses pass.
            Case Bit_Type.L
                If AddrCheck(value) <= WL.Length + 0.15 Then
                    Return AddrCheck(value)
                Else
                    Return 0
                End If
            ' LW is bounded by the LW array itself, which is also the array that GetValue and
            ' SetValue use for Data_Type.LW.
            Case Bit_Type.LW
                If AddrCheck(value) <= LW.Length + 0.15 Then
                    Return AddrCheck(value)
                Else
                    Return 0
                End If
            ' Any Bit_Type not listed above gets AddrCheck(value) with no range check at all. A
            ' newly added type is therefore unbounded until it is given its own case.
            Case Else
                Return AddrCheck(value)
        End Select
    End Function
    ''' <summary>
    ''' Reads one value and returns it as a Double. Type picks the storage area or source, and
    ''' DTType picks the field read from an area entry. Addr is the entry index, and DecimalPlaces
    ''' sets the implied decimal scaling. An unknown DTType for a word area or an unknown Type
    ''' throws, so callers get an exception rather than a default value.
    ''' </summary>
    Friend Shared Function GetValue(ByVal Type As Data_Type, ByVal DTType As DT_Type, ByVal Addr As UInt16, ByVal DecimalPlaces As UInt16) As Double
        ' The eight word areas share one pattern. Integer fields are divided by 10 ^ DecimalPlaces
        ' and the result goes to FormatDbl with the same place count. The F and DF fields are
        ' returned as stored.
        Select Case Type
            Case Data_Type.WX
                Select Case DTType
                    ' Worked example: if WX(Addr).U holds 1234 and DecimalPlaces is 2, the divisor
                    ' is 10 ^ 2 = 100, so 12.34 goes to FormatDbl. With DecimalPlaces = 0 the
                    ' divisor is 1 and the stored count passes through unscaled.
                    Case DT_Type.U
                        Return FormatDbl(WX(Addr).U / (10 ^ DecimalPlaces), DecimalPlaces)
                    Case DT_Type.S
                        Return FormatDbl(WX(Addr).S / (10 ^ DecimalPlaces), DecimalPlaces)
                    Case DT_Type.D
                        Return FormatDbl(WX(Addr).D / (10 ^ DecimalPlaces), DecimalPlaces)
                    Case DT_Type.L
                        Return FormatDbl(WX(Addr).L / (10 ^ DecimalPlaces), DecimalPlaces)
                    Case DT_Type.ULng
                        Return FormatDbl(WX(Addr).ULng / (10 ^ DecimalPlaces), DecimalPlaces)
                    Case DT_Type.Lng
                        Return FormatDbl(WX(Addr).Lng / (10 ^ DecimalPlaces), DecimalPlaces)
                    ' F and DF skip both the division and FormatDbl, so DecimalPlaces has no
                    ' effect on these two kinds in any area.
                    Case DT_Type.F
                        Return WX(Addr).F
                    Case DT_Type.DF
                        Return WX(Addr).DF
                    ' The message reads "data format error". It is raised for a DT_Type that has
                    ' no case here, and it stops the read instead of returning a value.
                    Case Else
                        Throw New Exception("数据格式错误！")
                End Select
            Case Data_Type.WY
                Select Case DTType
                    Case DT_Type.U
                        Return FormatDbl(WY(Addr).U / (10 ^ DecimalPlaces), DecimalPlaces)
                    Case DT_Type.S
                        Return FormatDbl(WY(Addr).S / (10 ^ DecimalPlaces), DecimalPlaces)
                    Case DT_Type.D
                        Return FormatDbl(WY(Addr).D / (10 ^ DecimalPlaces), DecimalPlaces)
                    Case DT_Type.L
                        Return FormatDbl(WY(Addr).L / (10 ^ DecimalPlaces), DecimalPlaces)
                    Case DT_Type.ULng
                        Return FormatDbl(WY(Addr).ULng / (10 ^ DecimalPlaces), DecimalPlaces)
                    Case DT_Type.Lng
                        Return FormatDbl(WY(Addr).Lng / (10 ^ DecimalPlaces), DecimalPlaces)
                    Case DT_Type.F
                        Return WY(Addr).F
                    Case DT_Type.DF
                        Return WY(Addr).DF
                    Case Else
                        Throw New Exception("数据格式错误！")
                End Select
            Case Data_Type.WR
                Select Case DTType
                    Case DT_Type.U
                        Return FormatDbl(WR(Addr).U / (10 ^ DecimalPlaces), DecimalPlaces)
                    Case DT_Type.S
                        Return FormatDbl(WR(Addr).S / (10 ^ DecimalPlaces), DecimalPlaces)
                    Case DT_Type.D
                        Return FormatDbl(WR(Addr).D / (10 ^ DecimalPlaces), DecimalPlaces)
                    Case DT_Type.L
                        Return FormatDbl(WR(Addr).L / (10 ^ DecimalPlaces), DecimalPlaces)
                    Case DT_Type.ULng
                        Return FormatDbl(WR(Addr).ULng / (10 ^ DecimalPlaces), DecimalPlaces)
                    Case DT_Type.Lng
                        Return FormatDbl(WR(Addr).Lng / (10 ^ DecimalPlaces), DecimalPlaces)
                    Case DT_Type.F
                        Return WR(Addr).F
                    Case DT_Type.DF
                        Return WR(Addr).DF
                    Case Else
                        Throw New Exception("数据格式错误！")
                End Select
            Case Data_Type.WHR
                Select Case DTType
                    Case DT_Type.U
                        Return FormatDbl(WHR(Addr).U / (10 ^ DecimalPlaces), DecimalPlaces)
                    Case DT_Type.S
                        Return FormatDbl(WHR(Addr).S / (10 ^ DecimalPlaces), DecimalPlaces)
                    Case DT_Type.D
                        Return FormatDbl(WHR(Addr).D / (10 ^ DecimalPlaces), DecimalPlaces)
                    Case DT_Type.L
                        Return FormatDbl(WHR(Addr).L / (10 ^ DecimalPlaces), DecimalPlaces)
                    Case DT_Type.ULng
                        Return FormatDbl(WHR(Addr).ULng / (10 ^ DecimalPlaces), DecimalPlaces)
                    Case DT_Type.Lng
                        Return FormatDbl(WHR(Addr).Lng / (10 ^ DecimalPlaces), DecimalPlaces)
                    Case DT_Type.F
                        Return WHR(Addr).F
                    Case DT_Type.DF
                        Return WHR(Addr).DF
                    Case Else
                        Throw New Exception("数据格式错误！")
                End Select
            Case Data_Type.WS
                Select Case DTType
                    Case DT_Type.U
                        Return FormatDbl(WS(Addr).U / (10 ^ DecimalPlaces), DecimalPlaces)
                    Case DT_Type.S
                        Return FormatDbl(WS(Addr).S / (10 ^ DecimalPlaces), DecimalPlaces)
                    Case DT_Type.D
                        Return FormatDbl(WS(Addr).D / (10 ^ DecimalPlaces), DecimalPlaces)
                    Case DT_Type.L
                        Return FormatDbl(WS(Addr).L / (10 ^ DecimalPlaces), DecimalPlaces)
                    Case DT_Type.ULng
                        Return FormatDbl(WS(Addr).ULng / (10 ^ DecimalPlaces), DecimalPlaces)
                    Case DT_Type.Lng
                        Return FormatDbl(WS(Addr).Lng / (10 ^ DecimalPlaces), DecimalPlaces)
                    Case DT_Type.F
                        Return WS(Addr).F
                    Case DT_Type.DF
                        Return WS(Addr).DF
                    Case Else
                        Throw New Exception("数据格式错误！")
                End Select
            Case Data_Type.WL
                Select Case DTType
                    Case DT_Type.U
                        Return FormatDbl(WL(Addr).U / (10 ^ DecimalPlaces), DecimalPlaces)
                    Case DT_Type.S
                        Return FormatDbl(WL(Addr).S / (10 ^ DecimalPlaces), DecimalPlaces)
                    Case DT_Type.D
                        Return FormatDbl(WL(Addr).D / (10 ^ DecimalPlaces), DecimalPlaces)
                    Case DT_Type.L
                        Return FormatDbl(WL(Addr).L / (10 ^ DecimalPlaces), DecimalPlaces)
                    Case DT_Type.ULng
                        Return FormatDbl(WL(Addr).ULng / (10 ^ DecimalPlaces), DecimalPlaces)
                    Case DT_Type.Lng
                        Return FormatDbl(WL(Addr).Lng / (10 ^ DecimalPlaces), DecimalPlaces)
                    Case DT_Type.F
                        Return WL(Addr).F
                    Case DT_Type.DF
                        Return WL(Addr).DF
                    Case Else
                        Throw New Exception("数据格式错误！")
                End Select
            ' DT reads follow the same scaling. For example, DT(Addr).S = -50 with DecimalPlaces =
            ' 1 gives -50 / 10 = -5 before FormatDbl.
            Case Data_Type.DT
                Select Case DTType
                    Case DT_Type.U
                        Return FormatDbl(DT(Addr).U / (10 ^ DecimalPlaces), DecimalPlaces)
                    Case DT_Type.S
                        Return FormatDbl(DT(Addr).S / (10 ^ DecimalPlaces), DecimalPlaces)
                    Case DT_Type.D
                        Return FormatDbl(DT(Addr).D / (10 ^ DecimalPlaces), DecimalPlaces)
                    Case DT_Type.L
                        Return FormatDbl(DT(Addr).L / (10 ^ DecimalPlaces), DecimalPlaces)
                    Case DT_Type.ULng
                        Return FormatDbl(DT(Addr).ULng / (10 ^ DecimalPlaces), DecimalPlaces)
                    Case DT_Type.Lng
                        Return FormatDbl(DT(Addr).Lng / (10 ^ DecimalPlaces), DecimalPlaces)
                    Case DT_Type.F
                        Return DT(Addr).F
                    Case DT_Type.DF
                        Return DT(Addr).DF
                    Case Else
                        Throw New Exception("数据格式错误！")
                End Select
            Case Data_Type.LW
                Select Case DTType
                    Case DT_Type.U
                        Return FormatDbl(LW(Addr).U / (10 ^ DecimalPlaces), DecimalPlaces)
                    Case DT_Type.S
                        Return FormatDbl(LW(Addr).S / (10 ^ DecimalPlaces), DecimalPlaces)
                    Case DT_Type.D
                        Return FormatDbl(LW(Addr).D / (10 ^ DecimalPlaces), DecimalPlaces)
                    Case DT_Type.L
                        Return FormatDbl(LW(Addr).L / (10 ^ DecimalPlaces), DecimalPlaces)
                    Case DT_Type.ULng
                        Return FormatDbl(LW(Addr).ULng / (10 ^ DecimalPlaces), DecimalPlaces)
                    Case DT_Type.Lng
                        Return FormatDbl(LW(Addr).Lng / (10 ^ DecimalPlaces), DecimalPlaces)
                    Case DT_Type.F
                        Return LW(Addr).F
                    Case DT_Type.DF
                        Return LW(Addr).DF
                    Case Else
                        Throw New Exception("数据格式错误！")
                End Select
            ' The T and C entries expose single fields, so DTType is ignored for these five cases.
            ' Every one of them is scaled by 10 ^ DecimalPlaces and then passed through FormatDbl.
            Case Data_Type.T_SV
                Return FormatDbl(T(Addr).SV / (10 ^ DecimalPlaces), DecimalPlaces)
            Case Data_Type.T_SV1
                Return FormatDbl(T(Addr).SV1 / (10 ^ DecimalPlaces), DecimalPlaces)
            Case Data_Type.T_EV
                Return FormatDbl(T(Addr).EV / (10 ^ DecimalPlaces), DecimalPlaces)
            ' C_SV and C_EV, in the next case, read the matching fields of C(Addr). They use the
            ' same divide-then-format path as the T cases above.
            Case Data_Type.C_SV
                Return FormatDbl(C(Addr).SV / (10 ^ DecimalPlaces), DecimalPlaces)
            Case Data_Type.C_EV
                Return FormatDbl(C(Addr).EV / (10 ^ DecimalPlaces), DecimalPlaces)
            ' Max values are Doubles in SaveBase laid out 8 bytes apart from the base Max_No. For
            ' Addr = 3 the read offset is Max_No + 24. DecimalPlaces is not applied to Max or Min.
            Case Data_Type.Max
                Return SaveBase.ReadDouble(ResourceService.SaveBase.Max_No + (CInt(Addr) * 8))
            ' Min uses the same 8-byte stride from its own base Min_No. For Addr = 0 the value is
            ' read at Min_No itself.
            Case Data_Type.Min
                Return SaveBase.ReadDouble(ResourceService.SaveBase.Min_No + (CInt(Addr) * 8))
            ' The three axis cases read straight from the motion card object. Here Addr selects
            ' the axis, and neither scaling nor formatting is applied.
            Case Data_Type.Axis_Current_Speed
                Return Wmx_ControlerBase.Card.Axis(Addr).Current_Speed
            Case Data_Type.Axis_Position
                Return Wmx_ControlerBase.Card.Axis(Addr).Position
            Case Data_Type.Axis_Encoder
                Return Wmx_ControlerBase.Card.Axis(Addr).ActualPos
            ' EncoderPos always reads element 1 of the encoder's Position. SetValue writes that
            ' same element.
            Case Data_Type.EncoderPos
                Return Wmx_ControlerBase.Card.Encoder(Addr).Position(1)
            ' The message reads "data type error". It is raised for any Data_Type without a case
            ' here.
            Case Else
                Throw New Exception("数据类型错误！")
        End Select
    End Function
    ''' <summary>
    ''' Writes value into the location GetValue would read for the same Type, DTType, Addr and
    ''' DecimalPlaces. Integer fields receive value times 10 ^ DecimalPlaces, so a later GetValue
    ''' with the same places divides it back. Unlike GetValue, this method has no Case Else at
    ''' either level. An unlisted Type or DTType writes nothing and raises no error.
    ''' </summary>
    Friend Shared Sub SetValue(ByVal Type As Data_Type, ByVal DTType As DT_Type, ByVal Addr As UInt16, ByVal DecimalPlaces As UInt16, ByVal value As Double)
        Select Case Type
            Case Data_Type.WX
                Select Case DTType
                    ' Worked example: value 12.34 with DecimalPlaces = 2 is multiplied by 100, so
                    ' about 1234 is assigned to WX(Addr).U. Any conversion to the field's own type
                    ' happens in that assignment, which can affect fractional or out-of-range
                    ' products.
                    Case DT_Type.U
                        WX(Addr).U = value * (10 ^ DecimalPlaces)
                    Case DT_Type.S
                        WX(Addr).S = value * (10 ^ DecimalPlaces)
                    Case DT_Type.D
                        WX(Addr).D = value * (10 ^ DecimalPlaces)
                    Case DT_Type.L
                        WX(Addr).L = value * (10 ^ DecimalPlaces)
                    Case DT_Type.ULng
                        WX(Addr).ULng = value * (10 ^ DecimalPlaces)
                    Case DT_Type.Lng
                        WX(Addr).Lng = value * (10 ^ DecimalPlaces)
                    ' F and DF take value unscaled, matching GetValue, which also returns these
                    ' two fields without division.
                    Case DT_Type.F
                        WX(Addr).F = value
                    Case DT_Type.DF
                        WX(Addr).DF = value
                End Select
            Case Data_Type.WY
                Select Case DTType
                    Case DT_Type.U
                        WY(Addr).U = value * (10 ^ DecimalPlaces)
                    Case DT_Type.S
                        WY(Addr).S = value * (10 ^ DecimalPlaces)
                    Case DT_Type.D
                        WY(Addr).D = value * (10 ^ DecimalPlaces)
                    Case DT_Type.L
                        WY(Addr).L = value * (10 ^ DecimalPlaces)
                    Case DT_Type.ULng
                        WY(Addr).ULng = value * (10 ^ DecimalPlaces)
                    Case DT_Type.Lng
                        WY(Addr).Lng = value * (10 ^ DecimalPlaces)
                    Case DT_Type.F
                        WY(Addr).F = value
                    Case DT_Type.DF
                        WY(Addr).DF = value
                End Select
            Case Data_Type.WR
                Select Case DTType
                    Case DT_Type.U
                        WR(Addr).U = value * (10 ^ DecimalPlaces)
                    Case DT_Type.S
                        WR(Addr).S = value * (10 ^ DecimalPlaces)
                    Case DT_Type.D
                        WR(Addr).D = value * (10 ^ DecimalPlaces)
                    Case DT_Type.L
                        WR(Addr).L = value * (10 ^ DecimalPlaces)
                    Case DT_Type.ULng
                        WR(Addr).ULng = value * (10 ^ DecimalPlaces)
                    Case DT_Type.Lng
                        WR(Addr).Lng = value * (10 ^ DecimalPlaces)
                    Case DT_Type.F
                        WR(Addr).F = value
                    Case DT_Type.DF
                        WR(Addr).DF = value
                End Select
            Case Data_Type.WHR
                Select Case DTType
                    Case DT_Type.U
                        WHR(Addr).U = value * (10 ^ DecimalPlaces)
                    Case DT_Type.S
                        WHR(Addr).S = value * (10 ^ DecimalPlaces)
                    Case DT_Type.D
                        WHR(Addr).D = value * (10 ^ DecimalPlaces)
                    Case DT_Type.L
                        WHR(Addr).L = value * (10 ^ DecimalPlaces)
                    Case DT_Type.ULng
                        WHR(Addr).ULng = value * (10 ^ DecimalPlaces)
                    Case DT_Type.Lng
                        WHR(Addr).Lng = value * (10 ^ DecimalPlaces)
                    Case DT_Type.F
                        WHR(Addr).F = value
                    Case DT_Type.DF
                        WHR(Addr).DF = value
                End Select
            Case Data_Type.WS
                Select Case DTType
                    Case DT_Type.U
                        WS(Addr).U = value * (10 ^ DecimalPlaces)
                    Case DT_Type.S
                        WS(Addr).S = value * (10 ^ DecimalPlaces)
                    Case DT_Type.D
                        WS(Addr).D = value * (10 ^ DecimalPlaces)
                    Case DT_Type.L
                        WS(Addr).L = value * (10 ^ DecimalPlaces)
                    Case DT_Type.ULng
                        WS(Addr).ULng = value * (10 ^ DecimalPlaces)
                    Case DT_Type.Lng
                        WS(Addr).Lng = value * (10 ^ DecimalPlaces)
                    Case DT_Type.F
                        WS(Addr).F = value
                    Case DT_Type.DF
                        WS(Addr).DF = value
                End Select
            Case Data_Type.WL
                Select Case DTType
                    Case DT_Type.U
                        WL(Addr).U = value * (10 ^ DecimalPlaces)
                    Case DT_Type.S
                        WL(Addr).S = value * (10 ^ DecimalPlaces)
                    Case DT_Type.D
                        WL(Addr).D = value * (10 ^ DecimalPlaces)
                    Case DT_Type.L
                        WL(Addr).L = value * (10 ^ DecimalPlaces)
                    Case DT_Type.ULng
                        WL(Addr).ULng = value * (10 ^ DecimalPlaces)
                    Case DT_Type.Lng
                        WL(Addr).Lng = value * (10 ^ DecimalPlaces)
                    Case DT_Type.F
                        WL(Addr).F = value
                    Case DT_Type.DF
                        WL(Addr).DF = value
                End Select
            ' DT writes scale the same way. A later GetValue with the same DTType and
            ' DecimalPlaces returns the engineering value again.
            Case Data_Type.DT
                Select Case DTType
                    Case DT_Type.U
                        DT(Addr).U = value * (10 ^ DecimalPlaces)
                    Case DT_Type.S
                        DT(Addr).S = value * (10 ^ DecimalPlaces)
                    Case DT_Type.D
                        DT(Addr).D = value * (10 ^ DecimalPlaces)
                    Case DT_Type.L
                        DT(Addr).L = value * (10 ^ DecimalPlaces)
                    Case DT_Type.ULng
                        DT(Addr).ULng = value * (10 ^ DecimalPlaces)
                    Case DT_Type.Lng
                        DT(Addr).Lng = value * (10 ^ DecimalPlaces)
                    Case DT_Type.F
                        DT(Addr).F = value
                    Case DT_Type.DF
                        DT(Addr).DF = value
                End Select
            Case Data_Type.LW
                Select Case DTType
                    Case DT_Type.U
                        LW(Addr).U = value * (10 ^ DecimalPlaces)
                    Case DT_Type.S
                        LW(Addr).S = value * (10 ^ DecimalPlaces)
                    Case DT_Type.D
                        LW(Addr).D = value * (10 ^ DecimalPlaces)
                    Case DT_Type.L
                        LW(Addr).L = value * (10 ^ DecimalPlaces)
                    Case DT_Type.ULng
                        LW(Addr).ULng = value * (10 ^ DecimalPlaces)
                    Case DT_Type.Lng
                        LW(Addr).Lng = value * (10 ^ DecimalPlaces)
                    Case DT_Type.F
                        LW(Addr).F = value
                    Case DT_Type.DF
                        LW(Addr).DF = value
                End Select
            ' T and C fields are written scaled by 10 ^ DecimalPlaces with DTType ignored, the
            ' inverse of the matching GetValue cases.
            Case Data_Type.T_SV
                T(Addr).SV = value * (10 ^ DecimalPlaces)
            Case Data_Type.T_SV1
                T(Addr).SV1 = value * (10 ^ DecimalPlaces)
            Case Data_Type.T_EV
                T(Addr).EV = value * (10 ^ DecimalPlaces)
            Case Data_Type.C_SV
                C(Addr).SV = value * (10 ^ DecimalPlaces)
            Case Data_Type.C_EV
                C(Addr).EV = value * (10 ^ DecimalPlaces)
            ' Max is written as a Double at Max_No + Addr * 8, the same offset GetValue reads. No
            ' DecimalPlaces scaling is applied, so the round trip is exact.
            Case Data_Type.Max
                SaveBase.Write(ResourceService.SaveBase.Max_No + (CInt(Addr) * 8), value)
            ' Min is written at Min_No + Addr * 8, matching the offset GetValue uses for
            ' Data_Type.Min.
            Case Data_Type.Min
                SaveBase.Write(ResourceService.SaveBase.Min_No + (CInt(Addr) * 8), value)
            ' Only ActualPos is assigned for Axis_Encoder. This is the same property GetValue
            ' returns for that type.
            Case Data_Type.Axis_Encoder
                Wmx_ControlerBase.Card.Axis(Addr).ActualPos = value
            ' Axis_Position is matched but assigns nothing, so through this method the position
            ' can be read but not set. Axis_Current_Speed has no case at all and is likewise
            ' read-only here.
            Case Data_Type.Axis_Position
            ' EncoderPos writes element 1 of Position, which is the element GetValue reads back.
            Case Data_Type.EncoderPos
                Wmx_ControlerBase.Card.Encoder(Addr).Position(1) = value
        End Select
    End Sub
End Class
End Namespace
