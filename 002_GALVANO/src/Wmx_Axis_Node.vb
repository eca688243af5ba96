' Wraps a slave as an axis node: the constructor stores the slave info and mode, marks the node
' type as Axis, then creates a Wmx_Axis and adds it to Card.Axis.
Namespace GALVANO
Public Class Wmx_Axis_Node : Inherits Wmx_Node

    Private ReadOnly MyMode As GALVANO.Wmx_Axis.ModeType
    Public ReadOnly Property Mode As GALVANO.Wmx_Axis.ModeType
        Get
            Return MyMode
        End Get
    End Property
    Public Sub New(ByVal NodeInfo As WMX3ApiCLR.EcApiCLR.EcSlaveInfo, Mode As Wmx_Axis.ModeType)
        '获取轴节点信息
        MyBase.NodeInfo = NodeInfo
        MyBase.MyNode_Mode = Wmx_ControlerBase.Node_Type.Axis
        MyMode = Mode
        ' Reads Me.Mode, so MyMode must be assigned before this line.
        Axis = New GALVANO.Wmx_Axis(NodeInfo, 0, Me.Mode)
        Card.Axis.Add(Axis)
    End Sub
    Public Axis As GALVANO.Wmx_Axis
End Class
End Namespace
