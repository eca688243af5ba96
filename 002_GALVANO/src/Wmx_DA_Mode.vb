' Represents analog output modules on an EtherCAT slave and gives per-channel access to their
' output image. Wmx_DA_Node takes the slave info and a model code, builds one Wmx_DA at offset 0
' and appends it to Wmx_ControlerBase.Card.DA, so the module's MyNum equals its position in that
' list. Wmx_DA reads and writes channel values through Wmx_ControlerBase.InOut, and each typed
' accessor addresses the same 2-byte channel slot. Its constructor advances a caller-held byte
' offset by the module's output size, so consecutive modules can be packed.
Imports GALVANO
Imports WMX3ApiCLR.EcApiCLR

Namespace GALVANO

    Public Class Wmx_DA_Node : Inherits Wmx_Node
        ReadOnly MyMode As Wmx_DA.ModeType
        Public DA As Wmx_DA
        Public ReadOnly Property Mode As Wmx_DA.ModeType
            Get
                Return MyMode
            End Get
        End Property
        Public Sub New(ByVal NodeInfo As EcSlaveInfo, ByVal Mode As Wmx_DA.ModeType)
            MyBase.New()
            Me.NodeInfo = NodeInfo
            Me.MyNode_Mode = Wmx_ControlerBase.Node_Type.DA
            Me.MyMode = Mode
            ' The literal 0 is passed to the ByRef Index, so the byte span that the constructor
            ' adds goes to a temporary and is not seen here.
            DA = New Wmx_DA(NodeInfo, 0, Me.Mode)
            ' Added only after construction, because the Wmx_DA constructor takes Card.DA.Count as
            ' its number; adding first would shift that number by one.
            Wmx_ControlerBase.Card.DA.Add(DA)
        End Sub
    End Class
    Public Class Wmx_DA : Inherits Wmx_Module
        ''' <summary>
        ''' Members are grouped by channel count, and the constructor maps each group to a byte
        ''' span; every member listed here appears in one of its cases.
        ''' </summary>
        Public Enum ModeType As UInt32
            XB6_A08I_8CH = 1680
            XB6_A04I_4CH = 1681

            XB6_A08V_8CH = 1666
            XB6_A04V_4CH = 1667

            EX_5014_4CH = 19
            EX_5114_4CH = 35
            EX_5054_4CH = 20
            EX_5154_4CH = 32
            EX_5254_4CH = 130
            EX_5354_4CH = 131
            EX_5414_4CH = 21
            EX_5454_4CH = 22


            EX_5018_8CH = 118
            EX_5118_8CH = 120
            EX_5058_8CH = 119
            EX_5158_8CH = 121
            EX_5418_8CH = 128
            EX_5458_8CH = 129

            SM_OA04V = 65
            SM_OA04A = 69
            SM_OA08V = 81
            SM_OA08A = 85
        End Enum
        ReadOnly MyMode As ModeType
        Public ReadOnly Property Mode As ModeType
            Get
                Return MyMode
            End Get
        End Property
        ''' <summary>
        ''' Each channel occupies 2 bytes, so channel Num sits at OutputAddr + Index + Num * 2. For
        ''' Index 8 and Num 3, that is OutputAddr + 14. The setter reads first and writes only when
        ''' the value differs.
        ''' </summary>
        Default Public Property [SByte](ByVal Num As Byte) As SByte
            Get
                Dim Out As SByte
                Wmx_ControlerBase.InOut.GetOutAnalogDataChar(OutputAddr + Index + Num * 2, Out)
                Return Out
            End Get
            Set(ByVal value As SByte)
                If Me(Num) <> value Then
                    Wmx_ControlerBase.InOut.SetOutAnalogDataChar(OutputAddr + Index + Num * 2, value)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Reads the channel as an unsigned byte at the same address as the default property, so
        ''' both views share one slot.
        ''' </summary>
        Public Property [Byte](ByVal Num As Byte) As Byte
            Get
                Dim Out As Byte
                Wmx_ControlerBase.InOut.GetOutAnalogDataUChar(OutputAddr + Index + Num * 2, Out)
                Return Out
            End Get
            Set(ByVal value As Byte)
                If Me.Byte(Num) <> value Then
                    Wmx_ControlerBase.InOut.SetOutAnalogDataUChar(OutputAddr + Index + Num * 2, value)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Covers the whole 2-byte channel slot; for Num 0 and Index 0 it spans OutputAddr and
        ''' OutputAddr + 1.
        ''' </summary>
        Public Property [Short](ByVal Num As Byte) As Int16
            Get
                Dim Out As Short
                Wmx_ControlerBase.InOut.GetOutAnalogDataShort(OutputAddr + Index + Num * 2, Out)
                Return Out
            End Get
            Set(ByVal value As Int16)
                If Me.Short(Num) <> value Then
                    Wmx_ControlerBase.InOut.SetOutAnalogDataShort(OutputAddr + Index + Num * 2, value)
                End If
            End Set
        End Property
        Public Property [UShort](ByVal Num As Byte) As UInt16
            Get
                Dim Out As UShort
                Wmx_ControlerBase.InOut.GetOutAnalogDataUShort(OutputAddr + Index + Num * 2, Out)
                Return Out
            End Get
            Set(ByVal value As UInt16)
                If Me.UShort(Num) <> value Then
                    Wmx_ControlerBase.InOut.SetOutAnalogDataUShort(OutputAddr + Index + Num * 2, value)
                End If
            End Set
        End Property
        ''' <summary>
        ''' On entry Index is this module's byte offset in the slave's output area, and on return it
        ''' points just past the module. For example, two SM_OA04V modules starting from Index 0 get
        ''' offsets 0 and 8, and Index ends at 16. An EX 8-channel module takes 20 bytes. A Mode
        ''' outside all cases leaves Index unchanged.
        ''' </summary>
        Public Sub New(ByVal NodeInfo As EcSlaveInfo, ByRef Index As Integer, ByVal Mode As ModeType)
            MyBase.New()
            Me.NodeInfo = NodeInfo
            ' Count is read before the caller adds this module to Card.DA, which gives a
            ' zero-based number.
            Me.MyNum = Wmx_ControlerBase.Card.DA.Count
            Me.Index = Index
            Me.MyMode = Mode
            Select Case Me.Mode
                Case ModeType.SM_OA08V, ModeType.SM_OA08A, ModeType.XB6_A08V_8CH, ModeType.XB6_A08I_8CH
                    Index += 16
                Case ModeType.SM_OA04V, ModeType.SM_OA04A, ModeType.XB6_A04V_4CH, ModeType.XB6_A04I_4CH
                    Index += 8
                Case ModeType.EX_5018_8CH, ModeType.EX_5058_8CH, ModeType.EX_5118_8CH, ModeType.EX_5158_8CH, ModeType.EX_5418_8CH, ModeType.EX_5458_8CH
                    Index += 20
                Case ModeType.EX_5354_4CH, ModeType.EX_5254_4CH, ModeType.EX_5154_4CH, ModeType.EX_5114_4CH, ModeType.EX_5014_4CH, ModeType.EX_5054_4CH, ModeType.EX_5414_4CH, ModeType.EX_5454_4CH
                    Index += 10
            End Select
        End Sub
    End Class
End Namespace
