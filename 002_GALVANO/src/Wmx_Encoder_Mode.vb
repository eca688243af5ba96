' Wraps an encoder slave as a node holding one Wmx_Encoder, which is registered in
' Wmx_ControlerBase.Card.Encoder after construction so its MyNum is its list position. The encoder
' carries a counting mode and a direction setting, and its indexer and Position property both
' forward to EncoderPos.
Imports GALVANO
Imports WMX3ApiCLR.EcApiCLR

Namespace GALVANO
    Public Class Wmx_Encoder_Node : Inherits Wmx_Node
        Public Encoder As Wmx_Encoder
        Public Sub New(ByVal NodeInfo As EcSlaveInfo, ByVal InCount As Integer, ByVal OutCount As Integer, ByVal EncoderCount As Integer, ByVal InputAddr As Integer, ByVal OutputAddr As Integer)
            MyBase.New()
            Me.NodeInfo = NodeInfo
            Me.MyNode_Mode = Wmx_ControlerBase.Node_Type.Encode
            Encoder = New Wmx_Encoder(NodeInfo, 0)
            Wmx_ControlerBase.Card.Encoder.Add(Encoder)
        End Sub
    End Class
    Public Class Wmx_Encoder : Inherits Wmx_Module
        Public Enum EnCode As Short
            AB1 = 0
            AB2 = 1
            AB4 = 2
        End Enum
        ''' <summary>
        ''' Starts as AB4, value 2; the enum is Short-backed with values 0 to 2.
        ''' </summary>
        Public CodeType As EnCode = EnCode.AB4
        ''' <summary>
        ''' 0. 正向
        ''' 1. 反向
        ''' 2. 拨码开关控制
        ''' </summary>
        Public Orientation As Module1.Orientation = Module1.Orientation.正向
        Public Sub New(ByVal NodeInfo As EcSlaveInfo, ByVal Index As Integer)
            MyBase.New()
            Me.NodeInfo = NodeInfo
            ' Read before the node appends this encoder, so the first encoder gets 0.
            Me.MyNum = Wmx_ControlerBase.Card.Encoder.Count
            Me.Index = Index
        End Sub
        Public Property EncoderPos(Optional ByVal PPR As Integer = 1, Optional TurnDistance As Double = 1) As Double
            Get
                Return 0
            End Get
            Set(ByVal value As Double)

            End Set
        End Property
        ''' <summary>
        ''' Two-argument default property, so Encoder(ppr, distance) reads or writes through
        ''' EncoderPos with both values.
        ''' </summary>
        Default Public Property Item(ByVal PPR As Integer, ByVal TurnDistance As Double) As Double
            Get
                Return EncoderPos(PPR, TurnDistance)
            End Get
            Set(ByVal value As Double)
                EncoderPos(PPR, TurnDistance) = value
            End Set
        End Property
        ''' <summary>
        ''' Passes only PPR, so TurnDistance takes EncoderPos's default of 1.
        ''' </summary>
        Public Property Position(ByVal PPR As Integer) As Double
            Get
                Return EncoderPos(PPR)
            End Get
            Set(ByVal value As Double)
                EncoderPos(PPR) = value
            End Set
        End Property
    End Class
End Namespace
