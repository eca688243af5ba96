' One Boolean output point that keeps the PLC.Y entry at Addr.Addr in step with the device bit at
' Actual_Addr's CH and No. Out writes the device and then the entry. SetOut and SetOut1 push the
' entry to the device, and GetOut pulls the device bit back into the entry. Y_EX switches
' direction: while it is set, Out ignores writes and SetOut reads instead of writing.
Namespace GALVANO
Public Class Wmx_Y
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
    Private MyY_EX As Boolean
    Private MyY_Keep As Boolean
    Public Property Y_EX() As Boolean
        Get
            Return MyY_EX
        End Get
        Set(value As Boolean)
            MyY_EX = value
        End Set
    End Property
    Public Property Y_Keep() As Boolean
        Get
            Return MyY_Keep
        End Get
        Set(value As Boolean)
            MyY_Keep = value
        End Set
    End Property
    Public Property Out() As Boolean
        Get
            Return PLC.Y(Addr.Addr)
        End Get
        Set(value As Boolean)
            ' While Y_EX is set, the assignment is dropped entirely, and neither the device bit
            ' nor PLC.Y changes.
            If Y_EX Then
                Exit Property
            End If
            Dim RErr As Integer
            ' CInt(True) is -1 in VB, so Math.Abs maps True to 1 and False to 0 for SetOutBit.
            RErr = Wmx_ControlerBase.InOut.SetOutBit(Actual_Addr.CH, Actual_Addr.No, Math.Abs(CInt(value)))
            Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.IO, "設置IO輸出狀態", RErr)
            ' PLC.Y is updated only after the device call and its ErrProcess report.
            PLC.Y(Addr.Addr) = value
        End Set
    End Property
    ''' <summary>
    ''' Pushes the PLC.Y entry to the device whether or not Y_EX is set.
    ''' </summary>
    Friend Sub SetOut1()
        Dim RErr As Integer
        RErr = Wmx_ControlerBase.InOut.SetOutBit(Actual_Addr.CH, Actual_Addr.No, Math.Abs(CInt(PLC.Y(Addr.Addr))))
        Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.IO, "設置IO輸出狀態", RErr)
    End Sub
    Friend Sub SetOut()
        If Y_EX Then
            PLC.Y(Addr.Addr) = GetOut()
        Else
            Dim RErr As Integer
            RErr = Wmx_ControlerBase.InOut.SetOutBit(Actual_Addr.CH, Actual_Addr.No, Math.Abs(CInt(PLC.Y(Addr.Addr))))
            Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.IO, "設置IO輸出狀態", RErr)
        End If

    End Sub
    Friend Function GetOut() As Boolean
        Dim RErr As Integer
        Dim V As Byte
        RErr = Wmx_ControlerBase.InOut.GetOutBit(Actual_Addr.CH, Actual_Addr.No, V)
        Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.IO, "讀取IO輸出狀態", RErr)
        ' The byte read back is stored in PLC.Y, and the return value is then read from that
        ' entry.
        PLC.Y(Addr.Addr) = V
        GetOut = PLC.Y(Addr.Addr)
    End Function
    Sub New([Module] As Wmx_Module, Num As Integer, Addr As Double, Index As Double)
        Me.Module = [Module]
        MyNum = Num
        MyAddr = New BaseStructure.CHData(Addr)
        Me.Index.Addr = Index
    End Sub
End Class
End Namespace
