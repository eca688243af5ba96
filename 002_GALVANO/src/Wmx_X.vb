Namespace GALVANO
Public Class Wmx_X
    Friend TypeMemAddr As Integer = -1
    Friend Index As Wmx_ControlerBase.CHData
    Public [Module] As Wmx_Module
    Private ReadOnly MyNum As Integer
    Private MyAddr As BaseStructure.CHData
    Public ReadOnly Property Num() As Integer
        Get
            Return MyNum
        End Get
    End Property
    ''' <summary>
    ''' Addr indexes the shared bit table. Actual_Addr gives the hardware channel and bit.
    ''' </summary>
    Public ReadOnly Property Addr As BaseStructure.CHData
        Get
            Return MyAddr
        End Get
    End Property
    Public ReadOnly Property Actual_Addr() As Wmx_ControlerBase.CHData
        Get
            Return Index
        End Get
    End Property
    ''' <summary>
    ''' Reads the bit table, not the hardware. The value is only as fresh as the last refresh of
    ''' PLC.X.
    ''' </summary>
    Public ReadOnly Property Input() As Boolean
        Get
            Return PLC.X(Addr.Addr)
        End Get
    End Property
    Sub New([Module] As Wmx_Module, Num As Integer, Addr As Double, Index As Double)
        Me.Module = [Module]
        MyNum = Num
        MyAddr = New BaseStructure.CHData(Addr)
        Me.Index.Addr = Index
    End Sub
End Class
End Namespace
