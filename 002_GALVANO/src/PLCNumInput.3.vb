' Refreshes this text box from the PLC, setting whether it is enabled and showing the formatted
' PLC value.
Namespace GALVANO
Partial Public Class PLCNumInput
    Inherits TextBox

    Sub Read()
        ' While the PLC is not running, the enabled state and text keep their last values.
        If Not PLC.PLCRun Then Exit Sub

        Enabled = (PLC.Manual(MyManualNum) Or Not man) And MyEnabled And PLC.User >= MyUser

        Dim Str As String = PLC.DataShowText(Type, ShowMode, DTType, DecimalPlaces, Addr)
        If Not Text = Str Then Text = Str
    End Sub

End Class
End Namespace
