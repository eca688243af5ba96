Namespace GALVANO
''' <summary>
''' Modal choice from the items the caller puts into ComboBox1; SelectedIndex in and out.
''' </summary>
Public Class ComboBoxKeyPad
    Public Property SelectedIndex As Integer
        Get
            Return ComboBox1.SelectedIndex
        End Get
        Set(value As Integer)
            ComboBox1.SelectedIndex = If(value < ComboBox1.Items.Count, value, -1)
        End Set
    End Property
End Class
End Namespace
