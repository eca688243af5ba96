' Abstract base for a node built around one slave info record. Every property except Node_Mode
' reads NodeInfo at call time, so a replaced or changed NodeInfo shows up on the next read.
' Node_Mode reports the Friend field that subclass constructors such as Wmx_IO_Node's assign.
Namespace GALVANO
Public MustInherit Class Wmx_Node

    Public NodeInfo As WMX3ApiCLR.EcApiCLR.EcSlaveInfo
    Friend MyNode_Mode As Wmx_ControlerBase.Node_Type
    ''' <summary>
    ''' VendorId becomes a Vendor_Type value by plain conversion, so an id that matches no named
    ''' member keeps its bare number.
    ''' </summary>
    Public ReadOnly Property Vendor() As Wmx_ControlerBase.Vendor_Type
        Get
            Return NodeInfo.VendorId
        End Get
    End Property
    Public ReadOnly Property ProductCode() As Integer
        Get
            Return NodeInfo.ProductCode
        End Get
    End Property
    Public ReadOnly Property ID() As Integer
        Get
            Return NodeInfo.Id
        End Get
    End Property

    Public ReadOnly Property Node_Mode() As Wmx_ControlerBase.Node_Type
        Get
            Return MyNode_Mode
        End Get
    End Property

    Public ReadOnly Property In_Size As Integer
        Get
            Return NodeInfo.InputSize
        End Get
    End Property

    Public ReadOnly Property Out_Size As Integer
        Get
            Return NodeInfo.OutputSize
        End Get
    End Property

    Public ReadOnly Property InputAddr As Integer
        Get
            Return NodeInfo.InputAddr
        End Get
    End Property

    Public ReadOnly Property OutputAddr As Integer
        Get
            Return NodeInfo.OutputAddr
        End Get
    End Property
End Class
End Namespace
