' Windows Forms controls that switch their own Enabled state from shared PLC data, plus a label
' with a localizable caption. Each control's designer properties in the "PLC" category set its
' conditions: a manual-mode flag at an index, for the button also a door-closed flag, an external
' enable switch, and a minimum user level. Those conditions take effect only when Read is called,
' and nothing in these classes calls it. MyNumericUpDown also sends mouse clicks to the shared
' PLC.NumKeyPad dialog. It undoes a value change that jumps further than MaxDifferent from the
' last accepted value while PLC.Runing is set.
Imports System.ComponentModel

Namespace GALVANO
Public Class MyButton
    Inherits Button
    Public Sub New()
        MyBase.New()
        ' Anchor 0 is AnchorStyles.None, so the button keeps its position and size when the parent
        ' resizes; with TabStop off the Tab key skips it.
        Me.Anchor = 0
        Me.TabStop = False
    End Sub
    ''' <summary>
    ''' Read requires PLC.User &gt;= this value, so it is the lowest user level that may use the
    ''' control, compared by the enum's numeric order.
    ''' </summary>
    Dim MyUser As _User = _User.操作员
    ''' <summary>
    ''' When True, Read also requires PLC.Manual(MyManualNum) to be set; when False the manual term
    ''' is always satisfied.
    ''' </summary>
    Dim Man As Boolean = False
    Dim MyManualNum As Integer = 0
    ''' <summary>
    ''' Defaults to True, so a new button needs its door closed unless the designer turns this off.
    ''' </summary>
    Dim MyDoor As Boolean = True
    ''' <summary>
    ''' An index into PLC.DoorClose; Read uses it only when it is below PLC.DoorCount and otherwise
    ''' falls back to door 0.
    ''' </summary>
    Dim MyDoorNum As UInt16 = 0
    ''' <summary>
    ''' ANDed into Read, so code can force the button off whatever the PLC state is.
    ''' </summary>
    Dim MyEnabled As Boolean = True
    <Category("PLC"), Browsable(True), Description("手动状态下运行")>
    Public Property Manual() As Boolean
        Get
            Return Man
        End Get
        Set(ByVal value As Boolean)
            Man = value
        End Set
    End Property
    <Category("PLC"), Browsable(True), Description("手动编号")>
    Public Property ManualNum() As Integer
        Get
            Return MyManualNum
        End Get
        Set(ByVal value As Integer)
            MyManualNum = value
        End Set
    End Property
    <Category("PLC"), Browsable(True), Description("安全门关闭状态下运行")>
    Public Property Door() As Boolean
        Get
            Return MyDoor
        End Get
        Set(ByVal value As Boolean)
            MyDoor = value
        End Set
    End Property
    <Category("PLC"), Browsable(True), Description("安全门编号")>
    Public Property DoorNum() As UInt16
        Get
            Return MyDoorNum
        End Get
        Set(ByVal value As UInt16)
            MyDoorNum = value
        End Set
    End Property
    <Category("PLC"), Browsable(True), Description("操作用户")>
    Public Property UserNum() As _User
        Get
            Return MyUser
        End Get
        Set(ByVal value As _User)
            MyUser = value
        End Set
    End Property
    <Category("PLC"), Browsable(True), Description("外部控制")>
    Public Property EEnabled() As Boolean
        Get
            Return MyEnabled
        End Get
        Set(ByVal value As Boolean)
            MyEnabled = value
        End Set
    End Property
    Public Sub Read()
        ' For example, with PLC.DoorCount = 2, DoorNum 1 reads PLC.DoorClose(1), while DoorNum 5
        ' takes the else branch and reads PLC.DoorClose(0).
        If MyDoorNum < PLC.DoorCount Then
            ' All four terms must hold. "Or Not flag" makes the manual and door checks optional.
            ' VB's Or and And do not short-circuit, so PLC.Manual and PLC.DoorClose are read even
            ' when their flags are off.
            MyBase.Enabled = (PLC.Manual(MyManualNum) Or Not Man) And (PLC.DoorClose(MyDoorNum) Or Not MyDoor) And MyEnabled And PLC.User >= MyUser
        Else
            MyBase.Enabled = (PLC.Manual(MyManualNum) Or Not Man) And (PLC.DoorClose(0) Or Not MyDoor) And MyEnabled And PLC.User >= MyUser
        End If
    End Sub
End Class

