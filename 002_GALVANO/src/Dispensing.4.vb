' Rebuilds dispensing program steps from their saved text form, one line at a time. A line is
' split on the Kexian separator, and its first field picks which DJ_ step type to create. The new
' step then reads the whole line itself through its ToObj method, along with the Dispensing
' instance passed in. A step is returned only when ToObj reports success, so callers get either a
' filled step object or Nothing and must check for Nothing before use. Each step type's FileKey is
' the marker that ties a saved line back to its class.
Namespace GALVANO
Partial Public Class Dispensing

    ''' <summary>
    ''' Turns one saved line into a step object. It returns Object so that one function covers every
    ''' step type, and the caller casts or inspects the type. Dis is passed ByRef and forwarded to
    ''' ToObj unchanged, so a step parser that reassigns it also changes the caller's variable.
    ''' Returns Nothing for an unrecognised key or for a line that the chosen step rejects.
    ''' </summary>
    Public Shared Function DJ_SetStr(ByVal Str As String, ByRef Dis As Dispensing) As Object
        ' Only the first field is read here. The remaining fields are left to the step's own
        ' ToObj, which receives the original Str rather than StrArray.
        Dim StrArray As String() = Str.Split(Kexian)
        If StrArray.Length = 0 Then

            Return Nothing
        End If


        ' Cases are tested from top to bottom and the first match wins, so if two step types ever
        ' share a FileKey value, only the earlier case can be reached. For example, a line whose
        ' text before the first separator equals DJ_Line.FileKey lands in the DJ_Line case,
        ' whatever fields follow it.
        Select Case StrArray(0)

            Case DJ_Init.FileKey
                Dim Obj As New DJ_Init
                ' ToObj receives the full line, key field included, and fills the fresh object. A
                ' False result drops the object and the caller sees Nothing, just as for an
                ' unrecognised key, so the two failures cannot be told apart from the return
                ' value.
                If Obj.ToObj(Str, Dis) Then
                    Return Obj
                Else
                    Return Nothing
                End If
            Case DJ_SetMoveSelect.FileKey
                Dim Obj As New DJ_SetMoveSelect
                If Obj.ToObj(Str, Dis) Then
                    Return Obj
                Else
                    Return Nothing
                End If


            Case DJ_Move.FileKey
                Dim Obj As New DJ_Move
                If Obj.ToObj(Str, Dis) Then
                    Return Obj
                Else
                    Return Nothing
                End If
            Case DJ_Start.FileKey
                Dim Obj As New DJ_Start
                If Obj.ToObj(Str, Dis) Then
                    Return Obj
                Else
                    Return Nothing
                End If
            Case DJ_End.FileKey
                Dim Obj As New DJ_End
                If Obj.ToObj(Str, Dis) Then
                    Return Obj
                Else
                    Return Nothing
                End If
            Case DJ_Line.FileKey
                Dim Obj As New DJ_Line
                If Obj.ToObj(Str, Dis) Then
                    Return Obj
                Else
                    Return Nothing
                End If
            Case DJ_Lines.FileKey
                Dim Obj As New DJ_Lines
                If Obj.ToObj(Str, Dis) Then
                    Return Obj
                Else
                    Return Nothing
                End If
            Case DJ_GroupLine.FileKey
                Dim Obj As New DJ_GroupLine
                If Obj.ToObj(Str, Dis) Then
                    Return Obj
                Else
                    Return Nothing
                End If
            Case DJ_Dot.FileKey
                Dim Obj As New DJ_Dot
                If Obj.ToObj(Str, Dis) Then
                    Return Obj
                Else
                    Return Nothing
                End If
            Case DJ_Delay.FileKey
                Dim Obj As New DJ_Delay
                If Obj.ToObj(Str, Dis) Then
                    Return Obj
                Else
                    Return Nothing
                End If
            Case DJ_Actuate.FileKey
                Dim Obj As New DJ_Actuate
                If Obj.ToObj(Str, Dis) Then
                    Return Obj
                Else
                    Return Nothing
                End If
            ' An empty first field is matched here and parsed as a DJ_Out step. This happens for
            ' an empty string, which splits into a single empty element, and for a line that
            ' starts with the separator.
            Case "", DJ_Out.FileKey
                Dim Obj As New DJ_Out
                If Obj.ToObj(Str, Dis) Then
                    Return Obj
                Else
                    Return Nothing
                End If
            ' The empty key has already been caught by the DJ_Out case above, so this branch is
            ' reached only when the key equals DJ_In.FileKey and no earlier case matched.
            Case "", DJ_In.FileKey
                Dim Obj As New DJ_In
                If Obj.ToObj(Str, Dis) Then
                    Return Obj
                Else
                    Return Nothing
                End If
            Case DJ_AxisWait.FileKey
                Dim Obj As New DJ_AxisWait
                If Obj.ToObj(Str, Dis) Then
                    Return Obj
                Else
                    Return Nothing
                End If
            Case DJ_Arc_Pass.FileKey
                Dim Obj As New DJ_Arc_Pass
                If Obj.ToObj(Str, Dis) Then
                    Return Obj
                Else
                    Return Nothing
                End If
            Case DJ_Arc_Cen.FileKey
                Dim Obj As New DJ_Arc_Cen
                If Obj.ToObj(Str, Dis) Then
                    Return Obj
                Else
                    Return Nothing
                End If
            Case DJ_Curve.FileKey
                Dim Obj As New DJ_Curve
                If Obj.ToObj(Str, Dis) Then
                    Return Obj
                Else
                    Return Nothing
                End If
            Case DJ_AxisRun.FileKey
                Dim Obj As New DJ_AxisRun
                If Obj.ToObj(Str, Dis) Then
                    Return Obj
                Else
                    Return Nothing
                End If
            Case DJ_AxisStop.FileKey
                Dim Obj As New DJ_AxisStop
                If Obj.ToObj(Str, Dis) Then
                    Return Obj
                Else
                    Return Nothing
                End If
            Case DJ_Vision.FileKey
                Dim Obj As New DJ_Vision
                If Obj.ToObj(Str, Dis) Then
                    Return Obj
                Else
                    Return Nothing
                End If
            Case DJ_Calculate.FileKey
                Dim Obj As New DJ_Calculate
                If Obj.ToObj(Str, Dis) Then
                    Return Obj
                Else
                    Return Nothing
                End If
            Case DJ_AOI.FileKey
                Dim Obj As New DJ_AOI
                If Obj.ToObj(Str, Dis) Then
                    Return Obj
                Else
                    Return Nothing
                End If
            Case DJ_Altimetry.FileKey
                Dim Obj As New DJ_Altimetry
                If Obj.ToObj(Str, Dis) Then
                    Return Obj
                Else
                    Return Nothing
                End If
            Case DJ_Action.FileKey
                Dim Obj As New DJ_Action
                If Obj.ToObj(Str, Dis) Then
                    Return Obj
                Else
                    Return Nothing
                End If
            Case DJ_Array.FileKey
                Dim Obj As New DJ_Array
                If Obj.ToObj(Str, Dis) Then
                    Return Obj
                Else
                    Return Nothing
                End If
            ' The opening DJ_Array step and its DJ_ArrayEnd marker are parsed as separate,
            ' independent steps. The DJ_Sub and DJ_SubEnd steps below work the same way. This
            ' function keeps no state between calls, so it never checks that an opening step has a
            ' matching end.
            Case DJ_ArrayEnd.FileKey
                Dim Obj As New DJ_ArrayEnd
                If Obj.ToObj(Str, Dis) Then
                    Return Obj
                Else
                    Return Nothing
                End If
            Case DJ_Goto.FileKey
                Dim Obj As New DJ_Goto
                If Obj.ToObj(Str, Dis) Then
                    Return Obj
                Else
                    Return Nothing
                End If
            Case DJ_Pause.FileKey
                Dim Obj As New DJ_Pause
                If Obj.ToObj(Str, Dis) Then
                    Return Obj
                Else
                    Return Nothing
                End If
            Case DJ_Counter.FileKey
                Dim Obj As New DJ_Counter
                If Obj.ToObj(Str, Dis) Then
                    Return Obj
                Else
                    Return Nothing
                End If
            Case DJ_Judge.FileKey
                Dim Obj As New DJ_Judge
                If Obj.ToObj(Str, Dis) Then
                    Return Obj
                Else
                    Return Nothing
                End If
            Case DJ_Sub.FileKey
                Dim Obj As New DJ_Sub
                If Obj.ToObj(Str, Dis) Then
                    Return Obj
                Else
                    Return Nothing
                End If
            Case DJ_SubEnd.FileKey
                Dim Obj As New DJ_SubEnd
                If Obj.ToObj(Str, Dis) Then
                    Return Obj
                Else
                    Return Nothing
                End If
            ' A call step is built from its own line alone, and nothing here confirms that the
            ' subroutine it names exists among the parsed steps.
            Case DJ_CallSub.FileKey
                Dim Obj As New DJ_CallSub
                If Obj.ToObj(Str, Dis) Then
                    Return Obj
                Else
                    Return Nothing
                End If
            Case DJ_ProEnd.FileKey
                Dim Obj As DJ_ProEnd
                If Obj.ToObj(Str, Dis) Then
                    Return Obj
                Else
                    Return Nothing
                End If

            ' Any key that matches none of the FileKey values above yields Nothing rather than
            ' raising an exception.
            Case Else
                Return Nothing
        End Select
    End Function

End Class
End Namespace
