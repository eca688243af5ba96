' Models one digital IO module as a list of input bits (X) and a list of output bits (Y), either
' virtual or a slave described by an EcSlaveInfo, and maps its process bytes onto PLC.SaveBase.
' The constructor takes bit counts and byte sizes from the mode. It numbers each bit from the
' shared Card.In_CH and Card.Out_CH counters, then advances those counters and the caller's byte
' indices so the next module continues after this one. Modules must therefore be built in the same
' order every time for channel numbers to stay stable. At run time Read copies input bytes into
' SaveBase, Write sends SaveBase bytes (or single bits) to the outputs, and Close clears the
' outputs that are not marked keep.
Imports vJiGl01UUJfXfNWas3.DyyVDbaRvM1YfIq9il

Namespace GALVANO
Partial Public Class Wmx_IO
    Inherits Wmx_Module
    ''' <summary>
    ''' When False, Write and Close do nothing and the outputs are left as they are; Read still
    ''' copies inputs.
    ''' </summary>
    Public Control As Boolean = True
    Private ReadOnly MyMode As ModeType
    ''' <summary>
    ''' First input channel. One channel covers 16 bits, so 32 input bits occupy InCH and InCH+1;
    ''' zero when the module has no inputs.
    ''' </summary>
    Private ReadOnly MyInCH As Integer
    ''' <summary>
    ''' Byte address handed to GetInBytes: the running index itself for virtual modes, or the
    ''' slave's InputAddr plus the running offset for physical modules.
    ''' </summary>
    Private ReadOnly MyInAddr As Integer
    ''' <summary>
    ''' Number of input bytes; zero makes Read skip the module.
    ''' </summary>
    Private ReadOnly MyInByteCount As Integer
    ''' <summary>
    ''' First output channel; its SaveBase bytes start at 500 + OutCH*2.
    ''' </summary>
    Private ReadOnly MyOutCH As Integer
    Private ReadOnly MyOutAddr As Integer
    ''' <summary>
    ''' Number of output bytes; zero makes Write and Close skip the module.
    ''' </summary>
    Private ReadOnly MyOutByteCount As Integer
    Public ReadOnly Property Mode As ModeType
        Get
            Return MyMode
        End Get
    End Property
    Public ReadOnly Property InCH As Integer
        Get
            Return MyInCH
        End Get
    End Property
    Public ReadOnly Property InAddr As Integer
        Get
            Return MyInAddr
        End Get
    End Property
    Public ReadOnly Property InByteCount As Integer
        Get
            Return MyInByteCount
        End Get
    End Property
    Public ReadOnly Property OutCH As Integer
        Get
            Return MyOutCH
        End Get
    End Property
    Public ReadOnly Property OutAddr As Integer
        Get
            Return MyOutAddr
        End Get
    End Property
    Public ReadOnly Property OutByteCount As Integer
        Get
            Return MyOutByteCount
        End Get
    End Property
    ''' <summary>
    ''' True as soon as one output bit has Y_EX set, and False for an empty list. Write uses it to
    ''' switch from one block write to per-bit SetOut calls.
    ''' </summary>
    Public ReadOnly Property Y_EX As Boolean
        Get
            If Y.Count > 0 Then
                For i = 0 To Y.Count - 1
                    If Y(i).Y_EX = True Then Return True
                Next
                Return False
            Else
                Return False
            End If
        End Get
    End Property
    ''' <summary>
    ''' True if any output bit has Y_Keep set, and False for an empty list; Close skips such bits
    ''' individually.
    ''' </summary>
    Public ReadOnly Property Y_Keep As Boolean
        Get
            If Y.Count > 0 Then
                For i = 0 To Y.Count - 1
                    If Y(i).Y_Keep = True Then Return True
                Next
                Return False
            Else
                Return False
            End If
        End Get
    End Property
    ''' <summary>
    ''' Values from &amp;HF000000 upward select virtual layouts; the others select physical modules.
    ''' Members sharing a value, such as SM_ID08N and EX_300H_16Y_NPN (both &amp;H6) or SM_OD08P and
    ''' EX_2008_8X_NPN (both &amp;H11), compare equal. The constructor's Select Case therefore
    ''' handles both through whichever Case lists either name.
    ''' </summary>
    Public Enum ModeType As UInt32
        Virtual_32X = &HF000000
        Virtual_16X = &HF000001
        Virtual_8X = &HF000002
        Virtual_32Y = &HF000003
        Virtual_24Y = &HF000004
        Virtual_16Y = &HF000005
        Virtual_12Y = &HF000006
        Virtual_8Y = &HF000007
        Virtual_16X16Y = &HF000008
        Virtual_32X32Y = &HF000009
        XB6_3200B_32X_PNP = &H627
        XB6_1600B_16X_PNP = &H629
        XB6_0800B_8X_PNP = &H631
        XB6_3200A_32X_NPN = &H626 '1574
        XB6_1600A_16X_NPN = &H628 '1576
        XB6_0800A_8X_NPN = &H630 '1584
        XB6_0032B_32Y_PNP = &H623
        XB6_0016B_16Y_PNP = &H625
        XB6_0008B_8Y_PNP = &H633
        XB6_0032A_32Y_NPN = &H622
        XB6_0016A_16Y_NPN = &H624
        XB6_0008A_8Y_NPN = &H632
        XB6_1616A_16X16Y_NPN = &H620
        XB6_1616B_16X16Y_PNP = &H621
        XB6_0012J_12Y_Relay = &H612
        EM_1100BL_16X16Y_NPN = &H2042
        EM_1100BH_16X16Y_PNP = &H2043
        EM_1100C_32X_PN = &H2044
        EM_1100DL_32Y_NPN = &H2045
        EM_1100DH_32Y_PNP = &H2046
        EM_1100EL_32X32Y_NPN = &H2047
        EM_1100EH_32X32Y_PNP = &H2048
        EX_2108_8X_PNP = &H1
        EX_2008_8X_NPN = &H11
        EX_2018_8X_NPN = &H54
        EX_2118_8X_PNP = &H55
        EX_200H_16X_NPN = &H12
        EX_210H_16X_PNP = &H2
        EX_2C0S_32X_PN = &H3F
        EX_200S_32X_NPN = &H40
        EX_210S_32X_PNP = &H41
        EX_3108_8Y_PNP = &H3
        EX_3008_8Y_NPN = &H4
        EX_3208_8Y_Relay = &H13
        EX_310H_16Y_PNP = &H5
        EX_300H_16Y_NPN = &H6
        EX_300M_24Y_NPN = &H37
        EX_300S_32Y_PNP = &H42
        EX_310S_32Y_NPN = &H43
        '-----SM500-IO-2018.05.15-----
        SM_ID08N = &H6
        SM_ID08P = &HA
        SM_OD08N = &HD
        SM_OD08P = &H11
        SM_OD08R = &H15
        SM_ID16N = &H1A
        SM_ID16P = &H1E
        SM_OD16N = &H21
        SM_OD16P = &H25
        SM_ID32C = &H2A
        SM_ID32C1 = &H2E
        SM_OD32N = &H31
        SM_OD32P = &H35
        SM_OD32N1 = &H59
        SM_OD32P1 = &H5D
    End Enum
    ''' <summary>
    ''' Input bits in creation order; each one's list index is the bit number given to Wmx_X.
    ''' </summary>
    Public X As New List(Of Wmx_X)
    ''' <summary>
    ''' Output bits in creation order; each one's list index is the bit number given to Wmx_Y.
    ''' </summary>
    Public Y As New List(Of Wmx_Y)
    ''' <summary>
    ''' inIndex and outIndex are running byte positions owned by the caller and are advanced by this
    ''' module's byte counts. Card.In_CH and Card.Out_CH advance by one per started 16 bits, so 8,
    ''' 12 or 16 bits take one channel and 24 or 32 take two. Each bit gets channel + i*0.01 and
    ''' address + i*0.01; for example, In_CH 3 gives bit 5 the channel 3.05.
    ''' </summary>
    Sub New(NodeInfo As WMX3ApiCLR.EcApiCLR.EcSlaveInfo, ByRef inIndex As Integer, ByRef outIndex As Integer, Mode As ModeType)
        Me.NodeInfo = NodeInfo
        MyMode = Mode
        ' A missing slave info is replaced by a new object, so the cases below can read and write
        ' its address fields.
        If Me.NodeInfo Is Nothing Then Me.NodeInfo = New WMX3ApiCLR.EcApiCLR.EcSlaveInfo
        Select Case Me.Mode
            ' Virtual modes use the running index itself as the address and store it in NodeInfo.
            ' For example, inIndex 8 gives bits 8.00 to 8.31 and InAddr 8, and leaves inIndex at
            ' 12.
            Case ModeType.Virtual_32X
                For i = 0 To 31
                    X.Add(New Wmx_X(Me, X.Count, Wmx_ControlerBase.Card.In_CH + i * 0.01, inIndex + i * 0.01))
                Next
                Me.NodeInfo.InputAddr = inIndex
                Me.NodeInfo.OutputAddr = outIndex
                Me.NodeInfo.InputSize = 4
                MyInCH = Wmx_ControlerBase.Card.In_CH
                MyInAddr = Me.NodeInfo.InputAddr
                MyInByteCount = 4
                MyOutCH = 0
                MyOutAddr = 0
                MyOutByteCount = 0
                inIndex += 4
                ' 32 bits span two 16-bit channels.
                Wmx_ControlerBase.Card.In_CH += 2
            Case ModeType.Virtual_16X
                For i = 0 To 15
                    X.Add(New Wmx_X(Me, X.Count, Wmx_ControlerBase.Card.In_CH + i * 0.01, inIndex + i * 0.01))
                Next
                Me.NodeInfo.InputAddr = inIndex
                Me.NodeInfo.OutputAddr = outIndex
                Me.NodeInfo.InputSize = 2
                MyInCH = Wmx_ControlerBase.Card.In_CH
                MyInAddr = Me.NodeInfo.InputAddr
                MyInByteCount = 2
                MyOutCH = 0
                MyOutAddr = 0
                MyOutByteCount = 0
                inIndex += 2
                Wmx_ControlerBase.Card.In_CH += 1
            Case ModeType.Virtual_8X
                For i = 0 To 7
                    X.Add(New Wmx_X(Me, X.Count, Wmx_ControlerBase.Card.In_CH + i * 0.01, inIndex + i * 0.01))
                Next
                Me.NodeInfo.InputAddr = inIndex
                Me.NodeInfo.OutputAddr = outIndex
                Me.NodeInfo.InputSize = 1
                MyInCH = Wmx_ControlerBase.Card.In_CH
                MyInAddr = Me.NodeInfo.InputAddr
                MyInByteCount = 1
                MyOutCH = 0
                MyOutAddr = 0
                MyOutByteCount = 0
                inIndex += 1
                ' Even 8 bits take a whole channel, so the next module starts on a fresh one.
                Wmx_ControlerBase.Card.In_CH += 1
            Case ModeType.Virtual_32Y
                For i = 0 To 31
                    Y.Add(New Wmx_Y(Me, Y.Count, Wmx_ControlerBase.Card.Out_CH + i * 0.01, outIndex + i * 0.01))
                Next
                Me.NodeInfo.InputAddr = inIndex
                Me.NodeInfo.OutputAddr = outIndex
                Me.NodeInfo.OutputSize = 4
                MyInCH = 0
                MyInAddr = 0
                MyInByteCount = 0
                MyOutCH = Wmx_ControlerBase.Card.Out_CH
                MyOutAddr = Me.NodeInfo.OutputAddr
                MyOutByteCount = 4
                outIndex += 4
                Wmx_ControlerBase.Card.Out_CH += 2
            ' 24 bits need 3 bytes but are rounded up to two channels.
            Case ModeType.Virtual_24Y
                For i = 0 To 23
                    Y.Add(New Wmx_Y(Me, Y.Count, Wmx_ControlerBase.Card.Out_CH + i * 0.01, outIndex + i * 0.01))
                Next
                Me.NodeInfo.InputAddr = inIndex
                Me.NodeInfo.OutputAddr = outIndex
                Me.NodeInfo.OutputSize = 3
                MyInCH = 0
                MyInAddr = 0
                MyInByteCount = 0
                MyOutCH = Wmx_ControlerBase.Card.Out_CH
                MyOutAddr = Me.NodeInfo.OutputAddr
                MyOutByteCount = 3
                outIndex += 3
                Wmx_ControlerBase.Card.Out_CH += 2
            Case ModeType.Virtual_16Y
                For i = 0 To 15
                    Y.Add(New Wmx_Y(Me, Y.Count, Wmx_ControlerBase.Card.Out_CH + i * 0.01, outIndex + i * 0.01))
                Next
                Me.NodeInfo.InputAddr = inIndex
                Me.NodeInfo.OutputAddr = outIndex
                Me.NodeInfo.OutputSize = 2
                MyInCH = 0
                MyInAddr = 0
                MyInByteCount = 0
                MyOutCH = Wmx_ControlerBase.Card.Out_CH
                MyOutAddr = Me.NodeInfo.OutputAddr
                MyOutByteCount = 2
                outIndex += 2
                Wmx_ControlerBase.Card.Out_CH += 1
            ' 12 bits are rounded up to 2 bytes and one channel.
            Case ModeType.Virtual_12Y
                For i = 0 To 11
                    Y.Add(New Wmx_Y(Me, Y.Count, Wmx_ControlerBase.Card.Out_CH + i * 0.01, outIndex + i * 0.01))
                Next
                Me.NodeInfo.InputAddr = inIndex
                Me.NodeInfo.OutputAddr = outIndex
                Me.NodeInfo.OutputSize = 2
                MyInCH = 0
                MyInAddr = 0
                MyInByteCount = 0
                MyOutCH = Wmx_ControlerBase.Card.Out_CH
                MyOutAddr = Me.NodeInfo.OutputAddr
                MyOutByteCount = 2
                outIndex += 2
                Wmx_ControlerBase.Card.Out_CH += 1
            Case ModeType.Virtual_8Y
                For i = 0 To 7
                    Y.Add(New Wmx_Y(Me, Y.Count, Wmx_ControlerBase.Card.Out_CH + i * 0.01, outIndex + i * 0.01))
                Next
                Me.NodeInfo.InputAddr = inIndex
                Me.NodeInfo.OutputAddr = outIndex
                Me.NodeInfo.OutputSize = 1
                MyInCH = 0
                MyInAddr = 0
                MyInByteCount = 0
                MyOutCH = Wmx_ControlerBase.Card.Out_CH
                MyOutAddr = Me.NodeInfo.OutputAddr
                MyOutByteCount = 1
                outIndex += 1
                Wmx_ControlerBase.Card.Out_CH += 1
            ' Inputs are laid out first and outputs second, each side advancing its own index and
            ' channel counter. The output fields are zeroed with the inputs and then set by the
            ' second half.
            Case ModeType.Virtual_16X16Y
                For i = 0 To 15
                    X.Add(New Wmx_X(Me, X.Count, _
                            Wmx_ControlerBase.Card.In_CH + i * 0.01, inIndex + i * 0.01))
                Next
                Me.NodeInfo.InputAddr = inIndex
                Me.NodeInfo.InputSize = 2
                MyInCH = Wmx_ControlerBase.Card.In_CH
                MyInAddr = Me.NodeInfo.InputAddr
                MyInByteCount = 2
                MyOutCH = 0
                MyOutAddr = 0
                MyOutByteCount = 0
                inIndex += 2
                Wmx_ControlerBase.Card.In_CH += 1
                For i = 0 To 15
                    Y.Add(New Wmx_Y(Me, Y.Count, _
                            Wmx_ControlerBase.Card.Out_CH + i * 0.01, outIndex + i * 0.01))
                Next
                Me.NodeInfo.OutputAddr = outIndex
                Me.NodeInfo.OutputSize = 2
                MyOutCH = Wmx_ControlerBase.Card.Out_CH
                MyOutAddr = Me.NodeInfo.OutputAddr
                MyOutByteCount = 2
                outIndex += 2
                Wmx_ControlerBase.Card.Out_CH += 1
            Case ModeType.Virtual_32X32Y
                For i = 0 To 31
                    X.Add(New Wmx_X(Me, X.Count, _
                        Wmx_ControlerBase.Card.In_CH + i * 0.01, inIndex + i * 0.01))
                Next
                Me.NodeInfo.InputAddr = inIndex
                Me.NodeInfo.InputSize = 4
                MyInCH = Wmx_ControlerBase.Card.In_CH
                MyInAddr = Me.NodeInfo.InputAddr
                MyInByteCount = 4
                MyOutCH = 0
                MyOutAddr = 0
                MyOutByteCount = 0
                inIndex += 4
                Wmx_ControlerBase.Card.In_CH += 2
                For i = 0 To 31
                    Y.Add(New Wmx_Y(Me, Y.Count, _
                        Wmx_ControlerBase.Card.Out_CH + i * 0.01, outIndex + i * 0.01))
                Next
                Me.NodeInfo.OutputAddr = outIndex
                Me.NodeInfo.OutputSize = 4
                MyOutCH = Wmx_ControlerBase.Card.Out_CH
                MyOutAddr = Me.NodeInfo.OutputAddr
                MyOutByteCount = 4
                outIndex += 4
                Wmx_ControlerBase.Card.Out_CH += 2
            ' Physical modules add the running offset to the slave's own base address. For
            ' example, InputAddr 10 and inIndex 4 give bit 3 the address 14.03 and InAddr 14, then
            ' inIndex becomes 8. NodeInfo itself is not changed in these cases.
            Case ModeType.XB6_3200B_32X_PNP, ModeType.XB6_3200A_32X_NPN, ModeType.EX_2C0S_32X_PN, ModeType.EX_200S_32X_NPN, ModeType.EX_210S_32X_PNP, ModeType.EM_1100C_32X_PN, ModeType.SM_ID32C, ModeType.SM_ID32C1
                For i = 0 To 31
                    X.Add(New Wmx_X(Me, X.Count, Wmx_ControlerBase.Card.In_CH + i * 0.01, Me.NodeInfo.InputAddr + inIndex + i * 0.01))
                Next
                MyInCH = Wmx_ControlerBase.Card.In_CH
                MyInAddr = Me.NodeInfo.InputAddr + inIndex
                MyInByteCount = 4
                MyOutCH = 0
                MyOutAddr = 0
                MyOutByteCount = 0
                inIndex += 4
                Wmx_ControlerBase.Card.In_CH += 2
            ' Same scheme for 16 inputs: two bytes and one channel.
            Case ModeType.XB6_1600B_16X_PNP, ModeType.XB6_1600A_16X_NPN, ModeType.EX_200H_16X_NPN, ModeType.EX_210H_16X_PNP, ModeType.SM_ID16N, ModeType.SM_ID16P
                For i = 0 To 15
                    X.Add(New Wmx_X(Me, X.Count, Wmx_ControlerBase.Card.In_CH + i * 0.01, Me.NodeInfo.InputAddr + inIndex + i * 0.01))
                Next
                MyInCH = Wmx_ControlerBase.Card.In_CH
                MyInAddr = Me.NodeInfo.InputAddr + inIndex
                MyInByteCount = 2
                MyOutCH = 0
                MyOutAddr = 0
                MyOutByteCount = 0
                inIndex += 2
                Wmx_ControlerBase.Card.In_CH += 1
            ' Eight inputs use one byte yet still consume a full channel.
            Case ModeType.XB6_0800B_8X_PNP, ModeType.XB6_0800A_8X_NPN, ModeType.EX_2108_8X_PNP, ModeType.EX_2018_8X_NPN, ModeType.EX_2118_8X_PNP, ModeType.SM_ID08N, ModeType.SM_ID08P
                For i = 0 To 7
                    X.Add(New Wmx_X(Me, X.Count, Wmx_ControlerBase.Card.In_CH + i * 0.01, Me.NodeInfo.InputAddr + inIndex + i * 0.01))
                Next
                MyInCH = Wmx_ControlerBase.Card.In_CH
                MyInAddr = Me.NodeInfo.InputAddr + inIndex
                MyInByteCount = 1
                MyOutCH = 0
                MyOutAddr = 0
                MyOutByteCount = 0
                inIndex += 1
                Wmx_ControlerBase.Card.In_CH += 1
            ' Output modules mirror the input cases, using NodeInfo.OutputAddr, outIndex and
            ' Card.Out_CH.
            Case ModeType.XB6_0032B_32Y_PNP, ModeType.XB6_0032A_32Y_NPN, ModeType.EX_300S_32Y_PNP, ModeType.EX_310S_32Y_NPN, ModeType.EM_1100DL_32Y_NPN, ModeType.EM_1100DH_32Y_PNP, ModeType.SM_OD32N, ModeType.SM_OD32P, ModeType.SM_OD32N1, ModeType.SM_OD32P1
                For i = 0 To 31
                    Y.Add(New Wmx_Y(Me, Y.Count, Wmx_ControlerBase.Card.Out_CH + i * 0.01, Me.NodeInfo.OutputAddr + outIndex + i * 0.01))
                Next
                MyInCH = 0
                MyInAddr = 0
                MyInByteCount = 0
                MyOutCH = Wmx_ControlerBase.Card.Out_CH
                MyOutAddr = Me.NodeInfo.OutputAddr + outIndex
                MyOutByteCount = 4
                outIndex += 4
                Wmx_ControlerBase.Card.Out_CH += 2
            ' 24 outputs take 3 bytes but two channels, like Virtual_24Y.
            Case ModeType.EX_300M_24Y_NPN
                For i = 0 To 23
                    Y.Add(New Wmx_Y(Me, Y.Count, Wmx_ControlerBase.Card.Out_CH + i * 0.01, Me.NodeInfo.OutputAddr + outIndex + i * 0.01))
                Next
                MyInCH = 0
                MyInAddr = 0
                MyInByteCount = 0
                MyOutCH = Wmx_ControlerBase.Card.Out_CH
                MyOutAddr = Me.NodeInfo.OutputAddr + outIndex
                MyOutByteCount = 3
                outIndex += 3
                Wmx_ControlerBase.Card.Out_CH += 2
            Case ModeType.XB6_0016B_16Y_PNP, ModeType.XB6_0016A_16Y_NPN, ModeType.EX_310H_16Y_PNP, ModeType.SM_OD16N, ModeType.SM_OD16P
                For i = 0 To 15
                    Y.Add(New Wmx_Y(Me, Y.Count, Wmx_ControlerBase.Card.Out_CH + i * 0.01, Me.NodeInfo.OutputAddr + outIndex + i * 0.01))
                Next
                MyInCH = 0
                MyInAddr = 0
                MyInByteCount = 0
                MyOutCH = Wmx_ControlerBase.Card.Out_CH
                MyOutAddr = Me.NodeInfo.OutputAddr + outIndex
                MyOutByteCount = 2
                outIndex += 2
                Wmx_ControlerBase.Card.Out_CH += 1
            Case ModeType.XB6_0008B_8Y_PNP, ModeType.XB6_0008A_8Y_NPN, ModeType.EX_3108_8Y_PNP, ModeType.EX_3008_8Y_NPN, ModeType.EX_3208_8Y_Relay, ModeType.SM_OD08N, ModeType.SM_OD08P, ModeType.SM_OD08R
                For i = 0 To 7
                    Y.Add(New Wmx_Y(Me, Y.Count, Wmx_ControlerBase.Card.Out_CH + i * 0.01, Me.NodeInfo.OutputAddr + outIndex + i * 0.01))
                Next
                MyInCH = 0
                MyInAddr = 0
                MyInByteCount = 0
                MyOutCH = Wmx_ControlerBase.Card.Out_CH
                MyOutAddr = Me.NodeInfo.OutputAddr + outIndex
                MyOutByteCount = 1
                outIndex += 1
                Wmx_ControlerBase.Card.Out_CH += 1
            ' 12 relay outputs are rounded up to 2 bytes and one channel.
            Case ModeType.XB6_0012J_12Y_Relay
                For i = 0 To 11
                    Y.Add(New Wmx_Y(Me, Y.Count, Wmx_ControlerBase.Card.Out_CH + i * 0.01, Me.NodeInfo.OutputAddr + outIndex + i * 0.01))
                Next
                MyInCH = 0
                MyInAddr = 0
                MyInByteCount = 0
                MyOutCH = Wmx_ControlerBase.Card.Out_CH
                MyOutAddr = Me.NodeInfo.OutputAddr + outIndex
                MyOutByteCount = 2
                outIndex += 2
                Wmx_ControlerBase.Card.Out_CH += 1
            ' Combined modules fill inputs and then outputs from one slave, each offset from its
            ' own base address and advancing its own index and counter.
            Case ModeType.XB6_1616B_16X16Y_PNP, ModeType.XB6_1616A_16X16Y_NPN, ModeType.EM_1100BH_16X16Y_PNP, ModeType.EM_1100BL_16X16Y_NPN
                For i = 0 To 15
                    X.Add(New Wmx_X(Me, X.Count, Wmx_ControlerBase.Card.In_CH + i * 0.01, Me.NodeInfo.InputAddr + inIndex + i * 0.01))
                Next
                MyInCH = 0
                MyInAddr = 0
                MyInByteCount = 0
                MyInCH = Wmx_ControlerBase.Card.In_CH
                MyInAddr = Me.NodeInfo.InputAddr + inIndex
                MyInByteCount = 2
                inIndex += 2
                Wmx_ControlerBase.Card.In_CH += 1
                For i = 0 To 15
                    Y.Add(New Wmx_Y(Me, Y.Count, Wmx_ControlerBase.Card.Out_CH + i * 0.01, Me.NodeInfo.OutputAddr + outIndex + i * 0.01))
                Next
                MyOutCH = Wmx_ControlerBase.Card.Out_CH
                MyOutAddr = Me.NodeInfo.OutputAddr + outIndex
                MyOutByteCount = 2
                outIndex += 2
                Wmx_ControlerBase.Card.Out_CH += 1
            ' 32-in/32-out modules follow the same order with 4 bytes and two channels on each
            ' side.
            Case ModeType.EM_1100EL_32X32Y_NPN, ModeType.EM_1100EH_32X32Y_PNP
                For i = 0 To 31
                    X.Add(New Wmx_X(Me, X.Count, Wmx_ControlerBase.Card.In_CH + i * 0.01, Me.NodeInfo.InputAddr + inIndex + i * 0.01))
                Next
                MyInCH = 0
                MyInAddr = 0
                MyInByteCount = 0
                MyInCH = Wmx_ControlerBase.Card.In_CH
                MyInAddr = Me.NodeInfo.InputAddr + inIndex
                MyInByteCount = 4
                inIndex += 4
                Wmx_ControlerBase.Card.In_CH += 2
                For i = 0 To 31
                    Y.Add(New Wmx_Y(Me, Y.Count, Wmx_ControlerBase.Card.Out_CH + i * 0.01, Me.NodeInfo.OutputAddr + outIndex + i * 0.01))
                Next
                MyOutCH = Wmx_ControlerBase.Card.Out_CH
                MyOutAddr = Me.NodeInfo.OutputAddr + outIndex
                MyOutByteCount = 4
                outIndex += 4
                Wmx_ControlerBase.Card.Out_CH += 2
            ' Any other mode leaves X and Y empty and every size zero, so Read, Write and Close
            ' skip the module and the shared counters stay unchanged.
            Case Else
        End Select
    End Sub
    ''' <summary>
    ''' Fetches InByteCount bytes from InAddr and stores them in SaveBase at byte InCH*2, one 16-bit
    ''' word per channel; InCH 3, for instance, lands at offset 6. The return code goes to
    ''' ErrProcess before the bytes are stored.
    ''' </summary>
    Friend Sub Read()
        If InByteCount > 0 Then
            ' The array bound is InByteCount - 1, so the buffer holds exactly InByteCount bytes.
            Dim inbyte(InByteCount - 1) As Byte
            Dim Rt As Integer = Wmx_ControlerBase.InOut.GetInBytes(InAddr, inbyte.Length, inbyte)
            Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.IO, KX0HrYNeb(100492), Rt, False, KX0HrYNeb(100516), KX0HrYNeb(100528), 199)
            PLC.SaveBase.Write(0 + InCH * 2, inbyte)
        End If
    End Sub
    ''' <summary>
    ''' Skipped when there are no output bytes or Control is False. If any bit asks for Y_EX, each
    ''' bit writes itself through SetOut; otherwise one block write sends the whole image.
    ''' </summary>
    Friend Sub Write()
        If OutByteCount > 0 AndAlso Control Then
            If Y_EX Then
                For i = 0 To Y.Count - 1
                    Y(i).SetOut()
                Next
            Else
                ' The output image sits at offset 500 onward, two bytes per channel, so OutCH 4
                ' reads from offset 508.
                Dim outbyte() As Byte = PLC.SaveBase.ReadBytes(500 + OutCH * 2, OutByteCount)
                Dim Rt As Integer = Wmx_ControlerBase.InOut.SetOutBytes(OutAddr, OutByteCount, outbyte)
                Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.IO, KX0HrYNeb(100662), Rt, False, KX0HrYNeb(100688), KX0HrYNeb(100528), 213)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Sets Out to 0 on every output bit whose Y_Keep is False, leaving kept bits at their current
    ''' state. Does nothing without outputs or when Control is False.
    ''' </summary>
    Friend Sub Close()
        If OutByteCount > 0 AndAlso Control Then
            For i = 0 To Y.Count - 1
                If Y(i).Y_Keep = False Then
                    Y(i).Out = 0
                End If
            Next
        End If
    End Sub
End Class
End Namespace
