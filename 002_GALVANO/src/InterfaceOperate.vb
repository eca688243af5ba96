Namespace GALVANO
Public Class InterfaceOperate

    Public Sub New()
        '初始化
        Me.Visible = False
        Me.Dock = DockStyle.Fill
        ' 此调用是设计器所必需的。
        InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化。
    End Sub

    ''' <summary>
    ''' Gives both buttons of each axis (for example PlcButtonX and PlcButtonX_) that axis's Num as
    ''' their read and write address.
    ''' </summary>
    Friend Sub Init(DisControl As DisControl)
        ' X and Y have no null check, so Dis.AxisX and Dis.AxisY must exist before Init is called.
        PlcButtonX.RAddr = DisControl.Dis.AxisX.Num
        PlcButtonX.WAddr = DisControl.Dis.AxisX.Num
        PlcButtonX_.RAddr = DisControl.Dis.AxisX.Num
        PlcButtonX_.WAddr = DisControl.Dis.AxisX.Num
        PlcButtonY.RAddr = DisControl.Dis.AxisY.Num
        PlcButtonY.WAddr = DisControl.Dis.AxisY.Num
        PlcButtonY_.RAddr = DisControl.Dis.AxisY.Num
        PlcButtonY_.WAddr = DisControl.Dis.AxisY.Num
        ' Z, C and A are optional. A missing axis hides its two buttons and leaves their addresses
        ' unchanged. A present axis shows them again, so repeated Init calls follow the current
        ' axis set.
        If DisControl.Dis.AxisZ IsNot Nothing Then
            PlcButtonZ.RAddr = DisControl.Dis.AxisZ.Num
            PlcButtonZ.WAddr = DisControl.Dis.AxisZ.Num
            PlcButtonZ_.RAddr = DisControl.Dis.AxisZ.Num
            PlcButtonZ_.WAddr = DisControl.Dis.AxisZ.Num
            PlcButtonZ.Visible = True
            PlcButtonZ_.Visible = True
        Else
            PlcButtonZ.Visible = False
            PlcButtonZ_.Visible = False
        End If

        If DisControl.Dis.AxisC IsNot Nothing Then
            PlcButtonC.RAddr = DisControl.Dis.AxisC.Num
            PlcButtonC.WAddr = DisControl.Dis.AxisC.Num
            PlcButtonC_.RAddr = DisControl.Dis.AxisC.Num
            PlcButtonC_.WAddr = DisControl.Dis.AxisC.Num
            PlcButtonC.Visible = True
            PlcButtonC_.Visible = True
        Else
            PlcButtonC.Visible = False
            PlcButtonC_.Visible = False
        End If

        If DisControl.Dis.AxisA IsNot Nothing Then
            PlcButtonA.RAddr = DisControl.Dis.AxisA.Num
            PlcButtonA.WAddr = DisControl.Dis.AxisA.Num
            PlcButtonA_.RAddr = DisControl.Dis.AxisA.Num
            PlcButtonA_.WAddr = DisControl.Dis.AxisA.Num
            PlcButtonA.Visible = True
            PlcButtonA_.Visible = True
        Else
            PlcButtonA.Visible = False
            PlcButtonA_.Visible = False
        End If
    End Sub

End Class
End Namespace
