Namespace GALVANO
''' <summary>
''' Edits the remark and the explanation of one address.
''' </summary>
Public Class RemarksEditForm
    Public Property Remarks As String
        Get
            Return RemarksText.Text
        End Get
        Set(value As String)
            RemarksText.Text = value
        End Set
    End Property
    Public Property Explain As String
        Get
            Return ExplainText.Text
        End Get
        Set(value As String)
            ExplainText.Text = value
        End Set
    End Property
End Class
End Namespace
