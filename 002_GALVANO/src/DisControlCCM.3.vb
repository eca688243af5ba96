' Provides the dispensing path editor's jog buttons, its dispenser selector, and the loading,
' saving and undo/redo of the step tree. The tree has one root whose children are step rows, and
' the first step row must carry a DJ_Init whose TiltAngle supplies the A axis for every jog move.
' The up and down handlers search from the selected row for the nearest point step, convert it
' with Dis.Unit.GetPos into Dis.Go_Pos and raise Dis.Go, which stays raised only until a shared
' MouseUp/MouseLeave handler clears it. ReadXml and SaveXml exchange the step list with
' DispensingCCM.FilePath under DispensingCCM.ReadLock. Notes, Restore and Redo keep the shared
' RestoreData and RedoData stacks of cloned root nodes in step with the tree and the undo/redo
' buttons.
Namespace GALVANO
Partial Public Class DisControlCCM
   Inherits UserControl

   ''' <summary>
   ''' Selects the nearest point step (Start, Pass, End or Corner) above the current row and starts
   ''' a move to it; the move lasts only while the button is held, because the MouseUp/MouseLeave
   ''' handler below clears Dis.Go.
   ''' </summary>
   Private Sub 向上移动到_MouseDown(sender As Object, e As MouseEventArgs) Handles 向上移动到.MouseDown
      Try
         ' EnabledChangeEN stays cleared for the whole handler and is set again in Finally, so
         ' every early Return and every exception path restores it.
         EnabledChangeEN = False
         ' Jogging is refused unless the PLC reports manual mode for this dispenser's program and
         ' the dispenser is not busy.
         If Not PLC.Manual(Dis.ProgramNum) OrElse Dis.Busy Then Return
         ' The first step row must be the DJ_Init, because its TiltAngle is read for the A axis of
         ' every move below.
         If Not TypeOf TreeView1.Nodes(0)?.Nodes(0)?.Tag Is DispensingCCM.DJ_Init Then
            Return
         End If
         ' Row 0 is the DJ_Init, so nothing above it can be a target.
         If TreeView1.SelectedNode Is Nothing OrElse TreeView1.SelectedNode.Index <= 0 Then Return
         ' The selection itself walks upward until it reaches a point step. Example: with rows
         ' Init(0), Start(1), Delay(2), Pass(3) and row 3 selected, the walk lands on row 2
         ' (Delay), keeps going, and stops at row 1 (Start). If no point step lies above, the walk
         ' reaches row 0 and returns without moving, leaving row 0 selected.
         While TreeView1.SelectedNode.Index > 0
            TreeView1.SelectedNode = TreeView1.SelectedNode.PrevNode
            Select Case True
               Case TypeOf TreeView1.SelectedNode.Tag Is DispensingCCM.DJ_Init
                  Return
               Case TypeOf TreeView1.SelectedNode.Tag Is DispensingCCM.DJ_Start, TypeOf TreeView1.SelectedNode.Tag Is DispensingCCM.DJ_Pass, TypeOf TreeView1.SelectedNode.Tag Is DispensingCCM.DJ_End, TypeOf TreeView1.SelectedNode.Tag Is DispensingCCM.DJ_Corner
                  Exit While
            End Select
         End While
         ' The four point cases differ only in the step type being cast. Each copies X, Y, Z and C
         ' from the step and takes A from the DJ_Init tilt angle.
         Select Case True
            Case TypeOf TreeView1.SelectedNode.Tag Is DispensingCCM.DJ_Start
               Dim T1 As DispensingCCM.DJ_Init = CType(TreeView1.Nodes(0).Nodes(0).Tag, DispensingCCM.DJ_Init)
               Dim T As DispensingCCM.DJ_Start = CType(TreeView1.SelectedNode.Tag, DispensingCCM.DJ_Start)
               Dim p As New DispensingCCM.DisPos
               p.Pos.X = T.X
               p.Pos.Y = T.Y
               p.Pos.Z = T.Z
               p.Pos.C = T.C
               p.Pos.A = T1.TiltAngle
               p.GapPosNum = T.GapPosNum
               p.Side = T.Side
               ' The raw step coordinates go through Dis.Unit.GetPos in Dis mode, and the
               ' converted position, not the stored one, becomes the motion target.
               Dim Pos As DispensingCCM.DisPos = Dis.Unit.GetPos(p, PlatformUnitCCM.GetPosType.Dis, 0)
               Dis.Go_Pos.X = Pos.Pos.X
               Dis.Go_Pos.Y = Pos.Pos.Y
               Dis.Go_Pos.Z = Pos.Pos.Z
               Dis.Go_Pos.C = Pos.Pos.C
               Dis.Go_Pos.A = Pos.Pos.A
               ' Setting Go last ensures that Go_Pos is fully written before the move is
               ' requested.
               Dis.Go = True
            Case TypeOf TreeView1.SelectedNode.Tag Is DispensingCCM.DJ_Pass
               Dim T1 As DispensingCCM.DJ_Init = CType(TreeView1.Nodes(0).Nodes(0).Tag, DispensingCCM.DJ_Init)
               Dim T As DispensingCCM.DJ_Pass = CType(TreeView1.SelectedNode.Tag, DispensingCCM.DJ_Pass)
               Dim p As New DispensingCCM.DisPos
               p.Pos.X = T.X
               p.Pos.Y = T.Y
               p.Pos.Z = T.Z
               p.Pos.C = T.C
               p.Pos.A = T1.TiltAngle
               p.GapPosNum = T.GapPosNum
               p.Side = T.Side
               Dim Pos As DispensingCCM.DisPos = Dis.Unit.GetPos(p, PlatformUnitCCM.GetPosType.Dis, 0)
               Dis.Go_Pos.X = Pos.Pos.X
               Dis.Go_Pos.Y = Pos.Pos.Y
               Dis.Go_Pos.Z = Pos.Pos.Z
               Dis.Go_Pos.C = Pos.Pos.C
               Dis.Go_Pos.A = Pos.Pos.A
               Dis.Go = True
            Case TypeOf TreeView1.SelectedNode.Tag Is DispensingCCM.DJ_End
               Dim T1 As DispensingCCM.DJ_Init = CType(TreeView1.Nodes(0).Nodes(0).Tag, DispensingCCM.DJ_Init)
               Dim T As DispensingCCM.DJ_End = CType(TreeView1.SelectedNode.Tag, DispensingCCM.DJ_End)
               Dim p As New DispensingCCM.DisPos
               p.Pos.X = T.X
               p.Pos.Y = T.Y
               p.Pos.Z = T.Z
               p.Pos.C = T.C
               p.Pos.A = T1.TiltAngle
               p.GapPosNum = T.GapPosNum
               p.Side = T.Side
               Dim Pos As DispensingCCM.DisPos = Dis.Unit.GetPos(p, PlatformUnitCCM.GetPosType.Dis, 0)
               Dis.Go_Pos.X = Pos.Pos.X
               Dis.Go_Pos.Y = Pos.Pos.Y
               Dis.Go_Pos.Z = Pos.Pos.Z
               Dis.Go_Pos.C = Pos.Pos.C
               Dis.Go_Pos.A = Pos.Pos.A
               Dis.Go = True
            Case TypeOf TreeView1.SelectedNode.Tag Is DispensingCCM.DJ_Corner
               Dim T1 As DispensingCCM.DJ_Init = CType(TreeView1.Nodes(0).Nodes(0).Tag, DispensingCCM.DJ_Init)
               Dim T As DispensingCCM.DJ_Corner = CType(TreeView1.SelectedNode.Tag, DispensingCCM.DJ_Corner)
               Dim p As New DispensingCCM.DisPos
               p.Pos.X = T.X
               p.Pos.Y = T.Y
               p.Pos.Z = T.Z
               p.Pos.C = T.C
               p.Pos.A = T1.TiltAngle
               p.GapPosNum = T.GapPosNum
               p.Side = T.Side
               Dim Pos As DispensingCCM.DisPos = Dis.Unit.GetPos(p, PlatformUnitCCM.GetPosType.Dis, 0)
               Dis.Go_Pos.X = Pos.Pos.X
               Dis.Go_Pos.Y = Pos.Pos.Y
               Dis.Go_Pos.Z = Pos.Pos.Z
               Dis.Go_Pos.C = Pos.Pos.C
               Dis.Go_Pos.A = Pos.Pos.A
               Dis.Go = True
         End Select
      Catch ex As Exception
         ' Any exception is shown to the operator as its full text, and the handler then continues
         ' into Finally.
         MsgBox(ex.ToString)
      Finally
         EnabledChangeEN = True
      End Try
   End Sub

   ''' <summary>
   ''' Mirrors the upward jog, but walks to the nearest point step below the selected row and does
   ''' not stop at a DJ_Init.
   ''' </summary>
   Private Sub 向下移动到_MouseDown(sender As Object, e As MouseEventArgs) Handles 向下移动到.MouseDown
      Try
         EnabledChangeEN = False
         If Not PLC.Manual(Dis.ProgramNum) OrElse Dis.Busy Then Return
         If Not TypeOf TreeView1.Nodes(0)?.Nodes(0)?.Tag Is DispensingCCM.DJ_Init Then
            Return
         End If
         ' Only a step row (level 1) above the last one starts the walk; with nothing, the root or a
         ' parameter row selected the click does nothing.
         If TreeView1.SelectedNode IsNot Nothing AndAlso TreeView1.SelectedNode.Level = 1 AndAlso TreeView1.SelectedNode.Index < TreeView1.Nodes(0).Nodes.Count - 1 Then
            ' The selection walks down until it reaches a point step or the last row. Example:
            ' with rows Init(0), Start(1), Valve(2), End(3) and row 1 selected, it skips the Valve
            ' and stops on End.
            While TreeView1.SelectedNode.Index < TreeView1.Nodes(0).Nodes.Count - 1
               TreeView1.SelectedNode = TreeView1.SelectedNode.NextNode
               Select Case True
                  Case TypeOf TreeView1.SelectedNode.Tag Is DispensingCCM.DJ_Start, TypeOf TreeView1.SelectedNode.Tag Is DispensingCCM.DJ_Pass, TypeOf TreeView1.SelectedNode.Tag Is DispensingCCM.DJ_End, TypeOf TreeView1.SelectedNode.Tag Is DispensingCCM.DJ_Corner
                     Exit While
               End Select
            End While
            ' If the walk ends on a last row that is not a point step, no case matches: the
            ' selection has moved, but no motion is requested.
            Select Case True
               Case TypeOf TreeView1.SelectedNode.Tag Is DispensingCCM.DJ_Start
                  Dim T1 As DispensingCCM.DJ_Init = CType(TreeView1.Nodes(0).Nodes(0).Tag, DispensingCCM.DJ_Init)
                  Dim T As DispensingCCM.DJ_Start = CType(TreeView1.SelectedNode.Tag, DispensingCCM.DJ_Start)
                  Dim p As New DispensingCCM.DisPos
                  p.Pos.X = T.X
                  p.Pos.Y = T.Y
                  p.Pos.Z = T.Z
                  p.Pos.C = T.C
                  p.Pos.A = T1.TiltAngle
                  p.GapPosNum = T.GapPosNum
                  p.Side = T.Side
                  Dim Pos As DispensingCCM.DisPos = Dis.Unit.GetPos(p, PlatformUnitCCM.GetPosType.Dis, 0)
                  Dis.Go_Pos.X = Pos.Pos.X
                  Dis.Go_Pos.Y = Pos.Pos.Y
                  Dis.Go_Pos.Z = Pos.Pos.Z
                  Dis.Go_Pos.C = Pos.Pos.C
                  Dis.Go_Pos.A = Pos.Pos.A
                  Dis.Go = True
               Case TypeOf TreeView1.SelectedNode.Tag Is DispensingCCM.DJ_Pass
                  Dim T1 As DispensingCCM.DJ_Init = CType(TreeView1.Nodes(0).Nodes(0).Tag, DispensingCCM.DJ_Init)
                  Dim T As DispensingCCM.DJ_Pass = CType(TreeView1.SelectedNode.Tag, DispensingCCM.DJ_Pass)
                  Dim p As New DispensingCCM.DisPos
                  p.Pos.X = T.X
                  p.Pos.Y = T.Y
                  p.Pos.Z = T.Z
                  p.Pos.C = T.C
                  p.Pos.A = T1.TiltAngle
                  p.GapPosNum = T.GapPosNum
                  p.Side = T.Side
                  Dim Pos As DispensingCCM.DisPos = Dis.Unit.GetPos(p, PlatformUnitCCM.GetPosType.Dis, 0)
                  Dis.Go_Pos.X = Pos.Pos.X
                  Dis.Go_Pos.Y = Pos.Pos.Y
                  Dis.Go_Pos.Z = Pos.Pos.Z
                  Dis.Go_Pos.C = Pos.Pos.C
                  Dis.Go_Pos.A = Pos.Pos.A
                  Dis.Go = True
               Case TypeOf TreeView1.SelectedNode.Tag Is DispensingCCM.DJ_End
                  Dim T1 As DispensingCCM.DJ_Init = CType(TreeView1.Nodes(0).Nodes(0).Tag, DispensingCCM.DJ_Init)
                  Dim T As DispensingCCM.DJ_End = CType(TreeView1.SelectedNode.Tag, DispensingCCM.DJ_End)
                  Dim p As New DispensingCCM.DisPos
                  p.Pos.X = T.X
                  p.Pos.Y = T.Y
                  p.Pos.Z = T.Z
                  p.Pos.C = T.C
                  p.Pos.A = T1.TiltAngle
                  p.GapPosNum = T.GapPosNum
                  p.Side = T.Side
                  Dim Pos As DispensingCCM.DisPos = Dis.Unit.GetPos(p, PlatformUnitCCM.GetPosType.Dis, 0)
                  Dis.Go_Pos.X = Pos.Pos.X
                  Dis.Go_Pos.Y = Pos.Pos.Y
                  Dis.Go_Pos.Z = Pos.Pos.Z
                  Dis.Go_Pos.C = Pos.Pos.C
                  Dis.Go_Pos.A = Pos.Pos.A
                  Dis.Go = True
               Case TypeOf TreeView1.SelectedNode.Tag Is DispensingCCM.DJ_Corner
                  Dim T1 As DispensingCCM.DJ_Init = CType(TreeView1.Nodes(0).Nodes(0).Tag, DispensingCCM.DJ_Init)
                  Dim T As DispensingCCM.DJ_Corner = CType(TreeView1.SelectedNode.Tag, DispensingCCM.DJ_Corner)
                  Dim p As New DispensingCCM.DisPos
                  p.Pos.X = T.X
                  p.Pos.Y = T.Y
                  p.Pos.Z = T.Z
                  p.Pos.C = T.C
                  p.Pos.A = T1.TiltAngle
                  p.GapPosNum = T.GapPosNum
                  p.Side = T.Side
                  Dim Pos As DispensingCCM.DisPos = Dis.Unit.GetPos(p, PlatformUnitCCM.GetPosType.Dis, 0)
                  Dis.Go_Pos.X = Pos.Pos.X
                  Dis.Go_Pos.Y = Pos.Pos.Y
                  Dis.Go_Pos.Z = Pos.Pos.Z
                  Dis.Go_Pos.C = Pos.Pos.C
                  Dis.Go_Pos.A = Pos.Pos.A
                  Dis.Go = True
            End Select
         End If
      Catch ex As Exception
         MsgBox(ex.ToString)
      Finally
         EnabledChangeEN = True
      End Try
   End Sub
   ''' <summary>
   ''' Every jog button and menu item shares this release handler, so lifting the mouse or leaving
   ''' the control stops the hold-to-move request.
   ''' </summary>
   Private Sub 移动到_MouseLeave1(sender As Object, e As EventArgs) Handles 移动到.MouseLeave, 移动到.MouseUp, 移动到ToolStripMenuItem1.MouseLeave, 移动到ToolStripMenuItem1.MouseUp, 向上移动到.MouseUp, 向上移动到.MouseLeave, 向下移动到.MouseUp, 向下移动到.MouseLeave
      Dis.Go = False
   End Sub

   Private Sub ToolStripComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ToolStripComboBox1.SelectedIndexChanged
      ' DisSelect follows the combo box index, which is also the index into DisList used to fill
      ' it.
      DisSelect = ToolStripComboBox1.SelectedIndex
   End Sub

   ''' <summary>
   ''' Rebuilds the dispenser selector with one entry per DisList item, labelled by its iDMC, and
   ''' then loads the dispenser data.
   ''' </summary>
   Public Sub Init()
      ToolStripComboBox1.Items.Clear()
      For i As Integer = 0 To DisList.Count - 1
         ToolStripComboBox1.Items.Add("喷胶" + CStr(DisList(i).iDMC))
      Next
      ' Setting the index raises SelectedIndexChanged, so DisSelect becomes 0; DisList needs at
      ' least one entry, or this assignment throws.
      ToolStripComboBox1.SelectedIndex = 0
      ' Dis.ReadXml is called with False; what the flag selects is decided inside that method.
      Dis.ReadXml(False)
      ' Calling Init again adds a second handler, and ManualChange then runs twice per update.
      ' BitOtherClass has no DataUpdate event in this version: AddHandler PLC.Manual.DataUpdate, AddressOf ManualChange
   End Sub

   ''' <summary>
   ''' Gives the index of the selected step row, or -1 when nothing, the root or a parameter row
   ''' (level 2) is selected. Example: with the third step row selected it returns 2, and with a
   ''' parameter under that row it returns -1.
   ''' </summary>
   Public ReadOnly Property SelectionPosition As Integer
      Get
         ' If no node is selected, the null-conditional Level is Nothing, the condition is not
         ' True, and the property falls through to -1.
         If TreeView1.SelectedNode?.Level > 0 AndAlso TreeView1.SelectedNode?.Level < 2 Then
            Return TreeView1.SelectedNode?.Index
         End If
         Return -1
      End Get
   End Property
   ''' <summary>
   ''' Replaces the tree with the step list stored in DispensingCCM.FilePath and resets the
   ''' undo/redo history.
   ''' </summary>
   Private Sub ReadXml()
      Dim T As New DispensingCCM.DisTable
      Try
         SyncLock DispensingCCM.ReadLock
            ' Only the file access runs under ReadLock; the tree is rebuilt afterwards from the
            ' in-memory table.
            If IO.File.Exists(DispensingCCM.FilePath) Then
               T.ReadXml(DispensingCCM.FilePath)
               DispensingCCM.UpDate = False
            Else
               ' If the file is missing, an empty table is written so the file exists from now on,
               ' and UpDate is set to True as it is after a save.
               T.WriteXml(DispensingCCM.FilePath)
               DispensingCCM.UpDate = True
            End If
         End SyncLock
         ' The root node "序号" is recreated each time, and every step row is added as its child.
         TreeView1.Nodes.Clear()
         TreeView1.Nodes.Add("序号", "序号")
         If T.Rows.Count > 0 Then
            Dim X As String
            For i As Integer = 0 To T.Rows.Count - 1
               X = T.Rows(i).Item("标签")
               ' DJ_SetStr parses each row's 标签 text into a typed step object, and ToNode turns
               ' that object back into a tree node.
               Dim Obj As Object = DispensingCCM.DJ_SetStr(X, Dis)
               ' Objects of any type not listed here are skipped, so their rows do not appear in
               ' the tree.
               Select Case True
                  Case TypeOf Obj Is DispensingCCM.DJ_Init
                     Dim Int As DispensingCCM.DJ_Init = CType(Obj, DispensingCCM.DJ_Init)
                     TreeView1.Nodes(0).Nodes.Add(Int.ToNode(Dis))
                  Case TypeOf Obj Is DispensingCCM.DJ_Start
                     Dim Int As DispensingCCM.DJ_Start = CType(Obj, DispensingCCM.DJ_Start)
                     TreeView1.Nodes(0).Nodes.Add(Int.ToNode(Dis))
                  Case TypeOf Obj Is DispensingCCM.DJ_Pass
                     Dim Int As DispensingCCM.DJ_Pass = CType(Obj, DispensingCCM.DJ_Pass)
                     TreeView1.Nodes(0).Nodes.Add(Int.ToNode(Dis))
                  Case TypeOf Obj Is DispensingCCM.DJ_End
                     Dim Int As DispensingCCM.DJ_End = CType(Obj, DispensingCCM.DJ_End)
                     TreeView1.Nodes(0).Nodes.Add(Int.ToNode(Dis))
                  Case TypeOf Obj Is DispensingCCM.DJ_Corner
                     Dim Int As DispensingCCM.DJ_Corner = CType(Obj, DispensingCCM.DJ_Corner)
                     TreeView1.Nodes(0).Nodes.Add(Int.ToNode(Dis))
                  Case TypeOf Obj Is DispensingCCM.DJ_Delay
                     Dim Int As DispensingCCM.DJ_Delay = CType(Obj, DispensingCCM.DJ_Delay)
                     TreeView1.Nodes(0).Nodes.Add(Int.ToNode(Dis))
                  Case TypeOf Obj Is DispensingCCM.DJ_Valve
                     Dim Int As DispensingCCM.DJ_Valve = CType(Obj, DispensingCCM.DJ_Valve)
                     TreeView1.Nodes(0).Nodes.Add(Int.ToNode(Dis))
               End Select
            Next
         End If
         '保存历史清空
         DispensingCCM.RestoreData.Clear()
         ' A freshly loaded file has no history, so after both stacks are emptied the undo and
         ' redo buttons and their menu items are disabled.
         DispensingCCM.RedoData.Clear()
         重做.Enabled = DispensingCCM.RedoData.Count > 0
         恢复.Enabled = DispensingCCM.RestoreData.Count > 0
         重做ToolStripMenuItem1.Enabled = 重做.Enabled
         恢复ToolStripMenuItem1.Enabled = 恢复.Enabled
      Catch ex As Exception
         MsgBox(ex.ToString)
      Finally
         ' The table is disposed on every path, including when reading fails.
         T.Dispose()
      End Try
   End Sub
   ''' <summary>
   ''' Writes the current step rows to DispensingCCM.FilePath under ReadLock and sets UpDate to
   ''' True.
   ''' </summary>
   Private Sub SaveXml()
      Dim T As New DispensingCCM.DisTable
      Try
         SyncLock DispensingCCM.ReadLock
            If TreeView1.Nodes.Count > 0 Then
               For i As Integer = 0 To TreeView1.Nodes(0).Nodes.Count - 1
                  ' Each step row is stored as its position and its node Text, so the text shown
                  ' in the tree is the form that is saved.
                  T.Rows.Add(i, TreeView1.Nodes(0).Nodes(i).Text)
               Next
            End If
            ' The file is rewritten even when the tree has no rows, in which case it receives an
            ' empty table.
            T.WriteXml(DispensingCCM.FilePath)
            DispensingCCM.UpDate = True
         End SyncLock
      Catch ex As Exception
         MsgBox(ex.ToString)
      Finally
         T.Dispose()
      End Try
   End Sub
   ''' <summary>
   ''' Call this before changing the tree, so the state before the edit can be undone.
   ''' </summary>
   Private Sub Notes()
      ' Clone copies the root together with its child nodes, so later edits to the tree do not
      ' change the snapshot.
      DispensingCCM.RestoreData.Add(TreeView1.Nodes(0).Clone)
      ' A new edit clears the redo stack, because its snapshots no longer follow from the current
      ' tree.
      DispensingCCM.RedoData.Clear()
      重做.Enabled = DispensingCCM.RedoData.Count > 0
      恢复.Enabled = DispensingCCM.RestoreData.Count > 0
      重做ToolStripMenuItem1.Enabled = 重做.Enabled
      恢复ToolStripMenuItem1.Enabled = 恢复.Enabled
   End Sub
   ''' <summary>
   ''' Undoes one step: the current tree goes onto RedoData, and the latest RestoreData snapshot
   ''' replaces the tree and is saved to the file.
   ''' </summary>
   Private Sub Restore()
      ' The current tree is pushed before the emptiness check, so a redo entry is added even when
      ' no undo snapshot exists.
      DispensingCCM.RedoData.Add(TreeView1.Nodes(0).Clone)
      If DispensingCCM.RestoreData.Count > 0 Then
         TreeView1.Nodes.Clear()
         ' The snapshot node itself becomes the new root and is removed from the stack, so the two
         ' stay separate.
         TreeView1.Nodes.Add(DispensingCCM.RestoreData(DispensingCCM.RestoreData.Count - 1))
         DispensingCCM.RestoreData.RemoveAt(DispensingCCM.RestoreData.Count - 1)
         ' Saving right away keeps the file in step with the restored tree.
         SaveXml()
      End If
      重做.Enabled = DispensingCCM.RedoData.Count > 0
      恢复.Enabled = DispensingCCM.RestoreData.Count > 0
      重做ToolStripMenuItem1.Enabled = 重做.Enabled
      恢复ToolStripMenuItem1.Enabled = 恢复.Enabled
   End Sub
   ''' <summary>
   ''' Re-applies the latest undone state: the current tree goes onto RestoreData, and the top
   ''' RedoData snapshot replaces the tree and is saved.
   ''' </summary>
   Private Sub Redo()
      DispensingCCM.RestoreData.Add(TreeView1.Nodes(0).Clone)
      If DispensingCCM.RedoData.Count > 0 Then
         TreeView1.Nodes.Clear()
         TreeView1.Nodes.Add(DispensingCCM.RedoData(DispensingCCM.RedoData.Count - 1))
         DispensingCCM.RedoData.RemoveAt(DispensingCCM.RedoData.Count - 1)
         ' The button states are refreshed only when a redo snapshot was actually applied.
         SaveXml()
         重做.Enabled = DispensingCCM.RedoData.Count > 0
         恢复.Enabled = DispensingCCM.RestoreData.Count > 0
         重做ToolStripMenuItem1.Enabled = 重做.Enabled
         恢复ToolStripMenuItem1.Enabled = 恢复.Enabled
      End If
   End Sub

End Class
End Namespace
