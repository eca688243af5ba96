' Wraps one analog-input module of an EtherCAT slave and reads its channels through the shared
' WMX3 I/O object. The constructor records the module's number and offset, then advances the
' caller's running offset past this module's inputs. Each reader builds a byte address from
' InputAddr, the stored offset and two bytes per channel.
Option Explicit On
Option Infer Off
Imports WMX3ApiCLR
Namespace GALVANO
Public Class Wmx_AD
    Inherits Wmx_Module
    Public ReadOnly Property Mode As ModeType
        Get
            Return MyMode
        End Get
    End Property
    Private ReadOnly MyMode As ModeType
    ''' <summary>
    ''' The constructor uses these values only to sort modes into 8-channel and 4-channel groups.
    ''' </summary>
    Public Enum ModeType As UInteger
        XB6_A80V_8CH = 1602
        XB6_A40V_4CH = 1603
        XB6_A80I_8CH = 1606
        XB6_A40I_4CH = 1607
        XB6_A80TM_8CH = 1616
        XB6_A40TM_4CH = 1617

        EX_4014_4CH = 7
        EX_4114_4CH = 34
        EX_4054_4CH = 8
        EX_4154_4CH = 33
        EX_4414_4CH = 9
        EX_4454_4CH = 16
        EX_4654_4CH = 18
        EX_4754_4CH = 17

        EX_4018_8CH = 104
        EX_4118_8CH = 105
        EX_4058_8CH = 112
        EX_4158_8CH = 113
        EX_4418_8CH = 114
        EX_4458_8CH = 115
        EX_4658_8CH = 117
        EX_4758_8CH = 116

        SM_IA04V = 58
        SM_IA04A = 62

        SM_IA08V = 74
        SM_IA08A = 78

    End Enum


    Public Sub New(NodeInfo As EcApiCLR.EcSlaveInfo, ByRef Index As Integer, Mode As ModeType)
        MyBase.New()
        Me.NodeInfo = NodeInfo
        ' This is read before the module is added to Card.AD, so the first module gets 0, the
        ' second gets 1, and so on.
        Me.MyNum = Wmx_ControlerBase.Card.AD.Count
        ' This is stored before the advance below, so this module keeps the offset it was given.
        Me.Index = Index
        Me.MyMode = Mode

        Select Case Me.Mode
            Case ModeType.SM_IA08V,
                ModeType.SM_IA08A,
                ModeType.EX_4018_8CH,
                ModeType.EX_4118_8CH,
                ModeType.EX_4058_8CH,
                ModeType.EX_4158_8CH,
                ModeType.EX_4418_8CH,
                ModeType.EX_4458_8CH,
                ModeType.EX_4758_8CH,
                ModeType.EX_4658_8CH,
                ModeType.XB6_A80V_8CH, ModeType.XB6_A80I_8CH, ModeType.XB6_A80TM_8CH
                ' Eight channels of two bytes each, so an offset of 0 becomes 16 for the next
                ' module.
                Index += 16
            Case ModeType.EX_4014_4CH,
                ModeType.EX_4054_4CH,
                ModeType.EX_4414_4CH,
                ModeType.EX_4454_4CH,
                ModeType.EX_4754_4CH,
                ModeType.EX_4654_4CH,
                ModeType.EX_4154_4CH, ModeType.EX_4114_4CH,
                ModeType.SM_IA04V,
                ModeType.SM_IA04A,
                ModeType.XB6_A40V_4CH, ModeType.XB6_A40I_4CH, ModeType.XB6_A40TM_4CH
                ' Four channels of two bytes each. A mode not listed leaves the caller's offset
                ' unchanged.
                Index += 8

        End Select

    End Sub

    Default Public ReadOnly Property [SByte](Num As Byte) As SByte
        Get
            Dim Temp As SByte
            ' With Index 16, channel 3 reads InputAddr + 22. The 8-bit readers fetch one byte at
            ' the start of the channel's two-byte slot.
            Wmx_ControlerBase.InOut.GetInAnalogDataChar(InputAddr + Index + Num * 2, Temp)
            Return Temp
        End Get
    End Property

    Public ReadOnly Property [Byte](Num As Byte) As Byte
        Get
            Dim Temp As Byte
            Wmx_ControlerBase.InOut.GetInAnalogDataUChar(InputAddr + Index + Num * 2, Temp)
            Return Temp
        End Get
    End Property

    Public ReadOnly Property [Short](Num As Byte) As Short
        Get
            Dim Temp As Short
            Wmx_ControlerBase.InOut.GetInAnalogDataShort(InputAddr + Index + Num * 2, Temp)
            Return Temp
        End Get
    End Property

    Public ReadOnly Property [UShort](Num As Byte) As UShort
        Get
            Dim Temp As UShort
            Wmx_ControlerBase.InOut.GetInAnalogDataUShort(InputAddr + Index + Num * 2, Temp)
            Return Temp
        End Get
    End Property

End Class
End Namespace
