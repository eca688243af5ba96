' Hidden, top-docked panel tied to a DJ_ProEnd command; Init stores the command and its
' DisControl, raising and lowering Loading around an empty body.
Namespace GALVANO
Public Class InterfaceProEnd
    Friend Obj As Dispensing.DJ_ProEnd
    Friend Loading As Boolean = True
    Private DisControl As DisControl
    Public Sub New()
        Visible = False
        Me.Dock = DockStyle.Top
        ' 此调用是设计器所必需的。
        InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化。
    End Sub
    Friend Sub Init(Obj As Dispensing.DJ_ProEnd, DisControl As DisControl)
        Me.DisControl = DisControl
        Me.Obj = Obj
        Loading = True

        Loading = False
    End Sub
End Class
End Namespace
