' Lets an operator pick one dispensing unit from DisList, switch between the camera image and the
' needle display, edit the unit's program tree, and send the machine to a selected point of that
' tree. Each edit handler first checks that the PLC reports manual mode for the selected unit's
' program and that the unit is not busy, then calls a method of the same class. Sending the
' machine to a point builds a DisPos from the selected node and the tree's init node, passes it
' through the unit's GetPos, copies the result into Go_Pos and then sets Go. DisSelect holds the
' index that every handler reads through Dis.
Namespace GALVANO
Partial Public Class DisControlCCM
    Inherits UserControl

    ''' <summary>
    ''' Indexes DisList without a bounds check, so it relies on the DisSelect setter having kept
    ''' MyDisSelect in range and on DisList being set before it is read.
    ''' </summary>
    ReadOnly Property Dis As DispensingCCM
        Get
            Return DisList(DisSelect)
        End Get
    End Property

    Property DisSelect As Integer
        Get
            Return MyDisSelect
        End Get
        Set(value As Integer)
            ' Setting the same index again returns before the label is rewritten.
            If MyDisSelect = value Then Exit Property
            ' A missing list or an out-of-range index is ignored and the previous selection stays;
            ' with three units, a value of 3 or -1 changes nothing.
            If DisList Is Nothing OrElse value < 0 OrElse value >= DisList.Count Then Exit Property
            MyDisSelect = value
            ' The label shows the camera number one-based, so CameraNum 0 is shown as 1.
            C_NdividualImage1.TextStr = DisList(DisSelect).CameraNum + 1
        End Set
    End Property

    Private Sub 显示切换_Click(sender As Object, e As EventArgs) Handles 显示切换.Click
        ' The first true case wins. If the camera image is visible, the needle display is shown,
        ' even when both were visible. If only the needle display is visible, or neither is, the
        ' camera image is shown.
        Select Case True
            Case C_NdividualImage1.Visible
                C_NdividualImage1.Visible = False                ' 隐藏相机图像
                NeedleDisplay1.Visible = True                    ' 显示针头显示
            Case NeedleDisplay1.Visible
                C_NdividualImage1.Visible = True                 ' 显示相机图像
                NeedleDisplay1.Visible = False                   ' 隐藏针头显示
            Case Else
                C_NdividualImage1.Visible = True                 ' 显示相机图像
                NeedleDisplay1.Visible = False                   ' 隐藏针头显示
        End Select
    End Sub

    Private Sub 上移_Click(sender As Object, e As EventArgs) Handles 上移.Click, 上移ToolStripMenuItem1.Click
        ' Each edit handler below repeats this guard, and each is wired to both a button and a
        ' context menu item.
        If GALVANO.PLC.Manual(Dis.ProgramNum) = False OrElse Dis.Busy Then Exit Sub
        MoveUp()
    End Sub

    Private Sub 下移_Click(sender As Object, e As EventArgs) Handles 下移.Click, 下移ToolStripMenuItem1.Click
        If GALVANO.PLC.Manual(Dis.ProgramNum) = False OrElse Dis.Busy Then Exit Sub
        MoveDown()
    End Sub

    Private Sub 恢复_Click(sender As Object, e As EventArgs) Handles 恢复.Click, 恢复ToolStripMenuItem1.Click
        If GALVANO.PLC.Manual(Dis.ProgramNum) = False OrElse Dis.Busy Then Exit Sub
        Restore()
    End Sub

    Private Sub 重做_Click(sender As Object, e As EventArgs) Handles 重做.Click, 重做ToolStripMenuItem1.Click
        If GALVANO.PLC.Manual(Dis.ProgramNum) = False OrElse Dis.Busy Then Exit Sub
        Redo()
    End Sub

    Private Sub 删除_Click(sender As Object, e As EventArgs) Handles 删除.Click, 删除ToolStripMenuItem1.Click
        If GALVANO.PLC.Manual(Dis.ProgramNum) = False OrElse Dis.Busy Then Exit Sub
        Del()
    End Sub

    Private Sub 复制_Click(sender As Object, e As EventArgs) Handles 复制.Click, 复制ToolStripMenuItem1.Click
        If GALVANO.PLC.Manual(Dis.ProgramNum) = False OrElse Dis.Busy Then Exit Sub
        Copy()
    End Sub

    Private Sub 剪切_Click(sender As Object, e As EventArgs) Handles 剪切.Click, 剪切ToolStripMenuItem1.Click
        If GALVANO.PLC.Manual(Dis.ProgramNum) = False OrElse Dis.Busy Then Exit Sub
        Cut()
    End Sub

    Private Sub 粘贴_Click(sender As Object, e As EventArgs) Handles 粘贴.Click, 粘贴ToolStripMenuItem1.Click
        If GALVANO.PLC.Manual(Dis.ProgramNum) = False OrElse Dis.Busy Then Exit Sub
        Paste()
    End Sub

    Private Sub 插入剪贴板_Click(sender As Object, e As EventArgs) Handles 插入剪贴板.Click, 插入剪贴板ToolStripMenuItem1.Click
        If GALVANO.PLC.Manual(Dis.ProgramNum) = False OrElse Dis.Busy Then Exit Sub
        Insert()
    End Sub

    ''' <summary>
    ''' Runs on MouseDown rather than Click, with the same guard as the edit handlers.
    ''' </summary>
    Private Sub 移动到_MouseDown(sender As Object, e As EventArgs) Handles 移动到.MouseDown, 移动到ToolStripMenuItem1.MouseDown
        If GALVANO.PLC.Manual(Dis.ProgramNum) = False OrElse Dis.Busy Then Exit Sub
        ' The first child of the first root node must be a DJ_Init, because its TiltAngle supplies
        ' the A axis for every target built below.
        If Not TypeOf TreeView1.Nodes(0)?.Nodes(0)?.Tag Is DispensingCCM.DJ_Init Then Exit Sub
        If TreeView1.SelectedNode Is Nothing Then Exit Sub
        ' The four branches differ only in the node type they cast. Each copies X, Y, Z and C from
        ' the point, takes A from the init tilt angle, and keeps the point's GapPosNum and Side.
        If TypeOf TreeView1.SelectedNode.Tag Is DispensingCCM.DJ_Start Then
            Dim a = CType(TreeView1.Nodes(0).Nodes(0).Tag, DispensingCCM.DJ_Init)
            Dim b = CType(TreeView1.SelectedNode.Tag, DispensingCCM.DJ_Start)
            Dim p As New DispensingCCM.DisPos
            p.Pos.X = b.X
            p.Pos.Y = b.Y
            p.Pos.Z = b.Z
            p.Pos.C = b.C
            p.Pos.A = a.TiltAngle
            p.GapPosNum = b.GapPosNum
            p.Side = b.Side
            ' The unit's GetPos result, not the raw node coordinates, becomes the motion target.
            Dim c = Dis.Unit.GetPos(p, PlatformUnitCCM.GetPosType.Dis, 0.0)
            Dis.Go_Pos.X = c.Pos.X
            Dis.Go_Pos.Y = c.Pos.Y
            Dis.Go_Pos.Z = c.Pos.Z
            Dis.Go_Pos.C = c.Pos.C
            Dis.Go_Pos.A = c.Pos.A
            ' Go is set only after all five axes of Go_Pos are written.
            Dis.Go = True
        ElseIf TypeOf TreeView1.SelectedNode.Tag Is DispensingCCM.DJ_Pass Then
            Dim a = CType(TreeView1.Nodes(0).Nodes(0).Tag, DispensingCCM.DJ_Init)
            Dim b = CType(TreeView1.SelectedNode.Tag, DispensingCCM.DJ_Pass)
            Dim p As New DispensingCCM.DisPos
            p.Pos.X = b.X
            p.Pos.Y = b.Y
            p.Pos.Z = b.Z
            p.Pos.C = b.C
            p.Pos.A = a.TiltAngle
            p.GapPosNum = b.GapPosNum
            p.Side = b.Side
            Dim c = Dis.Unit.GetPos(p, PlatformUnitCCM.GetPosType.Dis, 0.0)
            Dis.Go_Pos.X = c.Pos.X
            Dis.Go_Pos.Y = c.Pos.Y
            Dis.Go_Pos.Z = c.Pos.Z
            Dis.Go_Pos.C = c.Pos.C
            Dis.Go_Pos.A = c.Pos.A
            Dis.Go = True
        ElseIf TypeOf TreeView1.SelectedNode.Tag Is DispensingCCM.DJ_End Then
            Dim a = CType(TreeView1.Nodes(0).Nodes(0).Tag, DispensingCCM.DJ_Init)
            Dim b = CType(TreeView1.SelectedNode.Tag, DispensingCCM.DJ_End)
            Dim p As New DispensingCCM.DisPos
            p.Pos.X = b.X
            p.Pos.Y = b.Y
            p.Pos.Z = b.Z
            p.Pos.C = b.C
            p.Pos.A = a.TiltAngle
            p.GapPosNum = b.GapPosNum
            p.Side = b.Side
            Dim c = Dis.Unit.GetPos(p, PlatformUnitCCM.GetPosType.Dis, 0.0)
            Dis.Go_Pos.X = c.Pos.X
            Dis.Go_Pos.Y = c.Pos.Y
            Dis.Go_Pos.Z = c.Pos.Z
            Dis.Go_Pos.C = c.Pos.C
            Dis.Go_Pos.A = c.Pos.A
            Dis.Go = True
        ElseIf TypeOf TreeView1.SelectedNode.Tag Is DispensingCCM.DJ_Corner Then
            Dim a = CType(TreeView1.Nodes(0).Nodes(0).Tag, DispensingCCM.DJ_Init)
            Dim b = CType(TreeView1.SelectedNode.Tag, DispensingCCM.DJ_Corner)
            Dim p As New DispensingCCM.DisPos
            p.Pos.X = b.X
            p.Pos.Y = b.Y
            p.Pos.Z = b.Z
            p.Pos.C = b.C
            p.Pos.A = a.TiltAngle
            p.GapPosNum = b.GapPosNum
            p.Side = b.Side
            Dim c = Dis.Unit.GetPos(p, PlatformUnitCCM.GetPosType.Dis, 0.0)
            Dis.Go_Pos.X = c.Pos.X
            Dis.Go_Pos.Y = c.Pos.Y
            Dis.Go_Pos.Z = c.Pos.Z
            Dis.Go_Pos.C = c.Pos.C
            Dis.Go_Pos.A = c.Pos.A
            Dis.Go = True
        End If
    End Sub
End Class
End Namespace
