' Defines nested types for the dispensing class. DisPos bundles a target position with its speed,
' its end speed, two integer markers and a side label. The three enums name segment kinds, side
' and corner labels, and valve or camera modes.
Imports KT_Viewer
Imports WMX3ApiCLR
Imports KT
Imports Garretor.Core
Imports ControllerApi

Namespace GALVANO
Partial Public Class DispensingCCM
    Inherits DispensingXYZCA

    Public Structure DisPos
        Dim Pos As BaseStructure.XYZCAPosition '     ' 点位
        Dim Vel As Double '    ' 速度
        Dim EndVel As Double '    ' 结束速度
        Dim GapPosNum As Integer    '  空无挤出标记
        Dim GapVelNum As Integer    '  速度混个
        Dim Side As DisSideType
    End Structure

    ''' <summary>
    ''' These members take the default ordinals 0 to 6 in declaration order, so inserting a member
    ''' shifts every later value.
    ''' </summary>
    Public Enum DisType
        Init
        Start
        Pass
        [End]
        Corner
        Delay
        Valve '// 有阀的 锡膏
    End Enum
    Public Enum DisSideType
        SideE_L
        SideE_R
        SideN_L
        SideN_R
        SideW_L
        SideW_R
        SideS_L
        SideS_R

        SideE
        SideN
        SideW
        SideS

        SideE_Normal
        SideN_Normal
        SideW_Normal
        SideS_Normal

        SideEN_Corner
        SideWN_Corner

        Null
    End Enum
    Public Enum ValveMode
        Camera
        Valve
        Valve1
        Valve2
    End Enum

End Class
End Namespace
