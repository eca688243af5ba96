' Exposes the shared state of the PLC class as properties, most of them thin views onto the relay
' bits R and word registers WR. Each per-program address is offset by ProgramNum * 10, so changing
' ProgramNum moves every pulse, alarm, button and door-count property to another block of
' addresses at once. RunState is kept as a single byte in SaveBase and has no in-memory copy,
' while the remaining fields are plain shared values. Setters guard their inputs differently: some
' clamp, some silently drop out-of-range values, and the relay wrappers pass values straight
' through.
Imports Garretor.App

Imports GALVANO.Module1

Imports PLC_CS

Namespace GALVANO
Partial Public Class PLC

#Region "参数定义"

    Public Shared Property ST06D As List(Of ST06D)

    Public Shared Property FP_Server As FP_Server

    ''' <summary>
    ''' Each read converts the byte stored at SaveBase address 7625090 to RunStateType, and each
    ''' write narrows the enum with CByte, so state values must fit in 0 to 255.
    ''' </summary>
    Public Shared Property RunState As RunStateType
        Get
            Return CType(SaveBase.ReadByte(7625090), RunStateType)
        End Get
        Set(value As RunStateType)
            ' Comparing against the stored value first means assigning the current state again
            ' causes no write to SaveBase.
            If RunState <> value Then
                Task.Run(Sub()
                         End Sub)
                SaveBase.Write(7625090, CByte(value))
            End If
        End Set
    End Property

    Public Shared Property Log_StartHour As Double
        Get
            Return MyLog_StartHour
        End Get
        Set(value As Double)
            ' Only values from 0 to 12 inclusive are kept, rounded to one decimal place; for
            ' example 7.46 is stored as 7.5, while 13 or -1 leave the previous value unchanged and
            ' raise no error.
            Select Case value
                Case 0 To 12
                    MyLog_StartHour = Math.Round(value, 1)
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Reflects St.IsRunning on every read and has no link to the persisted RunState.
    ''' </summary>
    Public Shared ReadOnly Property Runing As Boolean
        Get
            Return St.IsRunning
        End Get
    End Property

    Public Shared Property RunCounter As UInt32
        Get
            Return _RunCounter
        End Get
        Set(value As UInt32)
            _RunCounter = value
        End Set
    End Property

    Private Shared _User As _User

    Public Shared Property User As _User
        Get
            Return _User
        End Get
        Set(value As _User)
            _User = value
        End Set
    End Property


    Public Shared Property DoorCount As UInt16
        Get
            ' The register for program n is WR(908 + n * 10), e.g. WR(928) when ProgramNum is 2.
            ' Reading clamps the register into 0 to 32 and writes the clamped value back, so
            ' calling the getter can change PLC memory.
            If WR(908 + ProgramNum * 10).U < 0 Then WR(908 + ProgramNum * 10).U = 0
            If WR(908 + ProgramNum * 10).U > 32 Then WR(908 + ProgramNum * 10).U = 32
            Return WR(908 + ProgramNum * 10).U
        End Get
        Set(value As UInt16)
            ' Only 0 to 32 are accepted; values above 32 are ignored and the register keeps its old
            ' value.
            If value >= 0 AndAlso value <= 32 Then WR(908 + ProgramNum * 10).U = value
        End Set
    End Property

    ''' <summary>
    ''' 对话正在处理中
    ''' </summary>
    Public Shared Property DotBusy As Boolean
        Get
            Return _DotBusy
        End Get
        Set(value As Boolean)
            _DotBusy = value
        End Set
    End Property

    ''' <summary>
    ''' These timer and counter values are not tied to R or WR; each holds whatever was last
    ''' assigned and starts at zero.
    ''' </summary>
    Private Shared _InternalTimStart As UInt16
    ''' <summary>
    ''' 定时器开始时间寄存器
    ''' </summary>
    Public Shared Property InternalTimStart As UInt16
        Get
            Return _InternalTimStart
        End Get
        Set(value As UInt16)
            _InternalTimStart = value
        End Set
    End Property

    Private Shared _InternalCtStart As UInt16
    ''' <summary>
    ''' 计数器开始计数时间寄存器
    ''' </summary>
    Public Shared Property InternalCtStart As UInt16
        Get
            Return _InternalCtStart
        End Get
        Set(value As UInt16)
            _InternalCtStart = value
        End Set
    End Property

    Private Shared _InternalTimAddr As UInt16

    ''' <summary>
    ''' 内部时间使用的地址
    ''' </summary>
    Friend Shared Property InternalTimAddr As UInt16
        Get
            Return _InternalTimAddr
        End Get
        Set(value As UInt16)
            _InternalTimAddr = value
        End Set
    End Property




    Public Shared Property SNum As UInt16

    ''' <summary>
    ''' All Pulse_* bits share the base 900 + ProgramNum * 10 and differ only by the fractional part
    ''' .00 to .07, ordered from 100 ms up to 1 h; for ProgramNum = 1, Pulse_1s is R(910.03). The
    ''' setters write straight to the relay with no checks.
    ''' </summary>
    Public Shared Property Pulse_100ms As Boolean
        Get
            Return R(900 + ProgramNum * 10)
        End Get
        Set(value As Boolean)
            R(900 + ProgramNum * 10) = value
        End Set
    End Property

    Public Shared Property Pulse_200ms As Boolean
        Get
            Return R(900.01 + ProgramNum * 10)
        End Get
        Set(value As Boolean)
            R(900.01 + ProgramNum * 10) = value
        End Set
    End Property

    Public Shared Property Pulse_500ms As Boolean
        Get
            Return R(900.02 + ProgramNum * 10)
        End Get
        Set(value As Boolean)
            R(900.02 + ProgramNum * 10) = value
        End Set
    End Property

    Public Shared Property Pulse_1s As Boolean
        Get
            Return R(900.03 + ProgramNum * 10)
        End Get
        Set(value As Boolean)
            R(900.03 + ProgramNum * 10) = value
        End Set
    End Property

    Public Shared Property Pulse_5s As Boolean
        Get
            Return R(900.04 + ProgramNum * 10)
        End Get
        Set(value As Boolean)
            R(900.04 + ProgramNum * 10) = value
        End Set
    End Property

    Public Shared Property Pulse_10s As Boolean
        Get
            Return R(900.05 + ProgramNum * 10)
        End Get
        Set(value As Boolean)
            R(900.05 + ProgramNum * 10) = value
        End Set
    End Property

    Public Shared Property Pulse_1min As Boolean
        Get
            Return R(900.06 + ProgramNum * 10)
        End Get
        Set(value As Boolean)
            R(900.06 + ProgramNum * 10) = value
        End Set
    End Property

    Public Shared Property Pulse_1h As Boolean
        Get
            Return R(900.07 + ProgramNum * 10)
        End Get
        Set(value As Boolean)
            R(900.07 + ProgramNum * 10) = value
        End Set
    End Property

