' Maps a numeric address onto the controller's stored values so that other code can read and write
' them through one generic indexer. WordClass fixes two selectors when it is built: one picks the
' storage area, and the other picks how a word there is interpreted. Each call to its default
' property then dispatches on those selectors. The value is read from or written to the PLC word
' areas, the timers and counters, the persisted Max/Min tables in PLC.SaveBase, or the axis and
' encoder values of Wmx_ControlerBase.Card. BoolClass does the same for one bit, fixed by its
' address and bit type, and raises DataUpdate after each write that changes that bit.
Namespace GALVANO
''' <summary>
''' A lightweight view over one area and format. Instances hold no data of their own, so two
''' instances with the same selectors see the same underlying values.
''' </summary>
Public Class WordClass
    ''' <summary>
    ''' Selects which area Item reads and writes. It is ReadOnly, so a caller that needs another
    ''' area must build another instance.
    ''' </summary>
    Public ReadOnly Type As Module1.Data_Type
    ''' <summary>
    ''' Only the eight word areas (WX, WY, WR, WHR, WS, WL, DT, LW) consult this. The timer,
    ''' counter, Max/Min, axis and encoder cases ignore it, so any DTType can be passed for them.
    ''' </summary>
    Public ReadOnly DTType As Module1.DT_Type
    Sub New(Type As Module1.Data_Type, DTType As Module1.DT_Type)
        Me.Type = Type
        Me.DTType = DTType
    End Sub

    ''' <summary>
    ''' As the Default property, it is used as instance(addr), and addr is passed unchanged to the
    ''' chosen collection. Results come back boxed as Object in the member's own type, so callers
    ''' must convert them. An unsupported combination returns a boxed Integer 0, which cannot be
    ''' told apart from a stored zero.
    ''' </summary>
    Default Public Property Item(addr As Integer) As Object
        Get
            ' There are two levels of dispatch: the area first, then, for word areas only, the
            ' interpretation.
            Select Case Type
                Case Data_Type.WX
                    Select Case DTType
                        Case DT_Type.U
                            Return PLC.WX(addr).U
                        Case DT_Type.S
                            Return PLC.WX(addr).S
                        Case DT_Type.D
                            Return PLC.WX(addr).D
                        Case DT_Type.L
                            Return PLC.WX(addr).L
                        Case DT_Type.ULng
                            Return PLC.WX(addr).ULng
                        Case DT_Type.Lng
                            Return PLC.WX(addr).Lng
                        Case DT_Type.F
                            Return PLC.WX(addr).F
                        Case DT_Type.DF
                            Return PLC.WX(addr).DF
                        Case Else
                            ' This covers DTType values outside the eight handled members. Nothing
                            ' is read; an Integer 0 is returned instead.
                            Return 0
                    End Select
                ' Every word-area branch below repeats the WX branch and differs only in the PLC
                ' collection it indexes. A new DT_Type member therefore has to be added to all
                ' eight branches in both Get and Set, or it will read as 0 and be ignored on
                ' write.
                Case Data_Type.WY
                    Select Case DTType
                        Case DT_Type.U
                            Return PLC.WY(addr).U
                        Case DT_Type.S
                            Return PLC.WY(addr).S
                        Case DT_Type.D
                            Return PLC.WY(addr).D
                        Case DT_Type.L
                            Return PLC.WY(addr).L
                        Case DT_Type.ULng
                            Return PLC.WY(addr).ULng
                        Case DT_Type.Lng
                            Return PLC.WY(addr).Lng
                        Case DT_Type.F
                            Return PLC.WY(addr).F
                        Case DT_Type.DF
                            Return PLC.WY(addr).DF
                        Case Else
                            Return 0
                    End Select
                Case Data_Type.WR
                    Select Case DTType
                        Case DT_Type.U
                            Return PLC.WR(addr).U
                        Case DT_Type.S
                            Return PLC.WR(addr).S
                        Case DT_Type.D
                            Return PLC.WR(addr).D
                        Case DT_Type.L
                            Return PLC.WR(addr).L
                        Case DT_Type.ULng
                            Return PLC.WR(addr).ULng
                        Case DT_Type.Lng
                            Return PLC.WR(addr).Lng
                        Case DT_Type.F
                            Return PLC.WR(addr).F
                        Case DT_Type.DF
                            Return PLC.WR(addr).DF
                        Case Else
                            Return 0
                    End Select
                Case Data_Type.WHR
                    Select Case DTType
                        Case DT_Type.U
                            Return PLC.WHR(addr).U
                        Case DT_Type.S
                            Return PLC.WHR(addr).S
                        Case DT_Type.D
                            Return PLC.WHR(addr).D
                        Case DT_Type.L
                            Return PLC.WHR(addr).L
                        Case DT_Type.ULng
                            Return PLC.WHR(addr).ULng
                        Case DT_Type.Lng
                            Return PLC.WHR(addr).Lng
                        Case DT_Type.F
                            Return PLC.WHR(addr).F
                        Case DT_Type.DF
                            Return PLC.WHR(addr).DF
                        Case Else
                            Return 0
                    End Select
                Case Data_Type.WS
                    Select Case DTType
                        Case DT_Type.U
                            Return PLC.WS(addr).U
                        Case DT_Type.S
                            Return PLC.WS(addr).S
                        Case DT_Type.D
                            Return PLC.WS(addr).D
                        Case DT_Type.L
                            Return PLC.WS(addr).L
                        Case DT_Type.ULng
                            Return PLC.WS(addr).ULng
                        Case DT_Type.Lng
                            Return PLC.WS(addr).Lng
                        Case DT_Type.F
                            Return PLC.WS(addr).F
                        Case DT_Type.DF
                            Return PLC.WS(addr).DF
                        Case Else
                            Return 0
                    End Select
                Case Data_Type.WL
                    Select Case DTType
                        Case DT_Type.U
                            Return PLC.WL(addr).U
                        Case DT_Type.S
                            Return PLC.WL(addr).S
                        Case DT_Type.D
                            Return PLC.WL(addr).D
                        Case DT_Type.L
                            Return PLC.WL(addr).L
                        Case DT_Type.ULng
                            Return PLC.WL(addr).ULng
                        Case DT_Type.Lng
                            Return PLC.WL(addr).Lng
                        Case DT_Type.F
                            Return PLC.WL(addr).F
                        Case DT_Type.DF
                            Return PLC.WL(addr).DF
                        Case Else
                            Return 0
                    End Select
                ' This Data_Type.DT area is distinct from the DT_Type enum used for the inner
                ' selection; the two names only look alike.
                Case Data_Type.DT
                    Select Case DTType
                        Case DT_Type.U
                            Return PLC.DT(addr).U
                        Case DT_Type.S
                            Return PLC.DT(addr).S
                        Case DT_Type.D
                            Return PLC.DT(addr).D
                        Case DT_Type.L
                            Return PLC.DT(addr).L
                        Case DT_Type.ULng
                            Return PLC.DT(addr).ULng
                        Case DT_Type.Lng
                            Return PLC.DT(addr).Lng
                        Case DT_Type.F
                            Return PLC.DT(addr).F
                        Case DT_Type.DF
                            Return PLC.DT(addr).DF
                        Case Else
                            Return 0
                    End Select
                Case Data_Type.LW
                    Select Case DTType
                        Case DT_Type.U
                            Return PLC.LW(addr).U
                        Case DT_Type.S
                            Return PLC.LW(addr).S
                        Case DT_Type.D
                            Return PLC.LW(addr).D
                        Case DT_Type.L
                            Return PLC.LW(addr).L
                        Case DT_Type.ULng
                            Return PLC.LW(addr).ULng
                        Case DT_Type.Lng
                            Return PLC.LW(addr).Lng
                        Case DT_Type.F
                            Return PLC.LW(addr).F
                        Case DT_Type.DF
                            Return PLC.LW(addr).DF
                        Case Else
                            Return 0
                    End Select
                ' Timer and counter cases index PLC.T and PLC.C by addr and return a single field,
                ' with no DTType choice.
                Case Data_Type.T_SV
                    Return PLC.T(addr).SV
                Case Data_Type.T_SV1
                    Return PLC.T(addr).SV1
                Case Data_Type.T_EV
                    Return PLC.T(addr).EV
                Case Data_Type.C_SV
                    Return PLC.C(addr).SV
                Case Data_Type.C_EV
                    Return PLC.C(addr).EV
                Case Data_Type.Max
                    ' Max values are stored as consecutive 8-byte doubles starting at offset
                    ' Max_No. Entry addr therefore sits at Max_No + addr * 8; for example, addr 3
                    ' reads the double 24 bytes past Max_No. The Set branch uses the same formula,
                    ' so reads and writes hit the same slot.
                    Return PLC.SaveBase.ReadDouble(ResourceService.SaveBase.Max_No + addr * 8)
                Case Data_Type.Min
                    ' The Min table follows the same 8-bytes-per-entry layout, starting at Min_No
                    ' instead of Max_No.
                    Return PLC.SaveBase.ReadDouble(ResourceService.SaveBase.Min_No + addr * 8)
                Case Data_Type.Axis_Current_Speed
                    ' Axis values are read directly from the card object for axis number addr, not
                    ' from the PLC areas.
                    Return Wmx_ControlerBase.Card.Axis(addr).Current_Speed
                Case Data_Type.Axis_Position
                    Return Wmx_ControlerBase.Card.Axis(addr).Position
                Case Data_Type.Axis_Encoder
                    ' Axis_Encoder returns ActualPos, while Axis_Position returns Position; the
                    ' two are separate properties on the axis.
                    Return Wmx_ControlerBase.Card.Axis(addr).ActualPos
                Case Data_Type.EncoderPos
                    ' This reads the encoder object through its two-argument indexer with the
                    ' fixed arguments 1 and 1.0. The Set branch uses the same arguments, so it
                    ' writes the element read here.
                    Return Wmx_ControlerBase.Card.Encoder(addr)(1, 1.0)
                Case Else
                    ' Any other area, including one added to Data_Type later, reads as an Integer
                    ' 0.
                    Return 0
            End Select
        End Get
        Set(value As Object)
            ' Writes follow the same dispatch as Get, but there is no Case Else at either level.
            ' An unmatched area or DTType is silently ignored, and so is Axis_Current_Speed, which
            ' has no Set case. The Object value is assigned to typed members with a late-bound
            ' conversion, so a value that cannot convert throws at run time rather than being
            ' skipped.
            Select Case Type
                Case Data_Type.WX
                    Select Case DTType
                        Case DT_Type.U
                            ' The value is converted to the member's type on assignment. For
                            ' example, assigning the Double 3.7 to an integer member rounds it
                            ' under VB conversion rules rather than rejecting it.
                            PLC.WX(addr).U = value
                        Case DT_Type.S
                            PLC.WX(addr).S = value
                        Case DT_Type.D
                            PLC.WX(addr).D = value
                        Case DT_Type.L
                            PLC.WX(addr).L = value
                        Case DT_Type.ULng
                            PLC.WX(addr).ULng = value
                        Case DT_Type.Lng
                            PLC.WX(addr).Lng = value
                        Case DT_Type.F
                            PLC.WX(addr).F = value
                        Case DT_Type.DF
                            PLC.WX(addr).DF = value
                    End Select
                Case Data_Type.WY
                    Select Case DTType
                        Case DT_Type.U
                            PLC.WY(addr).U = value
                        Case DT_Type.S
                            PLC.WY(addr).S = value
                        Case DT_Type.D
                            PLC.WY(addr).D = value
                        Case DT_Type.L
                            PLC.WY(addr).L = value
                        Case DT_Type.ULng
                            PLC.WY(addr).ULng = value
                        Case DT_Type.Lng
                            PLC.WY(addr).Lng = value
                        Case DT_Type.F
                            PLC.WY(addr).F = value
                        Case DT_Type.DF
                            PLC.WY(addr).DF = value
                    End Select
                Case Data_Type.WR
                    Select Case DTType
                        Case DT_Type.U
                            PLC.WR(addr).U = value
                        Case DT_Type.S
                            PLC.WR(addr).S = value
                        Case DT_Type.D
                            PLC.WR(addr).D = value
                        Case DT_Type.L
                            PLC.WR(addr).L = value
                        Case DT_Type.ULng
                            PLC.WR(addr).ULng = value
                        Case DT_Type.Lng
                            PLC.WR(addr).Lng = value
                        Case DT_Type.F
                            PLC.WR(addr).F = value
                        Case DT_Type.DF
                            PLC.WR(addr).DF = value
                    End Select
                Case Data_Type.WHR
                    Select Case DTType
                        Case DT_Type.U
                            PLC.WHR(addr).U = value
                        Case DT_Type.S
                            PLC.WHR(addr).S = value
                        Case DT_Type.D
                            PLC.WHR(addr).D = value
                        Case DT_Type.L
                            PLC.WHR(addr).L = value
                        Case DT_Type.ULng
                            PLC.WHR(addr).ULng = value
                        Case DT_Type.Lng
                            PLC.WHR(addr).Lng = value
                        Case DT_Type.F
                            PLC.WHR(addr).F = value
                        Case DT_Type.DF
                            PLC.WHR(addr).DF = value
                    End Select
                Case Data_Type.WS
                    Select Case DTType
                        Case DT_Type.U
                            PLC.WS(addr).U = value
                        Case DT_Type.S
                            PLC.WS(addr).S = value
                        Case DT_Type.D
                            PLC.WS(addr).D = value
                        Case DT_Type.L
                            PLC.WS(addr).L = value
                        Case DT_Type.ULng
                            PLC.WS(addr).ULng = value
                        Case DT_Type.Lng
                            PLC.WS(addr).Lng = value
                        Case DT_Type.F
                            PLC.WS(addr).F = value
                        Case DT_Type.DF
                            PLC.WS(addr).DF = value
                    End Select
                Case Data_Type.WL
                    Select Case DTType
                        Case DT_Type.U
                            PLC.WL(addr).U = value
                        Case DT_Type.S
                            PLC.WL(addr).S = value
                        Case DT_Type.D
                            PLC.WL(addr).D = value
                        Case DT_Type.L
                            PLC.WL(addr).L = value
                        Case DT_Type.ULng
                            PLC.WL(addr).ULng = value
                        Case DT_Type.Lng
                            PLC.WL(addr).Lng = value
                        Case DT_Type.F
                            PLC.WL(addr).F = value
                        Case DT_Type.DF
                            PLC.WL(addr).DF = value
                    End Select
                Case Data_Type.DT
                    Select Case DTType
                        Case DT_Type.U
                            PLC.DT(addr).U = value
                        Case DT_Type.S
                            PLC.DT(addr).S = value
                        Case DT_Type.D
                            PLC.DT(addr).D = value
                        Case DT_Type.L
                            PLC.DT(addr).L = value
                        Case DT_Type.ULng
                            PLC.DT(addr).ULng = value
                        Case DT_Type.Lng
                            PLC.DT(addr).Lng = value
                        Case DT_Type.F
                            PLC.DT(addr).F = value
                        Case DT_Type.DF
                            PLC.DT(addr).DF = value
                    End Select
                Case Data_Type.LW
                    Select Case DTType
                        Case DT_Type.U
                            PLC.LW(addr).U = value
                        Case DT_Type.S
                            PLC.LW(addr).S = value
                        Case DT_Type.D
                            PLC.LW(addr).D = value
                        Case DT_Type.L
                            PLC.LW(addr).L = value
                        Case DT_Type.ULng
                            PLC.LW(addr).ULng = value
                        Case DT_Type.Lng
                            PLC.LW(addr).Lng = value
                        Case DT_Type.F
                            PLC.LW(addr).F = value
                        Case DT_Type.DF
                            PLC.LW(addr).DF = value
                    End Select
                ' Timer and counter writes replace the single chosen field, matching the field the
                ' Get branch returns for the same area.
                Case Data_Type.T_SV
                    PLC.T(addr).SV = value
                Case Data_Type.T_SV1
                    PLC.T(addr).SV1 = value
                Case Data_Type.T_EV
                    PLC.T(addr).EV = value
                Case Data_Type.C_SV
                    PLC.C(addr).SV = value
                Case Data_Type.C_EV
                    PLC.C(addr).EV = value
                Case Data_Type.Max
                    ' CDbl makes sure an 8-byte double is written, so the slot keeps the layout
                    ' that ReadDouble expects at Max_No + addr * 8.
                    PLC.SaveBase.Write(ResourceService.SaveBase.Max_No + addr * 8, CDbl(value))
                Case Data_Type.Min
                    ' This writes to the Min table at the same offset formula used by the Min
                    ' read.
                    PLC.SaveBase.Write(ResourceService.SaveBase.Min_No + addr * 8, CDbl(value))
                Case Data_Type.Axis_Position
                Case Data_Type.Axis_Encoder
                    ' VB Select cases do not fall through, so only Axis_Encoder reaches this
                    ' assignment. It sets the axis's ActualPos to the value converted with CDbl.
                    Wmx_ControlerBase.Card.Axis(addr).ActualPos = CDbl(value)
                Case Data_Type.EncoderPos
                    ' The write goes to the same encoder element, selected by the arguments 1 and
                    ' 1.0, that the Get branch reads.
                    Wmx_ControlerBase.Card.Encoder(addr)(1, 1.0) = CDbl(value)
            End Select
        End Set
    End Property