''' <summary>
''' Same gating as MyButton but with no door condition.
''' </summary>
Public Class MyCheckBox
    Inherits CheckBox
    Public Sub New()
        MyBase.New()
        Me.Anchor = 0
        Me.TabStop = False
    End Sub
    Dim MyUser As _User = _User.操作员
    Dim man As Boolean = False
    Dim MyEnabled As Boolean = True
    Dim MyManualNum As Integer = 0


    <Browsable(True), Description("手动状态下运行"), Category("PLC")> _
    Public Property Manual() As Boolean
        Get
            Return man
        End Get
        Set(ByVal value As Boolean)
            man = value
        End Set
    End Property
    <Browsable(True), Description("手动编号"), Category("PLC")> _
    Public Property ManualNum() As Integer
        Get
            Return MyManualNum
        End Get
        Set(ByVal value As Integer)
            MyManualNum = value
        End Set
    End Property

    <Category("PLC"), Browsable(True), Description("操作用户")>
    Public Property UserNum() As _User
        Get
            Return MyUser
        End Get
        Set(ByVal value As _User)
            MyUser = value
        End Set
    End Property

    <Category("PLC"), Browsable(True), Description("外部控制")>
    Public Property EEnabled() As Boolean
        Get
            Return MyEnabled
        End Get
        Set(ByVal value As Boolean)
            MyEnabled = value
        End Set
    End Property
    Sub Read()
        ' Enabled only if the manual condition (when Manual is set) holds, EEnabled is True and
        ' PLC.User is at least UserNum.
        MyBase.Enabled = (PLC.Manual(MyManualNum) Or Not man) And MyEnabled And PLC.User >= MyUser
    End Sub
End Class

''' <summary>
''' Same gating as MyCheckBox, applied to a drop-down list.
''' </summary>
Public Class MyComboBox
    Inherits ComboBox
    Public Sub New()
        MyBase.New()
        ' DropDownList lets the user pick only existing items; typed text is not accepted.
        DropDownStyle = ComboBoxStyle.DropDownList
        Me.Anchor = 0
        Me.TabStop = False
    End Sub
    Dim MyUser As _User = _User.操作员
    Dim man As Boolean = False
    Dim MyEnabled As Boolean = True
    Dim MyManualNum As Integer = 0


    <Category("PLC"), Browsable(True), Description("手动状态下运行")> _
    Public Property Manual() As Boolean
        Get
            Return man
        End Get
        Set(ByVal value As Boolean)
            man = value
        End Set
    End Property
    <Category("PLC"), Browsable(True), Description("手动编号")> _
    Public Property ManualNum() As Integer
        Get
            Return MyManualNum
        End Get
        Set(ByVal value As Integer)
            MyManualNum = value
        End Set
    End Property
    <Category("PLC"), Browsable(True), Description("操作用户")>
    Public Property UserNum() As _User
        Get
            Return MyUser
        End Get
        Set(ByVal value As _User)
            MyUser = value
        End Set
    End Property

    <Category("PLC"), Browsable(True), Description("外部控制")>
    Public Property EEnabled() As Boolean
        Get
            Return MyEnabled
        End Get
        Set(ByVal value As Boolean)
            MyEnabled = value
        End Set
    End Property
    Sub Read()
        MyBase.Enabled = (PLC.Manual(MyManualNum) Or Not man) And MyEnabled And PLC.User >= MyUser
    End Sub
End Class

''' <summary>
''' Same gating as MyCheckBox, applied to a DoubleTrackBar.
''' </summary>
Public Class MyDoubleTrackBar
    Inherits DoubleTrackBar
    Public Sub New()
        MyBase.New()
        ' SetDefaults runs before Anchor and TabStop are assigned, so the two values set below are
        ' the ones that remain.
        SetDefaults()
        Me.Anchor = 0
        Me.TabStop = False
    End Sub
    Dim MyUser As _User = _User.操作员
    Dim man As Boolean = False
    Dim MyEnabled As Boolean = True
    Dim MyManualNum As Integer = 0


    <Category("PLC"), Browsable(True), Description("手动状态下运行")> _
    Public Property Manual() As Boolean
        Get
            Return man
        End Get
        Set(ByVal value As Boolean)
            man = value
        End Set
    End Property
    <Category("PLC"), Browsable(True), Description("手动编号")> _
    Public Property ManualNum() As Integer
        Get
            Return MyManualNum
        End Get
        Set(ByVal value As Integer)
            MyManualNum = value
        End Set
    End Property
    <Category("PLC"), Browsable(True), Description("操作用户")> _
    Public Property UserNum() As _User
        Get
            Return MyUser
        End Get
        Set(ByVal value As _User)
            MyUser = value
        End Set
    End Property
    <Category("PLC"), Browsable(True), Description("外部控制")> _
    Public Property EEnabled() As Boolean
        Get
            Return MyEnabled
        End Get
        Set(ByVal value As Boolean)
            MyEnabled = value
        End Set
    End Property
    Sub Read()
        MyBase.Enabled = (PLC.Manual(MyManualNum) Or Not man) And MyEnabled And PLC.User >= MyUser
    End Sub
End Class

''' <summary>
''' Holds a caption string for designer use only; it has no Read and no PLC gating.
''' </summary>
Public Class MyLabel
    Inherits Label
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Nothing until the Headlinet property is set.
    ''' </summary>
    Dim MyHeadlinet As String
    ''' <summary>
    ''' Localizable lets the designer store Headlinet per culture in the form's resources.
    ''' </summary>
    <Category("PLC"), Browsable(True), Description("文本标题")> _
    <Localizable(True)> _
    Public Property Headlinet() As String
        Get
            Return MyHeadlinet
        End Get
        Set(ByVal value As String)
            MyHeadlinet = value
        End Set
    End Property
