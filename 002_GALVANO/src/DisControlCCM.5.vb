' Shows a needle-and-product preview for the dispensing step selected in a tree view, and maps
' keyboard shortcuts on that tree to the control's editing commands. Selecting a node first
' redraws the preview through NeedleCheck and NeedleDisplayDraw, then refreshes the command states
' through EnabledChange. Each preview reads the tilt angle from the DJ_Init object stored in the
' Tag of the first child of the first root node. Every shortcut first passes the same gates: a
' non-zero CurrentID, a user level of at least UserDJ, and manual mode for the current program.
Imports Garretor.Vision.VisionWindow

Imports Parts.D3

Namespace GALVANO
Partial Public Class DisControlCCM
    Inherits UserControl

    Private Sub NeedleCheck(Node As TreeNode)
        ' Nodes at any level other than 1 return here, so the root and deeper nodes leave the
        ' preview as it is.
        If Node?.Level <> 1 Then Exit Sub
        Dim Init As DispensingCCM.DJ_Init
        Dim Start As DispensingCCM.DJ_Start
        Dim Pass As DispensingCCM.DJ_Pass
        Dim Pos As DispensingCCM.DisPos
        Try
            ' Missing nodes, or a Tag that cannot be converted to DJ_Init, throw here and are
            ' caught, so the preview is skipped unless the init node exists in the tree.
            Init = TreeView1.Nodes(0).Nodes(0).Tag
        Catch
            Exit Sub
        End Try
        ' The match is on the exact runtime type of the Tag, so any Tag type other than these four
        ' leaves the display unchanged.
        Select Case Node.Tag.GetType
            Case GetType(DispensingCCM.DJ_Start)
                Init = TreeView1.Nodes(0).Nodes(0).Tag
                Start = Node.Tag
                Pos = New DispensingCCM.DisPos
                Pos.Pos.X = Start.X
                Pos.Pos.Y = Start.Y
                Pos.Pos.Z = Start.Z
                Pos.Pos.C = Start.C
                ' The A axis takes the init tilt angle, not a value from the step itself; the same
                ' angle is also passed to the display below.
                Pos.Pos.A = Init.TiltAngle
                Pos.GapPosNum = Start.GapPosNum
                Pos.Side = Start.Side
                ' Start steps resolve their position with GetPosType.NotBc, while Pass, End and
                ' Corner steps use GetPosType.Dis.
                Pos = Dis.Unit.GetPos(Pos, PlatformUnitCCM.GetPosType.NotBc)
                ' The product thickness drawn in the preview comes from the unit's gap for the
                ' step's side and gap position number.
                NeedleDisplay1.ProductObj.Thickness = Dis.Unit.Gap(Start.Side, Start.GapPosNum)
                NeedleDisplay1.TiltAngle = Init.TiltAngle
                NeedleDisplayDraw()
            Case GetType(DispensingCCM.DJ_Pass)
                Init = TreeView1.Nodes(0).Nodes(0).Tag
                Pass = Node.Tag
                Pos = New DispensingCCM.DisPos
                Pos.Pos.X = Pass.X
                Pos.Pos.Y = Pass.Y
                Pos.Pos.Z = Pass.Z
                Pos.Pos.C = Pass.C
                Pos.Pos.A = Init.TiltAngle
                Pos.GapPosNum = Pass.GapPosNum
                Pos.Side = Pass.Side
                Pos = Dis.Unit.GetPos(Pos, PlatformUnitCCM.GetPosType.Dis)
                NeedleDisplay1.ProductObj.Thickness = Dis.Unit.Gap(Pass.Side, Pass.GapPosNum)
                NeedleDisplay1.TiltAngle = Init.TiltAngle
                NeedleDisplayDraw()
            Case GetType(DispensingCCM.DJ_End)
                Init = TreeView1.Nodes(0).Nodes(0).Tag
                Dim [End] As DispensingCCM.DJ_End = Node.Tag
                Dim APos = New DispensingCCM.DisPos
                APos.Pos.X = [End].X
                APos.Pos.Y = [End].Y
                APos.Pos.Z = [End].Z
                APos.Pos.C = [End].C
                APos.Pos.A = Init.TiltAngle
                APos.GapPosNum = [End].GapPosNum
                APos.Side = [End].Side
                APos = Dis.Unit.GetPos(APos, PlatformUnitCCM.GetPosType.Dis)
                NeedleDisplay1.ProductObj.Thickness = Dis.Unit.Gap([End].Side, [End].GapPosNum)
                NeedleDisplay1.TiltAngle = Init.TiltAngle
                NeedleDisplayDraw()
            Case GetType(DispensingCCM.DJ_Corner)
                Init = TreeView1.Nodes(0).Nodes(0).Tag
                Dim Corner As DispensingCCM.DJ_Corner = Node.Tag
                Dim CPos = New DispensingCCM.DisPos
                CPos.Pos.X = Corner.X
                CPos.Pos.Y = Corner.Y
                CPos.Pos.Z = Corner.Z
                CPos.Pos.C = Corner.C
                CPos.Pos.A = Init.TiltAngle
                CPos.GapPosNum = Corner.GapPosNum
                CPos.Side = Corner.Side
                CPos = Dis.Unit.GetPos(CPos, PlatformUnitCCM.GetPosType.Dis)
                NeedleDisplay1.ProductObj.Thickness = Dis.Unit.Gap(Corner.Side, Corner.GapPosNum)
                NeedleDisplay1.TiltAngle = Init.TiltAngle
                NeedleDisplayDraw()
        End Select
    End Sub

    ''' <summary>
    ''' Centres the needle and the product on the image, for example at (320, 240) for a 640 by 480
    ''' image. It then clears the default overlay so earlier drawings do not pile up, and draws the
    ''' needle first, so the product is drawn over it.
    ''' </summary>
    Public Sub NeedleDisplayDraw()
        NeedleDisplay1.NeedleObj.Pos.X = NeedleDisplay1.Image.Width / 2
        NeedleDisplay1.NeedleObj.Pos.Y = NeedleDisplay1.Image.Height / 2
        NeedleDisplay1.ProductObj.Pos.X = NeedleDisplay1.Image.Width / 2
        NeedleDisplay1.ProductObj.Pos.Y = NeedleDisplay1.Image.Height / 2
        NeedleDisplay1.Image.Overlays.Default.Clear()
        NeedleDisplay1.NeedleObj.Draw()
        NeedleDisplay1.ProductObj.Draw()
    End Sub

    Private Sub TreeView1_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles TreeView1.AfterSelect
        NeedleCheck(e.Node)
        ' The preview is updated before EnabledChange, so command states are refreshed after every
        ' selection, including on nodes that NeedleCheck ignores.
        EnabledChange(e.Node)
    End Sub

    Private Sub TreeView1_KeyDown(sender As Object, e As KeyEventArgs) Handles TreeView1.KeyDown
        ' The shortcuts stay inactive while CurrentID is 0, for users below UserDJ, or when the
        ' current program is not in manual mode.
        If CurrentID = 0 Then Exit Sub
        If CType(User, _User) < UserDJ Then Exit Sub
        If Not Manual(Dis.ProgramNum) Then Exit Sub
        ' The modifier state is read from the key event arguments.
        If (e.Modifiers And Keys.Control) = Keys.Control Then
            Select Case e.KeyCode
                Case Keys.N
                    ContextMenuStrip1.Show()
                    新建ToolStripMenuItem1.ShowDropDown()
                Case Keys.I
                    ContextMenuStrip1.Show()
                    插入ToolStripMenuItem1.ShowDropDown()
                Case Keys.X
                    ' Each editing shortcut rechecks the Enabled flag of the matching menu item,
                    ' manual mode and Dis.Busy, so it acts only when the menu command itself would
                    ' be available.
                    If Not 剪切.Enabled Then Exit Select
                    If Not Manual(Dis.ProgramNum) Then Exit Select
                    If Dis.Busy Then Exit Select
                    Cut()
                Case Keys.C
                    If Not 复制.Enabled Then Exit Select
                    If Not Manual(Dis.ProgramNum) Then Exit Select
                    If Dis.Busy Then Exit Select
                    Copy()
                Case Keys.V
                    If Not 粘贴.Enabled Then Exit Select
                    If Not Manual(Dis.ProgramNum) Then Exit Select
                    If Dis.Busy Then Exit Select
                    Paste()
                Case Keys.Z
                    If Not 插入剪贴板.Enabled Then Exit Select
                    If Not Manual(Dis.ProgramNum) Then Exit Select
                    If Dis.Busy Then Exit Select
                    Insert()
                Case Keys.U
                    If Not 恢复.Enabled Then Exit Select
                    If Not Manual(Dis.ProgramNum) Then Exit Select
                    If Dis.Busy Then Exit Select
                    Restore()
                Case Keys.R
                    If Not 重做.Enabled Then Exit Select
                    If Not Manual(Dis.ProgramNum) Then Exit Select
                    If Dis.Busy Then Exit Select
                    Redo()
            End Select
        End If
        ' This is a separate If rather than an ElseIf, so Ctrl+Shift+Up still reaches MoveUp,
        ' because the Control block has no case for arrow keys.
        If (e.Modifiers And Keys.Shift) = Keys.Shift Then
            Select Case e.KeyCode
                Case Keys.Up
                    If Not 上移.Enabled Then Exit Select
                    If Not Manual(Dis.ProgramNum) Then Exit Select
                    If Dis.Busy Then Exit Select
                    MoveUp()
                Case Keys.Down
                    If Not 下移.Enabled Then Exit Select
                    If Not Manual(Dis.ProgramNum) Then Exit Select
                    If Dis.Busy Then Exit Select
                    MoveDown()
            End Select
        End If
        ' Delete is tested without checking modifiers, so Ctrl+Delete and Shift+Delete also delete
        ' the selected item.
        If e.KeyCode = Keys.Delete Then
            If Not 删除.Enabled Then Exit Sub
            If Not Manual(Dis.ProgramNum) Then Exit Sub
            If Dis.Busy Then Exit Sub
            Del()
        End If
    End Sub

End Class
End Namespace
