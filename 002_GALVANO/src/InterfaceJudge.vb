' Edits a Dispensing.DJ_Judge through five numeric boxes: a counter index, a comparison value, and
' the GT, QE and LT dot-table row indices. Init bounds the boxes by the DisControl's counter array
' and dot table, loads the object's fields, then clears Loading. After that, each box change
' writes its field back to Obj and calls DisControl.UpdateCommand with True.
Namespace GALVANO
Public Class InterfaceJudge
    Friend Obj As Dispensing.DJ_Judge
    ''' <summary>
    ''' While True, the ValueChanged handlers do nothing, so values loaded by code are not pushed
    ''' back to the controller as user edits.
    ''' </summary>
    Friend Loading As Boolean
    Private DisControl As DisControl
    Public Sub New()
        ' Set before InitializeComponent, so the handlers stay inert until Init finishes, while
        ' Obj and DisControl are still Nothing.
        Loading = True
        Me.Visible = False
        Me.Dock = DockStyle.Fill
        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
    End Sub
    Friend Sub Init(Obj As Dispensing.DJ_Judge, DisControl As DisControl)
        Me.DisControl = DisControl
        Me.Obj = Obj
        Loading = True
        ' Counter indices start at zero, so a counter array of length 8 gives a maximum of 7.
        MyNumericUpDown1.Maximum = DisControl.Dis.CounterValue.Length - 1
        MyNumericUpDown2.Maximum = Integer.MaxValue
        MyNumericUpDown2.Minimum = Integer.MinValue
        MyNumericUpDown3.Maximum = DisControl.DotTableDataGridView.Rows.Count - 1
        MyNumericUpDown4.Maximum = DisControl.DotTableDataGridView.Rows.Count - 1
        MyNumericUpDown5.Maximum = DisControl.DotTableDataGridView.Rows.Count - 1

        ' Starts False; if a NumChecked call leaves it True, the controller gets one update with
        ' False rather than one per field.
        Dim 是否需要更新控制器数据 As Boolean
        MyNumericUpDown1.Value = NumChecked(MyNumericUpDown1, Obj.Num, 是否需要更新控制器数据)
        MyNumericUpDown2.Value = NumChecked(MyNumericUpDown2, Obj.Value, 是否需要更新控制器数据)
        MyNumericUpDown3.Value = NumChecked(MyNumericUpDown3, Obj.GT, 是否需要更新控制器数据)
        MyNumericUpDown4.Value = NumChecked(MyNumericUpDown4, Obj.QE, 是否需要更新控制器数据)
        MyNumericUpDown5.Value = NumChecked(MyNumericUpDown5, Obj.LT, 是否需要更新控制器数据)
        If 是否需要更新控制器数据 Then DisControl.UpdateCommand(Obj, False)
        Loading = False
    End Sub

    ''' <summary>
    ''' All five handlers follow this pattern: write one field, then send the whole object with
    ''' True.
    ''' </summary>
    Private Sub MyNumericUpDown1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyNumericUpDown1.ValueChanged
        If Not Loading Then
            Obj.Num = MyNumericUpDown1.Value
            DisControl.UpdateCommand(Obj, True)
        End If
    End Sub
    Private Sub MyNumericUpDown2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyNumericUpDown2.ValueChanged
        If Not Loading Then
            Obj.Value = MyNumericUpDown2.Value
            DisControl.UpdateCommand(Obj, True)
        End If
    End Sub
    Private Sub MyNumericUpDown3_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyNumericUpDown3.ValueChanged
        If Not Loading Then
            Obj.GT = MyNumericUpDown3.Value
            DisControl.UpdateCommand(Obj, True)
        End If
    End Sub
    Private Sub MyNumericUpDown4_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyNumericUpDown4.ValueChanged
        If Not Loading Then
            Obj.QE = MyNumericUpDown4.Value
            DisControl.UpdateCommand(Obj, True)
        End If
    End Sub


    Private Sub MyNumericUpDown5_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyNumericUpDown5.ValueChanged
        If Not Loading Then
            Obj.LT = MyNumericUpDown5.Value
            DisControl.UpdateCommand(Obj, True)
        End If
    End Sub

End Class
End Namespace
