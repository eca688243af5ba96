' Hidden, top-docked panel whose combo box edits the MoveSelect index of a DJ_SetMoveSelect
' command. Init lists the MoveOffset entries in the current language, selects the stored index
' through ComboChecked, and calls UpdateCommand with False if MoveSelectChange comes back True. A
' user's pick writes SelectedIndex back to MoveSelect and calls UpdateCommand with True.
Namespace GALVANO
Public Class InterfaceSetMoveSelect
    Friend Obj As Dispensing.DJ_SetMoveSelect
    Friend Loading As Boolean = True
    Private DisControl As DisControl
    Public Sub New()
        Visible = False
        Me.Dock = DockStyle.Top
        ' 此调用是设计器所必需的。
        InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化。

    End Sub
    Friend Sub Init(Obj As Dispensing.DJ_SetMoveSelect, DisControl As DisControl)
        Me.DisControl = DisControl
        Me.Obj = Obj
        ' Setting SelectedIndex below raises the change handler, which exits while Loading is
        ' True.
        Loading = True

        Me.MyComboBox1.Items.Clear()

        Select Case SysLanguage
            Case LanguageEnum.英文
                For i As Integer = 0 To DisControl.Dis.MoveOffset.Count - 1
                    Me.MyComboBox1.Items.Add(DisControl.Dis.MoveOffset.StrE(i))
                Next
            Case Else
                For i As Integer = 0 To DisControl.Dis.MoveOffset.Count - 1
                    Me.MyComboBox1.Items.Add(DisControl.Dis.MoveOffset.Str(i))
                Next
        End Select

        Dim MoveSelectChange As Boolean
        MyComboBox1.SelectedIndex = ComboChecked(Me.MyComboBox1, Me.Obj.MoveSelect, MoveSelectChange)

        If MoveSelectChange Then DisControl.UpdateCommand(Me.Obj, False)

        Loading = False
    End Sub

    Private Sub MyComboBox1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles MyComboBox1.SelectedIndexChanged
        If Changing Then Exit Sub
        If Loading Then Exit Sub
        Obj.MoveSelect = MyComboBox1.SelectedIndex
        Me.DisControl.UpdateCommand(Obj, True)

    End Sub
End Class
End Namespace
