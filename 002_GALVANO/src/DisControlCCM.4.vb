' Provides the editing commands for a dispensing program held in TreeView1, where the root node's
' direct children are the program rows and each row's Tag holds a DispensingCCM item. Rows are
' added, inserted, copied, cut, pasted, deleted and moved here. Every method that changes the tree
' calls Notes() before the change and SaveXml() after it. Copy and Cut fill the shared PasteNode,
' which Insert and Paste read later, while SelectionPosition gives the target index for inserts
' and pastes. Check walks the rows to validate their order and writes the result to Status, and
' EnabledChange keeps both sets of editing controls in step with the selected node.
Imports WMX3ApiCLR
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.TreeView
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.TextBox
Namespace GALVANO
Partial Public Class DisControlCCM
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Appends a new row of the given type at the end of the root's children. Each branch builds a
    ''' fresh DJ_* item, calls its Init, calls Notes before the tree changes, adds the node and then
    ''' calls SaveXml. A DisType with no matching Case changes nothing.
    ''' </summary>
    Private Sub NewRow(ByVal Type As DispensingCCM.DisType)
        Select Case (Type)
            Case DispensingCCM.DisType.Init
                Dim vlaue As New DispensingCCM.DJ_Init
                vlaue.Init()
                Notes()
                ' Nodes(0) is the program root, and ToNode builds the row node from the item
                ' together with the shared Dis object.
                TreeView1.Nodes(0).Nodes.Add(vlaue.ToNode(Dis))
                SaveXml()
            Case DispensingCCM.DisType.Start
                Dim vlaue As New DispensingCCM.DJ_Start
                vlaue.Init()
                Notes()
                TreeView1.Nodes(0).Nodes.Add(vlaue.ToNode(Dis))
                SaveXml()
            Case DispensingCCM.DisType.Pass
                Dim vlaue As New DispensingCCM.DJ_Pass
                vlaue.Init()
                Notes()
                TreeView1.Nodes(0).Nodes.Add(vlaue.ToNode(Dis))
                SaveXml()
            Case DispensingCCM.DisType.End
                Dim vlaue As New DispensingCCM.DJ_End
                vlaue.Init()
                Notes()
                TreeView1.Nodes(0).Nodes.Add(vlaue.ToNode(Dis))
                SaveXml()
            Case DispensingCCM.DisType.Corner
                Dim vlaue As New DispensingCCM.DJ_Corner
                vlaue.Init()
                Notes()
                TreeView1.Nodes(0).Nodes.Add(vlaue.ToNode(Dis))
                SaveXml()
            Case DispensingCCM.DisType.Delay
                Dim vlaue As New DispensingCCM.DJ_Delay
                vlaue.Init()
                Notes()
                TreeView1.Nodes(0).Nodes.Add(vlaue.ToNode(Dis))
                SaveXml()
            Case DispensingCCM.DisType.Valve
                Dim vlaue As New DispensingCCM.DJ_Valve
                vlaue.Init()
                Notes()
                TreeView1.Nodes(0).Nodes.Add(vlaue.ToNode(Dis))
                SaveXml()
        End Select
    End Sub


    ''' <summary>
    ''' Same as NewRow, except that the new row goes in at SelectionPosition instead of at the end.
    ''' The row already at that index and every row after it shift down by one. For example, with
    ''' rows A,B,C and SelectionPosition 1, the result is A,New,B,C.
    ''' </summary>
    Private Sub InsertNewRow(ByVal type As DispensingCCM.DisType)
        Select Case (type)
            Case DispensingCCM.DisType.Init
                Dim vlaue As New DispensingCCM.DJ_Init
                vlaue.Init()
                Notes()
                TreeView1.Nodes(0).Nodes.Insert(SelectionPosition, vlaue.ToNode(Dis))
                SaveXml()
            Case DispensingCCM.DisType.Start
                Dim vlaue As New DispensingCCM.DJ_Start
                vlaue.Init()
                Notes()
                TreeView1.Nodes(0).Nodes.Insert(SelectionPosition, vlaue.ToNode(Dis))
                SaveXml()
            Case DispensingCCM.DisType.Pass
                Dim vlaue As New DispensingCCM.DJ_Pass
                vlaue.Init()
                Notes()
                TreeView1.Nodes(0).Nodes.Insert(SelectionPosition, vlaue.ToNode(Dis))
                SaveXml()
            Case DispensingCCM.DisType.End
                Dim vlaue As New DispensingCCM.DJ_End
                vlaue.Init()
                Notes()
                TreeView1.Nodes(0).Nodes.Insert(SelectionPosition, vlaue.ToNode(Dis))
                SaveXml()
            Case DispensingCCM.DisType.Corner
                Dim vlaue As New DispensingCCM.DJ_Corner
                vlaue.Init()
                Notes()
                TreeView1.Nodes(0).Nodes.Insert(SelectionPosition, vlaue.ToNode(Dis))
                SaveXml()
            Case DispensingCCM.DisType.Delay
                Dim vlaue As New DispensingCCM.DJ_Delay
                vlaue.Init()
                Notes()
                TreeView1.Nodes(0).Nodes.Insert(SelectionPosition, vlaue.ToNode(Dis))
                SaveXml()
            Case DispensingCCM.DisType.Valve
                Dim vlaue As New DispensingCCM.DJ_Valve
                vlaue.Init()
                Notes()
                TreeView1.Nodes(0).Nodes.Insert(SelectionPosition, vlaue.ToNode(Dis))
                SaveXml()
        End Select
    End Sub


    ''' <summary>
    ''' Inserts the clipboard row at SelectionPosition without removing anything. The item is taken
    ''' from PasteNode.Tag instead of being built fresh. If PasteNode is Nothing, or its Tag is none
    ''' of the listed DJ_* types, nothing happens and nothing is saved.
    ''' </summary>
    Private Sub Insert()
        If PasteNode IsNot Nothing Then
            ' Select Case True runs only the first Case whose TypeOf test holds, so the order of
            ' the cases decides which cast is used.
            Select Case True
                Case TypeOf PasteNode.Tag Is DispensingCCM.DJ_Init
                    Dim vlaue As DispensingCCM.DJ_Init = CType(PasteNode.Tag, DispensingCCM.DJ_Init)
                    ' The stored item goes through Init before ToNode, just as a freshly built row
                    ' does in NewRow.
                    vlaue.Init()
                    Notes()
                    TreeView1.Nodes(0).Nodes.Insert(SelectionPosition, vlaue.ToNode(Dis))
                    SaveXml()
                Case TypeOf PasteNode.Tag Is DispensingCCM.DJ_Start
                    Dim vlaue As DispensingCCM.DJ_Start = CType(PasteNode.Tag, DispensingCCM.DJ_Start)
                    vlaue.Init()
                    Notes()
                    TreeView1.Nodes(0).Nodes.Insert(SelectionPosition, vlaue.ToNode(Dis))
                    SaveXml()
                Case TypeOf PasteNode.Tag Is DispensingCCM.DJ_Pass
                    Dim vlaue As DispensingCCM.DJ_Pass = CType(PasteNode.Tag, DispensingCCM.DJ_Pass)
                    vlaue.Init()
                    Notes()
                    TreeView1.Nodes(0).Nodes.Insert(SelectionPosition, vlaue.ToNode(Dis))
                    SaveXml()
                Case TypeOf PasteNode.Tag Is DispensingCCM.DJ_End
                    Dim vlaue As DispensingCCM.DJ_End = CType(PasteNode.Tag, DispensingCCM.DJ_End)
                    vlaue.Init()
                    Notes()
                    TreeView1.Nodes(0).Nodes.Insert(SelectionPosition, vlaue.ToNode(Dis))
                    SaveXml()
                Case TypeOf PasteNode.Tag Is DispensingCCM.DJ_Corner
                    Dim vlaue As DispensingCCM.DJ_Corner = CType(PasteNode.Tag, DispensingCCM.DJ_Corner)
                    vlaue.Init()
                    Notes()
                    TreeView1.Nodes(0).Nodes.Insert(SelectionPosition, vlaue.ToNode(Dis))
                    SaveXml()
                Case TypeOf PasteNode.Tag Is DispensingCCM.DJ_Delay
                    Dim vlaue As DispensingCCM.DJ_Delay = CType(PasteNode.Tag, DispensingCCM.DJ_Delay)
                    vlaue.Init()
                    Notes()
                    TreeView1.Nodes(0).Nodes.Insert(SelectionPosition, vlaue.ToNode(Dis))
                    SaveXml()
                Case TypeOf PasteNode.Tag Is DispensingCCM.DJ_Valve
                    Dim vlaue As DispensingCCM.DJ_Valve = CType(PasteNode.Tag, DispensingCCM.DJ_Valve)
                    vlaue.Init()
                    Notes()
                    TreeView1.Nodes(0).Nodes.Insert(SelectionPosition, vlaue.ToNode(Dis))
                    SaveXml()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Copies only level-1 nodes, meaning program rows and not the root. The node is cloned into
    ''' PasteNode, and the paste and insert-from-clipboard commands are then enabled in both the
    ''' plain controls and the ToolStripMenuItem1 menu.
    ''' </summary>
    Private Sub Copy()
        If TreeView1.SelectedNode IsNot Nothing AndAlso TreeView1.SelectedNode.Level = 1 Then
            ' Cloning keeps the clipboard independent of the tree node itself, so a later move or
            ' delete of the selected row does not remove the clipboard's node.
            PasteNode = CType(TreeView1.SelectedNode.Clone, TreeNode)
            粘贴ToolStripMenuItem1.Enabled = True
            粘贴.Enabled = True
            插入剪贴板ToolStripMenuItem1.Enabled = True
            插入剪贴板.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Removes the selected row after a confirmation in the current system language, and keeps a
    ''' clone of it in PasteNode. The English branch and the other branch differ only in the prompt
    ''' text.
    ''' </summary>
    Private Sub Cut()
        Select Case Language.SysLanguage
            Case Language.LanguageEnum.英文
                ' MsgBox style 1 shows OK and Cancel buttons. It returns 1 only for OK, so Cancel
                ' or closing the box leaves the tree untouched.
                If MsgBox("Are you sure you want to cut this entry?", 1, "Example Co") = 1 Then
                    If TreeView1.SelectedNode IsNot Nothing AndAlso TreeView1.SelectedNode.Level = 1 Then
                        Notes()
                        ' The clone is taken before Remove so that PasteNode still holds the row
                        ' after it leaves the tree.
                        PasteNode = CType(TreeView1.SelectedNode.Clone, TreeNode)
                        TreeView1.Nodes(0).Nodes.Remove(TreeView1.SelectedNode)
                        SaveXml()
                        粘贴ToolStripMenuItem1.Enabled = True
                        粘贴.Enabled = True
                        插入剪贴板ToolStripMenuItem1.Enabled = True
                        插入剪贴板.Enabled = True
                    End If
                End If
            Case Else
                ' Same steps as the English branch: snapshot, clone, remove, save, then enable the
                ' paste commands.
                If MsgBox("您確定要剪切此項目嗎？", 1, "示例公司") = 1 Then
                    If TreeView1.SelectedNode IsNot Nothing AndAlso TreeView1.SelectedNode.Level = 1 Then
                        Notes()
                        PasteNode = CType(TreeView1.SelectedNode.Clone, TreeNode)
                        TreeView1.Nodes(0).Nodes.Remove(TreeView1.SelectedNode)
                        SaveXml()
                        粘贴ToolStripMenuItem1.Enabled = True
                        粘贴.Enabled = True
                        插入剪贴板ToolStripMenuItem1.Enabled = True
                        插入剪贴板.Enabled = True
                    End If
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Replaces the row at SelectionPosition with the clipboard row. The new node is inserted at
    ''' that index, which pushes the old row to the next index, and that old row is then removed.
    ''' This expects SelectionPosition to point at an existing row.
    ''' </summary>
    Private Sub Paste()
        If PasteNode IsNot Nothing AndAlso SelectionPosition >= 0 Then
            ' Notes runs here once for any paste and again inside the matching Case, so a
            ' successful paste calls it twice before the tree changes.
            Notes()
            Select Case True
                Case TypeOf PasteNode.Tag Is DispensingCCM.DJ_Init
                    Dim vlaue As DispensingCCM.DJ_Init = CType(PasteNode.Tag, DispensingCCM.DJ_Init)
                    vlaue.Init()
                    Notes()
                    TreeView1.Nodes(0).Nodes.Insert(SelectionPosition, vlaue.ToNode(Dis))
                    ' Worked example: with rows A,B,C and SelectionPosition 1, the Insert gives
                    ' A,P,B,C. RemoveAt(2) then drops B, which leaves A,P,C.
                    TreeView1.Nodes(0).Nodes.RemoveAt(SelectionPosition + 1)
                    SaveXml()
                Case TypeOf PasteNode.Tag Is DispensingCCM.DJ_Start
                    Dim vlaue As DispensingCCM.DJ_Start = CType(PasteNode.Tag, DispensingCCM.DJ_Start)
                    vlaue.Init()
                    Notes()
                    TreeView1.Nodes(0).Nodes.Insert(SelectionPosition, vlaue.ToNode(Dis))
                    TreeView1.Nodes(0).Nodes.RemoveAt(SelectionPosition + 1)
                    SaveXml()
                Case TypeOf PasteNode.Tag Is DispensingCCM.DJ_Pass
                    Dim vlaue As DispensingCCM.DJ_Pass = CType(PasteNode.Tag, DispensingCCM.DJ_Pass)
                    vlaue.Init()
                    Notes()
                    TreeView1.Nodes(0).Nodes.Insert(SelectionPosition, vlaue.ToNode(Dis))
                    TreeView1.Nodes(0).Nodes.RemoveAt(SelectionPosition + 1)
                    SaveXml()
                Case TypeOf PasteNode.Tag Is DispensingCCM.DJ_End
                    Dim vlaue As DispensingCCM.DJ_End = CType(PasteNode.Tag, DispensingCCM.DJ_End)
                    vlaue.Init()
                    Notes()
                    TreeView1.Nodes(0).Nodes.Insert(SelectionPosition, vlaue.ToNode(Dis))
                    TreeView1.Nodes(0).Nodes.RemoveAt(SelectionPosition + 1)
                    SaveXml()
                Case TypeOf PasteNode.Tag Is DispensingCCM.DJ_Corner
                    Dim vlaue As DispensingCCM.DJ_Corner = CType(PasteNode.Tag, DispensingCCM.DJ_Corner)
                    vlaue.Init()
                    Notes()
                    TreeView1.Nodes(0).Nodes.Insert(SelectionPosition, vlaue.ToNode(Dis))
                    TreeView1.Nodes(0).Nodes.RemoveAt(SelectionPosition + 1)
                    SaveXml()
                Case TypeOf PasteNode.Tag Is DispensingCCM.DJ_Delay
                    Dim vlaue As DispensingCCM.DJ_Delay = CType(PasteNode.Tag, DispensingCCM.DJ_Delay)
                    vlaue.Init()
                    Notes()
                    TreeView1.Nodes(0).Nodes.Insert(SelectionPosition, vlaue.ToNode(Dis))
                    TreeView1.Nodes(0).Nodes.RemoveAt(SelectionPosition + 1)
                    SaveXml()
                Case TypeOf PasteNode.Tag Is DispensingCCM.DJ_Valve
                    Dim vlaue As DispensingCCM.DJ_Valve = CType(PasteNode.Tag, DispensingCCM.DJ_Valve)
                    vlaue.Init()
                    Notes()
                    TreeView1.Nodes(0).Nodes.Insert(SelectionPosition, vlaue.ToNode(Dis))
                    TreeView1.Nodes(0).Nodes.RemoveAt(SelectionPosition + 1)
                    SaveXml()
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Deletes the selected row after an OK/Cancel confirmation in the current language. The root
    ''' and an empty selection are ignored because of the level-1 test. Unlike Cut, this leaves
    ''' PasteNode as it was.
    ''' </summary>
    Private Sub Del()
        Select Case Language.SysLanguage
            Case Language.LanguageEnum.英文
                If MsgBox("Are you sure to delete this entry?", 1, "Example Co") = 1 Then
                    If TreeView1.SelectedNode IsNot Nothing AndAlso TreeView1.SelectedNode.Level = 1 Then
                        Notes()
                        TreeView1.Nodes(0).Nodes.Remove(TreeView1.SelectedNode)
                        SaveXml()
                    End If
                End If
            Case Else
                If MsgBox("您確定要删除此項目嗎？", 1, "示例公司") = 1 Then
                    If TreeView1.SelectedNode IsNot Nothing AndAlso TreeView1.SelectedNode.Level = 1 Then
                        Notes()
                        TreeView1.Nodes(0).Nodes.Remove(TreeView1.SelectedNode)
                        SaveXml()
                    End If
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Swaps the selected row with the row above it. The Index &gt; 0 guard stops the first row
    ''' from moving. The same node object is removed and reinserted, so its Tag goes with it.
    ''' </summary>
    Private Sub MoveUp()
        If TreeView1.SelectedNode IsNot Nothing AndAlso TreeView1.SelectedNode.Level = 1 AndAlso TreeView1.SelectedNode.Index > 0 Then
            Dim index As Integer = TreeView1.SelectedNode.Index
            Dim RemoveTreeNode As TreeNode = TreeView1.SelectedNode
            Notes()
            TreeView1.Nodes(0).Nodes.Remove(RemoveTreeNode)
            ' The index is read before Remove. For example, with A,B,C and C selected, index is 2;
            ' removing C gives A,B, and inserting at 1 gives A,C,B.
            TreeView1.Nodes(0).Nodes.Insert(index - 1, RemoveTreeNode)
            SaveXml()
        End If
    End Sub

    ''' <summary>
    ''' Swaps the selected row with the row below it. The guard Index &lt; Count - 1 stops the last
    ''' row from moving.
    ''' </summary>
    Private Sub MoveDown()
        If TreeView1.SelectedNode IsNot Nothing AndAlso TreeView1.SelectedNode.Level = 1 AndAlso TreeView1.SelectedNode.Index < TreeView1.Nodes(0).Nodes.Count - 1 Then
            Dim index As Integer = TreeView1.SelectedNode.Index
            Dim RemoveTreeNode As TreeNode = TreeView1.SelectedNode
            Notes()
            TreeView1.Nodes(0).Nodes.Remove(RemoveTreeNode)
            ' After Remove the list is one shorter, so inserting at index + 1 places the node
            ' after its former neighbour. For example, with A,B,C and A selected, removing A gives
            ' B,C, and inserting at 1 gives B,A,C.
            TreeView1.Nodes(0).Nodes.Insert(index + 1, RemoveTreeNode)
            SaveXml()
        End If
    End Sub

    ''' <summary>
    ''' Validates the order of the rows and stops at the first problem, showing it in red in Status.
    ''' If no problem is found, Status shows the completion text in the normal control colour.
    ''' </summary>
    Private Sub Check()
        ' A missing root, or a root with no rows, is reported as an error in the start setup.
        If TreeView1.Nodes.Count = 0 OrElse TreeView1.Nodes(0).Nodes.Count = 0 Then
            Status.ForeColor = Color.Red
            Status.Text = "喷射程式开始设置错误"
        Else
            Dim IsInit As Boolean
            For index As Integer = 0 To TreeView1.Nodes(0).Nodes.Count - 1
                ' Each row node's Name must be a DisType member name. Otherwise Enum.Parse throws
                ' an ArgumentException, which this method does not catch.
                Dim type As DispensingCCM.DisType = CType([Enum].Parse(GetType(DispensingCCM.DisType), TreeView1.Nodes(0).Nodes(index).Name), DispensingCCM.DisType)
                ' Only the first row is tested against this variable, and it must be an Init row.
                If index = 0 Then
                    If type <> DispensingCCM.DisType.Init Then
                        Status.ForeColor = Color.Red
                        ' The row number in these messages is the zero-based index, so the first
                        ' row is reported as 0.
                        Status.Text = "喷射程式第" & index & "行设置错误,喷射开始后必须接着暂停点"
                        Exit Sub
                    End If
                Else
                    ' Later rows parse Name again, and the boxed enum value is compared with each
                    ' Case.
                    Select Case [Enum].Parse(GetType(DispensingCCM.DisType), TreeView1.Nodes(0).Nodes(index).Name)
                        Case DispensingCCM.DisType.Init
                            ' Inside the Else branch index is always at least 1, so any Init row
                            ' after the first is an error.
                            If index > 0 Then
                                Status.ForeColor = Color.Red
                                Status.Text = "喷射程式第" & index & "行设置错误,暂停点之前只能有一个开始喷射"
                                Exit Sub
                            End If
                        Case DispensingCCM.DisType.Start
                            ' IsInit is True while a Start is open and not yet closed by an End. A
                            ' second Start before an End is rejected.
                            If IsInit Then
                                Status.ForeColor = Color.Red
                                Status.Text = "喷射程式第" & index & "行设置错误,暂停点之前只能有一个开始喷射"
                                Exit Sub
                            End If
                            IsInit = True
                        Case DispensingCCM.DisType.End
                            ' An End is valid only while a Start is open, and it closes that
                            ' Start.
                            If Not IsInit Then
                                Status.ForeColor = Color.Red
                                Status.Text = "喷射程式第" & index & "行设置错误,停止点之前要有开始喷射"
                                Exit Sub
                            End If
                            IsInit = False
                        Case DispensingCCM.DisType.Pass
                            If Not IsInit Then
                                Status.ForeColor = Color.Red
                                Status.Text = "喷射程式第" & index & "行设置错误,暂停点之前要有开始喷射"
                                Exit Sub
                            End If
                            ' A Pass row needs at least one row after it. For example, with 5
                            ' rows, a Pass at index 3 gives 5 > 5, which is False and so accepted,
                            ' while a Pass at index 4 gives 6 > 5 and is rejected.
                            If index + 2 > TreeView1.Nodes(0).Nodes.Count Then
                                Status.ForeColor = Color.Red
                                Status.Text = "喷射程式第" & index & "行设置错误,暂停点数至少要两个"
                                Exit Sub
                            End If
                        Case DispensingCCM.DisType.Corner
                            If Not IsInit Then
                                Status.ForeColor = Color.Red
                                Status.Text = "喷射程式第" & index & "行设置错误,圆弧插补之前要有开始喷射"
                                Exit Sub
                            End If
                            ' Corner rows follow the same rules as Pass: an open Start is required
                            ' and at least one row must follow.
                            If index + 2 > TreeView1.Nodes(0).Nodes.Count Then
                                Status.ForeColor = Color.Red
                                Status.Text = "喷射程式第" & index & "行设置错误,圆弧插补点数至少要两个"
                                Exit Sub
                            End If
                        Case DispensingCCM.DisType.Valve
                            ' A Valve row is accepted anywhere after the first row, as long as
                            ' Dis.Valve holds at least one entry.
                            If Dis.Valve.Count = 0 Then
                                Status.ForeColor = Color.Red
                                Status.Text = "喷射程式第" & index & "行设置错误,未绑定喷射点"
                                Exit Sub
                            End If
                    End Select
                End If
            Next
            ' This is reached only when no check failed. Delay rows are never checked, and a Start
            ' still open at the end does not stop the completion text.
            Status.ForeColor = Drawing.SystemColors.ControlText
            Status.Text = "设置完成"
        End If
    End Sub
    ''' <summary>
    ''' Event-style handler that ignores both sender and NewValue and simply refreshes the command
    ''' states for the current selection.
    ''' </summary>
    Private Sub ManualChange(sender As Object, NewValue As Boolean)
        EnabledChange(TreeView1.SelectedNode)
    End Sub


    ''' <summary>
    ''' Enables or disables every editing command in the plain controls and the ToolStripMenuItem1
    ''' menu items. While EnabledChangeEN is False, calls leave all states untouched.
    ''' </summary>
    Private Sub EnabledChange(Node As TreeNode)
        If EnabledChangeEN = True Then
            ' When Node is Nothing, Node?.Level gives Nothing, and the comparison is not True, so
            ' the Else branch disables everything.
            If Node?.Level = 1 Then
                上移.Enabled = True
                下移.Enabled = True
                删除.Enabled = True
                复制.Enabled = True
                剪切.Enabled = True
                粘贴.Enabled = True
                插入剪贴板.Enabled = True
                上移ToolStripMenuItem1.Enabled = True
                下移ToolStripMenuItem1.Enabled = True
                删除ToolStripMenuItem1.Enabled = True
                复制ToolStripMenuItem1.Enabled = True
                剪切ToolStripMenuItem1.Enabled = True
                粘贴ToolStripMenuItem1.Enabled = True
                插入剪贴板ToolStripMenuItem1.Enabled = True
                插入ToolStripMenuItem1.Enabled = True

                ' DJ_SetStr rebuilds an item from the node's Text using Dis, and only the type of
                ' the result is used here.
                Dim DJ_Item As Object = DispensingCCM.DJ_SetStr(Node?.Text, Dis)
                Select Case True
                    ' The 移动到 command is enabled only for Start, Pass, End and Corner rows. Init,
                    ' Delay and Valve rows, or any other result, turn it off.
                    Case TypeOf DJ_Item Is DispensingCCM.DJ_Start, TypeOf DJ_Item Is DispensingCCM.DJ_Pass, TypeOf DJ_Item Is DispensingCCM.DJ_End, TypeOf DJ_Item Is DispensingCCM.DJ_Corner
                        移动到.Enabled = True
                    Case Else
                        移动到.Enabled = False
                End Select

            Else
                上移.Enabled = False
                下移.Enabled = False
                删除.Enabled = False
                复制.Enabled = False
                剪切.Enabled = False
                粘贴.Enabled = False
                插入剪贴板.Enabled = False
                上移ToolStripMenuItem1.Enabled = False
                下移ToolStripMenuItem1.Enabled = False
                删除ToolStripMenuItem1.Enabled = False
                复制ToolStripMenuItem1.Enabled = False
                剪切ToolStripMenuItem1.Enabled = False
                粘贴ToolStripMenuItem1.Enabled = False
                插入剪贴板ToolStripMenuItem1.Enabled = False
                插入ToolStripMenuItem1.Enabled = False

                移动到.Enabled = False
            End If
        End If
    End Sub

End Class
End Namespace
