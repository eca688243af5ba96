Namespace GALVANO
Partial Public Class PLC

    ''' <summary>Writes an operation log entry for the program and raises LogRecord.</summary>
    Public Shared Sub AddLog(Log As String, Optional Program As Log_db.LogType = Log_db.LogType.Program0)
        SyncLock AddLogLock
            If Logdb IsNot Nothing Then Logdb.Add(Log, Program)
        End SyncLock
        RaiseEvent LogRecord(Log)
    End Sub

    ''' <summary>Byte offset in SaveBase of the word area of a bit type, or -1 for the timer, counter and axis types.</summary>
    Private Shared Function BitArea(Type As Bit_Type) As Integer
        Select Case Type
            Case Bit_Type.X : Return ResourceService.SaveBase.WX_No
            Case Bit_Type.Y : Return ResourceService.SaveBase.WY_No
            Case Bit_Type.R : Return ResourceService.SaveBase.WR_No
            Case Bit_Type.HR : Return ResourceService.SaveBase.WHR_No
            Case Bit_Type.S : Return ResourceService.SaveBase.WS_No
            Case Bit_Type.L : Return ResourceService.SaveBase.WL_No
            Case Bit_Type.DT : Return ResourceService.SaveBase.DT_No
            Case Bit_Type.LW : Return ResourceService.SaveBase.LW_No
            Case Else : Return -1
        End Select
    End Function

    ''' <summary>
    ''' The bit at a word.bit address (.1 = bit 10) of an area: X/Y/R/HR/S/L/DT/LW words, T and CT
    ''' outputs (Addr = number), TS/TS1/TE bits of a timer's SV/SV1/EV, CS/CE of a counter's SV/EV.
    ''' </summary>
    Public Shared Function GetBit(Addr As Double, Type As Bit_Type) As Boolean
        Dim A As Double = AddrCheck(Addr)
        Dim Word As Integer = CInt(Math.Floor(A + 0.000001)), Bit As Integer = CInt(Math.Round((A - Word) * 100))
        Dim Area As Integer = BitArea(Type)
        If Area >= 0 Then Return SaveBase.ReadBoolean(Area + Word * 2, CByte(Bit))
        Select Case Type
            Case Bit_Type.T : Return T(CInt(Addr)).Out
            Case Bit_Type.CT : Return C(CInt(Addr)).Out
            Case Bit_Type.TS : Return SaveBase.ReadBoolean(T(Word).Offset, CByte(Bit))
            Case Bit_Type.TS1 : Return SaveBase.ReadBoolean(T(Word).Offset + 2, CByte(Bit))
            Case Bit_Type.TE : Return SaveBase.ReadBoolean(T(Word).Offset + 4, CByte(Bit))
            Case Bit_Type.CS : Return SaveBase.ReadBoolean(C(Word).Offset, CByte(Bit))
            Case Bit_Type.CE : Return SaveBase.ReadBoolean(C(Word).Offset + 2, CByte(Bit))
        End Select
        Return False
    End Function

    Public Shared Sub SetBit(Addr As Double, Type As Bit_Type, Value As Boolean)
        Dim A As Double = AddrCheck(Addr)
        Dim Word As Integer = CInt(Math.Floor(A + 0.000001)), Bit As Integer = CInt(Math.Round((A - Word) * 100))
        Dim Area As Integer = BitArea(Type)
        If Area >= 0 Then SaveBase.Write(Area + Word * 2, CByte(Bit), Value) : Return
        Select Case Type
            Case Bit_Type.T : T(CInt(Addr)).Out = Value
            Case Bit_Type.CT : C(CInt(Addr)).Out = Value
            Case Bit_Type.TS : SaveBase.Write(T(Word).Offset, CByte(Bit), Value)
            Case Bit_Type.TS1 : SaveBase.Write(T(Word).Offset + 2, CByte(Bit), Value)
            Case Bit_Type.TE : SaveBase.Write(T(Word).Offset + 4, CByte(Bit), Value)
            Case Bit_Type.CS : SaveBase.Write(C(Word).Offset, CByte(Bit), Value)
            Case Bit_Type.CE : SaveBase.Write(C(Word).Offset + 2, CByte(Bit), Value)
        End Select
    End Sub

    ''' <summary>
    ''' Range check of a register address, the word counterpart of BitAddrChecked: the address when
    ''' it lies inside the area of Type, else 0. Axis and encoder types pass unchanged.
    ''' </summary>
    Public Shared Function DataAddrChecked(ByVal Addr As Integer, Type As Data_Type) As Integer
        Dim Length As Integer
        Select Case Type
            Case Data_Type.WX : Length = WX.Length
            Case Data_Type.WY : Length = WY.Length
            Case Data_Type.WR : Length = WR.Length
            Case Data_Type.WHR : Length = WHR.Length
            Case Data_Type.WS : Length = WS.Length
            Case Data_Type.WL : Length = WL.Length
            Case Data_Type.DT : Length = DT.Length
            Case Data_Type.LW : Length = LW.Length
            Case Data_Type.T_SV, Data_Type.T_SV1, Data_Type.T_EV : Length = T.Length
            Case Data_Type.C_SV, Data_Type.C_EV : Length = C.Length
            Case Data_Type.Max : Length = ResourceService.SaveBase.Max_Count
            Case Data_Type.Min : Length = ResourceService.SaveBase.Min_Count
            Case Else : Return Addr
        End Select
        Return If(Addr >= 0 AndAlso Addr < Length, Addr, 0)
    End Function

    ''' <summary>The card ID of the user with this login name, or the name when the user has none.</summary>
    Public Shared Function FindUserCardID(LoginName As String) As String
        Dim Rows As List(Of User_row) = User_db.Find(LoginName)
        If Rows.Count > 0 AndAlso Not String.IsNullOrEmpty(Rows(0).CardID) Then Return Rows(0).CardID
        Return LoginName
    End Function

    ''' <summary>
    ''' Points the register arrays (WX..LW) at their areas of the shared block and creates the
    ''' timers and counters. Needs SaveBase.
    ''' </summary>
    Friend Shared Sub InitRegisters()
        For i As Integer = 0 To WX.Length - 1 : WX(i) = New BaseStructure.Bit16_(ResourceService.SaveBase.WX_No, i) : Next
        For i As Integer = 0 To WY.Length - 1 : WY(i) = New BaseStructure.Bit16_(ResourceService.SaveBase.WY_No, i) : Next
        For i As Integer = 0 To WR.Length - 1 : WR(i) = New BaseStructure.Bit16_(ResourceService.SaveBase.WR_No, i) : Next
        For i As Integer = 0 To WHR.Length - 1 : WHR(i) = New BaseStructure.Bit16_(ResourceService.SaveBase.WHR_No, i) : Next
        For i As Integer = 0 To WS.Length - 1 : WS(i) = New BaseStructure.Bit16_(ResourceService.SaveBase.WS_No, i) : Next
        For i As Integer = 0 To WL.Length - 1 : WL(i) = New BaseStructure.Bit16_(ResourceService.SaveBase.WL_No, i) : Next
        For i As Integer = 0 To DT.Length - 1 : DT(i) = New BaseStructure.Bit16_(ResourceService.SaveBase.DT_No, i) : Next
        For i As Integer = 0 To LW.Length - 1 : LW(i) = New BaseStructure.Bit16_(ResourceService.SaveBase.LW_No, i) : Next
        For i As Integer = 0 To T.Length - 1 : T(i) = New BaseStructure.Time(i) : Next
        For i As Integer = 0 To C.Length - 1 : C(i) = New BaseStructure.Counter(i) : Next
    End Sub
End Class

''' <summary>
''' A per-program flag (index = program number) kept in the program's block of R: Manual R901.05,
''' Auto R901.06 (手动选择/自动选择), ALM_Flag R901.00 (报警), Wait R901.13, DoorClose R901.14, plus 10 words per program.
''' </summary>
Public Class BitOtherClass
    Public Enum TypeEnum
        Manual
        Auto
        Wait
        ALM_Flag
        DoorClose
    End Enum
    Public ReadOnly Type As TypeEnum
    Sub New(Type As TypeEnum)
        Me.Type = Type
    End Sub
    Default Public Property Item(n As Integer) As Boolean
        Get
            Return PLC.R(Addr(n))
        End Get
        Set(value As Boolean)
            PLC.R(Addr(n)) = value
        End Set
    End Property
    Private Function Addr(n As Integer) As Double
        Return {901.05, 901.06, 901.13, 901, 901.14}(Type) + n * 10
    End Function
End Class
End Namespace