End Class


''' <summary>
''' Wraps one fixed bit so it can be read and written as a Boolean property, and lets subscribers
''' learn when a write through this wrapper changed it.
''' </summary>
Public Class BoolClass
    Public ReadOnly Type As Module1.Bit_Type
    ''' <summary>
    ''' This is stored as given and handed unchanged to GetBit and SetBit, which decide how the
    ''' address is interpreted for the bit type.
    ''' </summary>
    Public ReadOnly Addr As Double
    Sub New(Type As Module1.Bit_Type, Addr As Double)
        Me.Type = Type
        Me.Addr = Addr
    End Sub
    ''' <summary>
    ''' Get always reads the live bit through GetBit, so it reflects changes made by any code, not
    ''' only by this wrapper.
    ''' </summary>
    Public Property Value As Boolean
        Get
            Return GetBit(Addr, Type)
        End Get
        Set(value As Boolean)
            ' The current bit is read first, so writing the value it already holds does nothing:
            ' SetBit is not called and no event fires. DataUpdate therefore marks actual
            ' transitions made through this property. Bits changed elsewhere by calling SetBit
            ' directly do not raise it.
            If GetBit(Addr, Type) <> value Then
                Call SetBit(Addr, Type, value)
                ' The event is raised only after SetBit has run, so a handler that reads Value
                ' sees the new state.
                OnDataUpdate(value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Handlers receive this wrapper as the sender and the value just written. They run
    ''' synchronously inside the Value setter, on the caller's thread.
    ''' </summary>
    Public Event DataUpdate(sender As Object, NewValue As Boolean)

    ''' <summary>
    ''' Raising the event from a private helper keeps DataUpdate from being raised by code outside
    ''' this class.
    ''' </summary>
    Private Sub OnDataUpdate(NewValue As Boolean)
        RaiseEvent DataUpdate(Me, NewValue)
    End Sub
End Class

End Namespace
