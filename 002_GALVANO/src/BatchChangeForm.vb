' Dialog that collects a start and end index plus one value for a batch change of a chosen
' property. The caller sets Max and MeOption before showing it, because Load reads both to set the
' spinner ranges, title and unit. The two index spinners constrain each other so the start cannot
' pass the end. Pressing the button copies all three spinner values into public fields and closes
' with DialogResult.OK.
Namespace GALVANO
Public Class BatchChangeForm
    Friend Dis As Dispensing
    ''' <summary>
    ''' These are filled only when the button is pressed, from the first and second spinners.
    ''' </summary>
    Public SartDot, EndDot As Integer
    ''' <summary>
    ''' Its range depends on MeOption, for example -10 to 10 for positions and 0.01 to 100 for
    ''' speed.
    ''' </summary>
    Public Value As Double
    ''' <summary>
    ''' Picks which property the batch edits; Load uses it to choose the title, the unit label and
    ''' the third spinner's limits.
    ''' </summary>
    Public Enum _Option As Short
        X轴位置
        Y轴位置
        Z轴位置
        速度
        阀使能
    End Enum
    Public MeOption As _Option
    ''' <summary>
    ''' This is the upper bound for both index spinners. With Max = 20, the range starts as 0 to 20.
    ''' </summary>
    Public Max As Integer
    Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

    End Sub
    Private Sub MyNumericUpDown1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyNumericUpDown1.ValueChanged

        ' Raising the start lifts the end's minimum, so a start of 5 forces the end to 5 or more.
        Me.MyNumericUpDown2.Minimum = Me.MyNumericUpDown1.Value

    End Sub

    Private Sub MyNumericUpDown2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyNumericUpDown2.ValueChanged

        ' This mirrors the handler above, so lowering the end caps the start at the new end.
        Me.MyNumericUpDown1.Maximum = Me.MyNumericUpDown2.Value

    End Sub

    Private Sub BatchChangeForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Nothing is configured when the designer hosts the form.
        If Me.DesignMode = True Then Return
        Me.MyNumericUpDown1.Maximum = Max
        Me.MyNumericUpDown1.Minimum = 0
        ' Setting this fires the first handler, so the end spinner's minimum becomes 0 before its
        ' own value is set.
        Me.MyNumericUpDown1.Value = 0

        Me.MyNumericUpDown2.Maximum = Max
        Me.MyNumericUpDown2.Minimum = 0
        ' This fires the second handler, which caps the start spinner at Max.
        Me.MyNumericUpDown2.Value = Max
        ' The English setting gets English titles, and every other language gets Chinese ones. The
        ' limits are the same in both branches.
        Select Case Language.SysLanguage
            Case Language.LanguageEnum.英文
                Select Case Me.MeOption
                    Case _Option.X轴位置
                        Me.Text = "Batch Change X Position"
                        Me.Label11.Text = "mm"
                        Me.MyNumericUpDown3.Maximum = 10
                        Me.MyNumericUpDown3.Minimum = -10
                        Me.MyNumericUpDown3.Value = 0
                    Case _Option.Y轴位置
                        Me.Text = "Batch Change Y Position"
                        Me.Label11.Text = "mm"
                        Me.MyNumericUpDown3.Maximum = 10
                        Me.MyNumericUpDown3.Minimum = -10
                        Me.MyNumericUpDown3.Value = 0
                    Case _Option.Z轴位置
                        Me.Text = "Batch Change Z Position"
                        Me.Label11.Text = "mm"
                        Me.MyNumericUpDown3.Maximum = 10
                        Me.MyNumericUpDown3.Minimum = -10
                        Me.MyNumericUpDown3.Value = 0
                    Case _Option.速度
                        Me.Text = "Batch Change Speed"
                        Me.Label11.Text = "mm/s"
                        Me.MyNumericUpDown3.Maximum = 100
                        ' The minimum is above zero, so a speed of 0 cannot be entered.
                        Me.MyNumericUpDown3.Minimum = 0.01D
                        Me.MyNumericUpDown3.Value = 50
                    Case _Option.阀使能
                        Me.Text = "Batch Change Valve"
                        Me.Label11.Text = "0-1"
                        ' The valve state is limited to 0 or 1.
                        Me.MyNumericUpDown3.Maximum = 1
                        Me.MyNumericUpDown3.Minimum = 0
                        Me.MyNumericUpDown3.Value = 0
                End Select
            Case Else
                Select Case Me.MeOption
                    Case _Option.X轴位置
                        Me.Text = "批量更改X位置"
                        Me.Label11.Text = "mm"
                        Me.MyNumericUpDown3.Maximum = 10
                        Me.MyNumericUpDown3.Minimum = -10
                        Me.MyNumericUpDown3.Value = 0
                    Case _Option.Y轴位置
                        Me.Text = "批量更改Y位置"
                        Me.Label11.Text = "mm"
                        Me.MyNumericUpDown3.Maximum = 10
                        Me.MyNumericUpDown3.Minimum = -10
                        Me.MyNumericUpDown3.Value = 0
                    Case _Option.Z轴位置
                        Me.Text = "批量更改Z位置"
                        Me.Label11.Text = "mm"
                        Me.MyNumericUpDown3.Maximum = 10
                        Me.MyNumericUpDown3.Minimum = -10
                        Me.MyNumericUpDown3.Value = 0
                    Case _Option.速度
                        Me.Text = "批量更改速度"
                        Me.Label11.Text = "mm/s"
                        Me.MyNumericUpDown3.Maximum = 100
                        Me.MyNumericUpDown3.Minimum = 0.01D
                        Me.MyNumericUpDown3.Value = 50
                    Case _Option.阀使能
                        Me.Text = "批量更改阀状态"
                        Me.Label11.Text = "0-1"
                        Me.MyNumericUpDown3.Maximum = 1
                        Me.MyNumericUpDown3.Minimum = 0
                        Me.MyNumericUpDown3.Value = 0
                End Select

        End Select
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Setting the result before Close makes the caller's ShowDialog return OK, and the caller
        ' then reads the fields below.
        Me.DialogResult = DialogResult.OK
        Me.SartDot = Me.MyNumericUpDown1.Value
        Me.EndDot = Me.MyNumericUpDown2.Value
        Me.Value = Me.MyNumericUpDown3.Value
        Me.Close()
    End Sub
End Class
End Namespace
