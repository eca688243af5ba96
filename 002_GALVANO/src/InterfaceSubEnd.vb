' Hidden, top-docked panel bound to a DJ_SubEnd; Init stores that object and the DisControl,
' holding Loading True during setup and clearing it afterwards.
Namespace GALVANO
Public Class InterfaceSubEnd
    Friend Obj As Dispensing.DJ_SubEnd
    Friend Loading As Boolean = True
    Dim DisControl As DisControl
    Sub New()
        Visible = False
        Dock = DockStyle.Top

        ' 此调用是设计器所必需的。
        InitializeComponent()
    End Sub

    Friend Sub Init(Obj As Dispensing.DJ_SubEnd, DisControl As DisControl)
        Me.DisControl = DisControl
        Me.Obj = Obj
        Loading = True
        Dim check As Boolean
        If check Then DisControl.UpdateCommand(Me.Obj, False)
        Loading = False
    End Sub
End Class
End Namespace
