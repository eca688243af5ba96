' Builds an analog-input node, creates its single Wmx_AD module at offset 0, and registers that
' module in the shared Card.AD list.
Option Explicit On
Option Infer Off
Imports WMX3ApiCLR
Namespace GALVANO
Public Class Wmx_AD_Node
    Inherits Wmx_Node

    Public AD As Wmx_AD

    Public ReadOnly Property Mode As Wmx_AD.ModeType
        Get
            Return MyMode
        End Get
    End Property
    Private ReadOnly MyMode As Wmx_AD.ModeType

    Public Sub New(NodeInfo As EcApiCLR.EcSlaveInfo, Mode As Wmx_AD.ModeType)
        MyBase.New()
        Me.NodeInfo = NodeInfo
        MyNode_Mode = Wmx_ControlerBase.Node_Type.AD
        MyMode = Mode

        ' The literal 0 is passed ByRef as a temporary, so the constructor's offset advance is
        ' dropped.
        AD = New Wmx_AD(NodeInfo, 0, Mode)
        Wmx_ControlerBase.Card.AD.Add(AD)

    End Sub
End Class
End Namespace
