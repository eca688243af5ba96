' Node for a slave info record, with its mode set to IO.
Namespace GALVANO
Public Class Wmx_IO_Node
    Inherits Wmx_Node
    Public IO As Wmx_IO

    Sub New(NodeInfo As WMX3ApiCLR.EcApiCLR.EcSlaveInfo)
        Me.NodeInfo = NodeInfo
        Me.MyNode_Mode = Wmx_ControlerBase.Node_Type.IO
    End Sub

End Class
End Namespace
