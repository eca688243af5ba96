Namespace GALVANO
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class DJForm
    Inherits PLCForm

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Product1 and the alarm list are shared and outlive this form.
            If disposing Then ProductPage.Controls.Remove(PLC.Product1) : Controls.Remove(Alm.ListView1)
            If disposing AndAlso components IsNot Nothing Then components.Dispose()
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents CommandBar As FlowLayoutPanel
    Friend WithEvents ManualButton As PLCButton
    Friend WithEvents AutoButton As PLCButton
    Friend WithEvents HomeButton As PLCButton
    Friend WithEvents StartButton As PLCButton
    Friend WithEvents PauseButton As PLCButton
    Friend WithEvents StopButton As PLCButton
    Friend WithEvents ResetButton As PLCButton
    Friend WithEvents IOButton As MyButton
    Friend WithEvents AxisButton As MyButton
    Friend WithEvents RS485Button As MyButton
    Friend WithEvents NT60Button As MyButton
    Friend WithEvents BKButton As MyButton
    Friend WithEvents UserButton As MyButton
    Friend WithEvents LoginButton As MyButton
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents ProductPage As TabPage
    Friend WithEvents RefreshTimer As Timer

    ''' <summary>
    ''' Layout in code: the command bar docked on top, the tabs filling the rest.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        RefreshTimer = New Timer(components) With {.Interval = 100}
        CommandBar = New FlowLayoutPanel With {.Name = "CommandBar", .Dock = DockStyle.Top, .Height = 52, .Padding = New Padding(4)}
        TabControl1 = New TabControl With {.Name = "TabControl1", .Dock = DockStyle.Fill}
        ProductPage = New TabPage With {.Name = "ProductPage", .Text = "产品"}
        Dim mk = Function(n As String, t As String) New PLCButton With {.Name = n, .Text = t, .OffShowText = t, .OnShowText = t, .Size = New Size(66, 40), .RType = Bit_Type.R, .WType = Bit_Type.R, .SetType = _SetType.复归型, .Door = False, .UserNum = _User.操作员, .OnColor = Color.Lime, .OffColor = SystemColors.Control}
        ManualButton = mk("ManualButton", "手动")
        AutoButton = mk("AutoButton", "自动")
        HomeButton = mk("HomeButton", "回零")
        StartButton = mk("StartButton", "启动")
        PauseButton = mk("PauseButton", "暂停")
        StopButton = mk("StopButton", "停止")
        ResetButton = mk("ResetButton", "报警复位")
        Dim screen = Function(n As String, t As String, u As _User) New MyButton With {.Name = n, .Text = t, .Size = New Size(66, 40), .Door = False, .UserNum = u}
        ManualButton.SetType = _SetType.切换开关
        AutoButton.SetType = _SetType.切换开关
        IOButton = screen("IOButton", "IO", _User.操作员)
        AxisButton = screen("AxisButton", "轴", _User.操作员)
        RS485Button = screen("RS485Button", "RS485", _User.工程师)
        NT60Button = screen("NT60Button", "NT60", _User.操作员)
        BKButton = screen("BKButton", "参数", _User.操作员)
        UserButton = screen("UserButton", "用户", UserForm.User)
        LoginButton = screen("LoginButton", "登录", _User.来宾)
        SuspendLayout()
        CommandBar.Controls.AddRange(New Control() {ManualButton, AutoButton, HomeButton, StartButton, PauseButton, StopButton, ResetButton, IOButton, AxisButton, RS485Button, NT60Button, BKButton, UserButton, LoginButton})
        TabControl1.TabPages.Add(ProductPage)
        Controls.Add(TabControl1)
        Controls.Add(CommandBar)
        AutoScaleMode = AutoScaleMode.None
        ClientSize = New Size(1024, 700)
        StartPosition = FormStartPosition.CenterScreen
        Name = "DJForm"
        Text = "点胶"
        ResumeLayout(False)
    End Sub
End Class
End Namespace
