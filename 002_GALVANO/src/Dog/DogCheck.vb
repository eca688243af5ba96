Imports dog_net_windows

Namespace GALVANO.Dog
''' <summary>
''' The licence check: asks the dongle for a key of this vendor (VendorCode.strVendorCode). Without
''' one, Init(True) tells the user and ends the program; Init(False) only answers False.
''' </summary>
Public Class DogCheck
    Public Shared Function Init(Prompt As Boolean) As Boolean
        Dim Status As DogStatus
        Using Key As New dog_net_windows.Dog(0)
            Status = Key.Login(VendorCode.strVendorCode)
            If Status = DogStatus.StatusOk Then Key.Logout() : Return True
        End Using
        If Prompt Then
            Select Case Language.SysLanguage
                Case Language.LanguageEnum.英文
                    MessageBox.Show("No licence key (dongle) found: " & Status.ToString & ". The program ends.", "Licence", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Case Else
                    MessageBox.Show("未检测到加密狗（" & Status.ToString & "），程序退出。", "授权", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Select
            Environment.Exit(1)
        End If
        Return False
    End Function
End Class
End Namespace
