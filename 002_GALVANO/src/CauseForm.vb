Namespace GALVANO
''' <summary>
''' Asks for the reason of a change (NumKeyPad with CauseEN).
''' </summary>
Public Class CauseForm
    Public Property Cause As String
        Get
            Return CauseText.Text
        End Get
        Set(value As String)
            CauseText.Text = value
        End Set
    End Property
    Protected Overrides Sub OnShown(e As EventArgs)
        MyBase.OnShown(e)
        CauseText.Focus()
    End Sub
End Class
End Namespace
