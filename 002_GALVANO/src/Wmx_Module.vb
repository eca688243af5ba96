' Abstract base holding a module's slave info, index and number; Num and both address properties
' are read-only, and the addresses are read from NodeInfo on each access.
Namespace GALVANO
Public MustInherit Class Wmx_Module

    Friend Index As Integer
    Public NodeInfo As WMX3ApiCLR.EcApiCLR.EcSlaveInfo
    Friend MyNum As Integer
    Public ReadOnly Property Num() As Integer
        Get
            Return MyNum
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
