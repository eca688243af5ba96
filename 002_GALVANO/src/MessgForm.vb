Namespace GALVANO
''' <summary>
''' Modeless "please wait" notice showing str.
''' </summary>
Public Class MessgForm
    Public Property str As String
        Get
            Return MsgLabel.Text
        End Get
        Set(value As String)
            MsgLabel.Text = value
        End Set
    End Property
End Class
End Namespace
