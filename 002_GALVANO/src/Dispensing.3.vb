' Converts a program step object into its text form by testing its runtime type against the listed
' step classes and delegating to that class's own ToStr. The Dispensing argument is the only
' context each step's ToStr receives. Objects of any other type produce an empty string rather
' than an error, so callers can pass any item without checking its type first.
Imports Garretor.App.WMX3
Imports Garretor.QuintinVision.Dispensing.Step
Imports Garretor.QuintinVision.Motion
Imports Garretor.Repository
Imports Garretor.VisionCore.Base
Imports WMX3ApiCLR
Namespace GALVANO
Partial Public Class Dispensing

#Region "获取解析"
    ''' <summary>
    ''' Dis is declared ByRef, so if a step's ToStr also takes it ByRef and assigns a new instance,
    ''' the caller's variable is replaced too.
    ''' </summary>
    Public Shared Function DJ_GetStr(Obj As Object, ByRef Dis As Dispensing) As String
        ' Select Case True evaluates the TypeOf clauses from top to bottom and runs only the first
        ' that is True. If a listed class ever derives from a class listed above it, objects of
        ' the derived class are formatted by the earlier case.
        Select Case True
            ' Each DirectCast follows a TypeOf test for the same type, so the cast cannot throw
            ' here.
            Case TypeOf Obj Is DJ_Init
                Return DirectCast(Obj, DJ_Init).ToStr(Dis)
            Case TypeOf Obj Is DJ_SetMoveSelect
                Return DirectCast(Obj, DJ_SetMoveSelect).ToStr(Dis)
            Case TypeOf Obj Is DJ_Move
                Return DirectCast(Obj, DJ_Move).ToStr(Dis)
            Case TypeOf Obj Is DJ_Start
                Return DirectCast(Obj, DJ_Start).ToStr(Dis)
            Case TypeOf Obj Is DJ_End
                Return DirectCast(Obj, DJ_End).ToStr(Dis)
            Case TypeOf Obj Is DJ_Line
                Return DirectCast(Obj, DJ_Line).ToStr(Dis)
            Case TypeOf Obj Is DJ_Lines
                Return DirectCast(Obj, DJ_Lines).ToStr(Dis)
            Case TypeOf Obj Is DJ_GroupLine
                Return DirectCast(Obj, DJ_GroupLine).ToStr(Dis)
            Case TypeOf Obj Is DJ_Dot
                Return DirectCast(Obj, DJ_Dot).ToStr(Dis)
            Case TypeOf Obj Is DJ_Delay
                Return DirectCast(Obj, DJ_Delay).ToStr(Dis)
            Case TypeOf Obj Is DJ_Actuate
                Return DirectCast(Obj, DJ_Actuate).ToStr(Dis)
            Case TypeOf Obj Is DJ_Out
                Return DirectCast(Obj, DJ_Out).ToStr(Dis)
            Case TypeOf Obj Is DJ_In
                Return DirectCast(Obj, DJ_In).ToStr(Dis)
            Case TypeOf Obj Is DJ_AxisWait
                Return DirectCast(Obj, DJ_AxisWait).ToStr(Dis)
            Case TypeOf Obj Is DJ_Arc_Pass
                Return DirectCast(Obj, DJ_Arc_Pass).ToStr(Dis)
            Case TypeOf Obj Is DJ_Arc_Cen
                Return DirectCast(Obj, DJ_Arc_Cen).ToStr(Dis)
            Case TypeOf Obj Is DJ_Curve
                Return DirectCast(Obj, DJ_Curve).ToStr(Dis)
            Case TypeOf Obj Is DJ_AxisRun
                Return DirectCast(Obj, DJ_AxisRun).ToStr(Dis)
            Case TypeOf Obj Is DJ_AxisStop
                Return DirectCast(Obj, DJ_AxisStop).ToStr(Dis)
            Case TypeOf Obj Is DJ_Vision
                Return DirectCast(Obj, DJ_Vision).ToStr(Dis)
            Case TypeOf Obj Is DJ_Calculate
                Return DirectCast(Obj, DJ_Calculate).ToStr(Dis)
            Case TypeOf Obj Is DJ_AOI
                Return DirectCast(Obj, DJ_AOI).ToStr(Dis)
            Case TypeOf Obj Is DJ_Altimetry
                Return DirectCast(Obj, DJ_Altimetry).ToStr(Dis)
            Case TypeOf Obj Is DJ_Action
                Return DirectCast(Obj, DJ_Action).ToStr(Dis)
            Case TypeOf Obj Is DJ_Array
                Return DirectCast(Obj, DJ_Array).ToStr(Dis)
            Case TypeOf Obj Is DJ_ArrayEnd
                Return DirectCast(Obj, DJ_ArrayEnd).ToStr(Dis)
            Case TypeOf Obj Is DJ_Goto
                Return DirectCast(Obj, DJ_Goto).ToStr(Dis)
            Case TypeOf Obj Is DJ_Pause
                Return DirectCast(Obj, DJ_Pause).ToStr(Dis)
            Case TypeOf Obj Is DJ_Counter
                Return DirectCast(Obj, DJ_Counter).ToStr(Dis)
            Case TypeOf Obj Is DJ_Judge
                Return DirectCast(Obj, DJ_Judge).ToStr(Dis)
            Case TypeOf Obj Is DJ_Sub
                Return DirectCast(Obj, DJ_Sub).ToStr(Dis)
            Case TypeOf Obj Is DJ_SubEnd
                Return DirectCast(Obj, DJ_SubEnd).ToStr(Dis)
            Case TypeOf Obj Is DJ_CallSub
                Return DirectCast(Obj, DJ_CallSub).ToStr(Dis)
            Case TypeOf Obj Is DJ_ProEnd
                Return DirectCast(Obj, DJ_ProEnd).ToStr(Dis)
            ' A Nothing argument matches no TypeOf test and lands here, as does any unlisted step
            ' class. Both return String.Empty, which callers cannot tell apart from a step whose
            ' ToStr itself returns an empty string.
            Case Else
                Return String.Empty
        End Select
    End Function

#End Region


End Class
End Namespace
