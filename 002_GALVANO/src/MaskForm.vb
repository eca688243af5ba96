Namespace GALVANO
''' <summary>
''' Asks for a product's name and ID (new product, rename). OK closes with DialogResult.OK;
''' Product_Name and Product_ID hold the texts as typed.
''' </summary>
Public Class MaskForm
    Inherits Form
    Friend WithEvents NameBox As New TextBox With {.Name = "NameBox", .Location = New Point(92, 14), .Size = New Size(220, 23)}
    Friend WithEvents IDBox As New TextBox With {.Name = "IDBox", .Location = New Point(92, 46), .Size = New Size(220, 23)}
    Friend WithEvents OKButton As New Button With {.Name = "OKButton", .Location = New Point(142, 84), .Size = New Size(80, 30), .DialogResult = DialogResult.OK}
    Friend WithEvents CancelButton1 As New Button With {.Name = "CancelButton1", .Location = New Point(232, 84), .Size = New Size(80, 30), .DialogResult = DialogResult.Cancel}

    Sub New()
        Dim En = SysLanguage = LanguageEnum.英文
        Controls.Add(New Label With {.Text = If(En, "Name", "车型名称"), .Location = New Point(12, 17), .AutoSize = True})
        Controls.Add(New Label With {.Text = "ID", .Location = New Point(12, 49), .AutoSize = True})
        OKButton.Text = If(En, "OK", "确定")
        CancelButton1.Text = If(En, "Cancel", "取消")
        Controls.AddRange({NameBox, IDBox, OKButton, CancelButton1})
        AcceptButton = OKButton
        CancelButton = CancelButton1
        ClientSize = New Size(328, 126)
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
    End Sub

    Public Property Product_Name As String
        Get
            Return NameBox.Text
        End Get
        Set(value As String)
            NameBox.Text = value
        End Set
    End Property
    Public Property Product_ID As String
        Get
            Return IDBox.Text
        End Get
        Set(value As String)
            IDBox.Text = value
        End Set
    End Property
End Class
End Namespace