#End Region


    ''' <summary>
    ''' The alarm, mode and button bits use the next base, 901 + ProgramNum * 10, with fractions .00
    ''' to .12. Because the two bases always differ by one within a program's block of ten, these
    ''' bits never land on the pulse bits; ProgramNum 1 puts 报警 at R(911).
    ''' </summary>
    Public Shared Property 报警 As Boolean
        Get
            Return R(901 + ProgramNum * 10)
        End Get
        Set(value As Boolean)
            R(901 + ProgramNum * 10) = value
        End Set
    End Property


    Public Shared Property 严重报警 As Boolean
        Get
            Return R(901.01 + ProgramNum * 10)
        End Get
        Set(value As Boolean)
            R(901.01 + ProgramNum * 10) = value
        End Set
    End Property

    Public Shared Property 次要报警 As Boolean
        Get
            Return R(901.02 + ProgramNum * 10)
        End Get
        Set(value As Boolean)
            R(901.02 + ProgramNum * 10) = value
        End Set
    End Property

    Public Shared Property 换材报警 As Boolean
        Get
            Return R(901.03 + ProgramNum * 10)
        End Get
        Set(value As Boolean)
            R(901.03 + ProgramNum * 10) = value
        End Set
    End Property

    Public Shared Property 报警消音 As Boolean
        Get
            Return R(901.04 + ProgramNum * 10)
        End Get
        Set(value As Boolean)
            R(901.04 + ProgramNum * 10) = value
        End Set
    End Property

    Public Shared Property 手动选择 As Boolean
        Get
            Return R(901.05 + ProgramNum * 10)
        End Get
        Set(value As Boolean)
            R(901.05 + ProgramNum * 10) = value
        End Set
    End Property

    Public Shared Property 自动选择 As Boolean
        Get
            Return R(901.06 + ProgramNum * 10)
        End Get
        Set(value As Boolean)
            R(901.06 + ProgramNum * 10) = value
        End Set
    End Property

    ''' <summary>
    ''' 回零按钮, 停止按钮, 启动按钮 and 暂停按钮 continue the same 901 block at .07 to .10, read and written like
    ''' the alarm bits above.
    ''' </summary>
    Public Shared Property 回零按钮 As Boolean
        Get
            Return R(901.07 + ProgramNum * 10)
        End Get
        Set(value As Boolean)
            R(901.07 + ProgramNum * 10) = value
        End Set
    End Property
    Public Shared Property 停止按钮 As Boolean
        Get
            Return R(901.08 + ProgramNum * 10)
        End Get
        Set(value As Boolean)
            R(901.08 + ProgramNum * 10) = value
        End Set
    End Property
    Public Shared Property 启动按钮 As Boolean
        Get
            Return R(901.09 + ProgramNum * 10)
        End Get
        Set(value As Boolean)
            R(901.09 + ProgramNum * 10) = value
        End Set
    End Property
    ''' <summary>
    ''' 901.1 is the same number as 901.10, so this bit follows 901.09 and precedes 901.11; writing
    ''' 901.01 here would instead share the address of 严重报警.
    ''' </summary>
    Public Shared Property 暂停按钮 As Boolean
        Get
            Return R(901.1 + ProgramNum * 10)
        End Get
        Set(value As Boolean)
            R(901.1 + ProgramNum * 10) = value
        End Set
    End Property
    Public Shared Property 报警复位按钮 As Boolean
        Get
            Return R(901.11 + ProgramNum * 10)
        End Get
        Set(value As Boolean)
            R(901.11 + ProgramNum * 10) = value
        End Set
    End Property
    ''' <summary>
    ''' The last bit of the 901 block, at .12; any new bit added after it would continue from .13
    ''' under the same ProgramNum offset.
    ''' </summary>
    Public Shared Property 系统压力开关 As Boolean
        Get
            Return R(901.12 + ProgramNum * 10)
        End Get
        Set(value As Boolean)
            R(901.12 + ProgramNum * 10) = value
        End Set
    End Property

End Class
End Namespace