End Class

''' <summary>
''' Same gating as MyCheckBox, applied to a masked text box.
''' </summary>
Public Class MyMaskedTextBox
    Inherits MaskedTextBox
    Public Sub New()
        MyBase.New()
        Me.Anchor = 0
        Me.TabStop = False
    End Sub
    Dim MyUser As _User = _User.操作员
    Dim man As Boolean = False
    Dim MyEnabled As Boolean = True
    Dim MyManualNum As Integer = 0

    <Category("PLC"), Browsable(True), Description("手动状态下运行")> _
    Public Property Manual() As Boolean
        Get
            Return man
        End Get
        Set(ByVal value As Boolean)
            man = value
        End Set
    End Property
    <Category("PLC"), Browsable(True), Description("手动编号")> _
    Public Property ManualNum() As Integer
        Get
            Return MyManualNum
        End Get
        Set(ByVal value As Integer)
            MyManualNum = value
        End Set
    End Property
    <Category("PLC"), Browsable(True), Description("操作用户")> _
    Public Property UserNum() As _User
        Get
            Return MyUser
        End Get
        Set(ByVal value As _User)
            MyUser = value
        End Set
    End Property
    <Category("PLC"), Browsable(True), Description("外部控制")> _
    Public Property EEnabled() As Boolean
        Get
            Return MyEnabled
        End Get
        Set(ByVal value As Boolean)
            MyEnabled = value
        End Set
    End Property
    Sub Read()
        MyBase.Enabled = (PLC.Manual(MyManualNum) Or Not man) And MyEnabled And PLC.User >= MyUser
    End Sub
End Class

''' <summary>
''' Gated like the other controls. Mouse clicks open the shared numeric keypad, and ValueChanged can
''' undo large jumps.
''' </summary>
Public Class MyNumericUpDown
    Inherits NumericUpDown
    Public Sub New()
        MyBase.New()
        Me.Anchor = 0
        Me.TabStop = False
        BackColor = Color.DarkBlue
        ForeColor = Color.Yellow
    End Sub
    ''' <summary>
    ''' Exposed as ZShowText; nothing in this class reads it.
    ''' </summary>
    Dim MyShowText As String = ""
    Dim MyUser As _User = _User.操作员
    Dim man As Boolean = False
    Dim MyManualNum As Integer = 0
    Dim MyEnabled As Boolean = True
    ''' <summary>
    ''' 0 turns the jump check in ValueChanged off; the sign is ignored because the check takes
    ''' Math.Abs.
    ''' </summary>
    Dim MyMaxDifferent As Double = 0
    ''' <summary>
    ''' Marks that no value has been accepted yet; while it holds, ValueChanged accepts any change.
    ''' </summary>
    Dim MyValue As Double = -999999999
    ''' <summary>
    ''' Affects only the left button; middle and right clicks always open the keypad.
    ''' </summary>
    Dim MyClickEdit As Boolean = True
    <Browsable(True), Description("单击编辑"), Category("PLC")> _
   Public Property ClickEdit() As Boolean
        Get
            Return MyClickEdit
        End Get
        Set(ByVal value As Boolean)
            MyClickEdit = value
        End Set
    End Property
    <Category("PLC"), Browsable(True), Description("数字键盘显示文本")> _
    <Localizable(True)> _
    Public Property ZShowText() As String
        Get
            Return MyShowText
        End Get
        Set(ByVal value As String)
            MyShowText = value
        End Set
    End Property
    <Category("PLC"), Browsable(True), Description("手动状态下运行")> _
    Public Property Manual() As Boolean
        Get
            Return man
        End Get
        Set(ByVal value As Boolean)
            man = value
        End Set
    End Property
    <Category("PLC"), Browsable(True), Description("手动编号")> _
    Public Property ManualNum() As Integer
        Get
            Return MyManualNum
        End Get
        Set(ByVal value As Integer)
            MyManualNum = value
        End Set
    End Property
    <Browsable(True), Description("最大差异输入值"), Category("PLC")> _
    Public Property MaxDifferent() As Double
        Get
            Return MyMaxDifferent
        End Get
        Set(ByVal value As Double)
            MyMaxDifferent = value
        End Set
    End Property
    <Category("PLC"), Browsable(True), Description("操作用户")> _
    Public Property UserNum() As _User
        Get
            Return MyUser
        End Get
        Set(ByVal value As _User)
            MyUser = value
        End Set
    End Property
    <Category("PLC"), Browsable(True), Description("外部控制")> _
    Public Property EEnabled() As Boolean
        Get
            Return MyEnabled
        End Get
        Set(ByVal value As Boolean)
            MyEnabled = value
        End Set
    End Property

    Sub Read()
        MyBase.Enabled = (PLC.Manual(MyManualNum) Or Not man) And MyEnabled And PLC.User >= MyUser
    End Sub
    Private Sub MyNumericUpDown_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        Try
            Select Case e.Button
                Case MouseButtons.Left
                    If MyClickEdit Then
                        ' Opens the keypad only when the click is left of a strip 0.8 × Height
                        ' wide on the right edge. For example, Width 120 and Height 25 give 100,
                        ' so a click at X 110 gets only the control's own handling.
                        If e.Location.X <= Width - Height * 0.8 Then
                            ' NumKeyPad is one shared instance, so every field is rewritten before
                            ' each ShowDialog to clear the previous caller's settings.
                            PLC.NumKeyPad.InputControl = Me
                            PLC.NumKeyPad.AddrMaxMin = -1
                            PLC.NumKeyPad.Float_Num = DecimalPlaces
                            PLC.NumKeyPad.MaxDifferent = MyMaxDifferent
                            PLC.NumKeyPad.MAX = Me.Maximum
                            PLC.NumKeyPad.MIN = Me.Minimum
                            PLC.NumKeyPad.SourceValue = Me.Value
                            ' Assigning Value raises ValueChanged, so keypad input also goes
                            ' through the MaxDifferent check. A value outside Minimum..Maximum
                            ' throws and lands in the Catch.
                            If PLC.NumKeyPad.ShowDialog() = DialogResult.OK Then Me.Value = PLC.NumKeyPad.NumOutput
                        End If
                    End If
                ' Same keypad setup as the left-click branch, but with no ClickEdit or position
                ' check.
                Case MouseButtons.Middle, MouseButtons.Right
                    PLC.NumKeyPad.InputControl = Me
                    PLC.NumKeyPad.AddrMaxMin = -1
                    PLC.NumKeyPad.Float_Num = DecimalPlaces
                    PLC.NumKeyPad.MaxDifferent = MyMaxDifferent
                    PLC.NumKeyPad.MAX = Me.Maximum
                    PLC.NumKeyPad.MIN = Me.Minimum
                    PLC.NumKeyPad.SourceValue = Me.Value
                    If PLC.NumKeyPad.ShowDialog() = DialogResult.OK Then Me.Value = PLC.NumKeyPad.NumOutput
            End Select
        Catch ex As Exception
            ' Any failure during keypad setup or value assignment is reported as the exception's
            ' full text and is not rethrown.
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps MyValue as the last accepted value and reverts any change that moves too far from it.
    ''' </summary>
    Private Sub MyNumericUpDown_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ValueChanged
        If MyMaxDifferent = 0 Then
            MyValue = Me.Value
        Else
            ' For example, MyValue 10 and MaxDifferent 5: a new value of 14 differs by 4 and is
            ' accepted; 20 differs by 10 and goes to the else branch.
            If Math.Abs(MyValue - Me.Value) <= Math.Abs(MyMaxDifferent) Then
                MyValue = Me.Value
            Else
                ' A change is rejected only if an earlier value was accepted and PLC.Runing is
                ' set; otherwise the new value becomes the baseline.
                If MyValue <> -999999999 And PLC.Runing Then
                    ' Restoring the value raises ValueChanged again. There the difference is 0, so
                    ' it is accepted and the handler does not loop.
                    Me.Value = MyValue
                    MsgBox("请重新输入！", , "输入差异过大")
                Else
                    ' While the PLC is not running, or before any value has been accepted, a large
                    ' jump is taken as the new baseline.
                    MyValue = Me.Value
                End If
            End If
        End If
    End Sub
End Class
End Namespace
