' Edits four settings of a DJ_End command through four numeric controls and passes each change to
' DisControl. Init must run first: it binds the command, limits the first control to
' DisControl.Dis's Z range, loads the stored values through NumChecked and, if Modify is then
' True, sends the command once. Loading stays True during that load so the ValueChanged handlers
' do not write back. After loading, each handler copies its control's value into the matching
' field and calls UpdateCommand with True.
Imports System.Resources
Imports System.Windows
Imports Dispensing

Namespace GALVANO
Public Class InterfaceEnd

    Friend Obj As DJ_End
    ''' <summary>
    ''' Starts True so value changes raised before Init are ignored.
    ''' </summary>
    Friend Loading As Boolean = True
    Private DisControl As DisControl
    Public Sub New()
        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Loading = True
        Me.Visible = False
        Me.Dock = DockStyle.Fill

    End Sub

    Friend Sub Init(Obj As DJ_End, DisControl As DisControl)
        Me.DisControl = DisControl
        Me.Obj = Obj
        Loading = True
        ' The bounds are set before any value is assigned, so the stored WaitPos is checked
        ' against the Z range.
        MyNumericUpDown1.Maximum = DisControl.Dis.Z_Max
        MyNumericUpDown1.Minimum = DisControl.Dis.Z_Min
        Dim Modify = False
        MyNumericUpDown1.Value = NumChecked(MyNumericUpDown1, Obj.WaitPos, Modify)
        MyNumericUpDown2.Value = NumChecked(MyNumericUpDown2, Obj.Slow, Modify)
        MyNumericUpDown3.Value = NumChecked(MyNumericUpDown3, Obj.Slow_L, Modify)
        MyNumericUpDown4.Value = NumChecked(MyNumericUpDown4, Obj.Up_Delay, Modify)
        If Modify = True Then
            DisControl.UpdateCommand(Obj)
        End If

        Loading = False
    End Sub

    Private Sub MyNumericUpDown1_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown1.ValueChanged
        If Loading = False Then
            Obj.WaitPos = MyNumericUpDown1.Value
            DisControl.UpdateCommand(Obj, True)
        End If
    End Sub

    Private Sub MyNumericUpDown2_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown2.ValueChanged
        If Loading = False Then
            Obj.Slow = MyNumericUpDown2.Value
            DisControl.UpdateCommand(Obj, True)
        End If
    End Sub

    Private Sub MyNumericUpDown3_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown3.ValueChanged
        If Loading = False Then
            Obj.Slow_L = MyNumericUpDown3.Value
            DisControl.UpdateCommand(Obj, True)
        End If
    End Sub

    Private Sub MyNumericUpDown4_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown4.ValueChanged
        If Loading = False Then
            Obj.Up_Delay = MyNumericUpDown4.Value
            DisControl.UpdateCommand(Obj, True)
        End If
    End Sub
End Class
End Namespace
