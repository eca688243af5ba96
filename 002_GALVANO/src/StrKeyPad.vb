Namespace GALVANO
''' <summary>
''' Modal text entry: shows SourceValue; on OK StrOutput holds the typed text.
''' </summary>
Public Class StrKeyPad
    Public Property SourceValue As String = ""
    Public Property StrOutput As String = ""
    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        InputText.Text = SourceValue
        StrOutput = SourceValue
    End Sub
    Protected Overrides Sub OnShown(e As EventArgs)
        MyBase.OnShown(e)
        InputText.Focus()
        InputText.SelectAll()
    End Sub
    Private Sub OKButton_Click(sender As Object, e As EventArgs) Handles OKButton.Click
        StrOutput = InputText.Text
    End Sub
End Class
End Namespace
