Namespace GALVANO
''' <summary>
''' Manages the user list in a grid: rows are loaded from User_db, and edits to the grid or the
''' password box are written back immediately. The UpdataEN flag decides when a grid or text event
''' counts as a user edit rather than a change made by the form's own code.
''' </summary>
Public Class UserForm

    ''' <summary>
    ''' Shared across all instances and defaulting to the 管理员 grade; on load it is handed to
    ''' Password.UserNum.
    ''' </summary>
    Public Shared User As _User = _User.管理员
    ''' <summary>
    ''' Kept in the same order as the grid rows, so a grid row index is used directly as an index
    ''' into this list.
    ''' </summary>
    Dim UserRow As New List(Of User_row)
    ''' <summary>
    ''' While False, the change handlers skip database writes. Code that fills the grid or the
    ''' password box clears it first, so its own changes are not saved back as edits.
    ''' </summary>
    Dim UpdataEN As Boolean

    Private Sub UserForm_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

    End Sub

    Private Sub UserForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Stops the designer from running the database query when the form is opened for editing.
        If Me.DesignMode Then Return

        Password.UserNum = User
        ' For English, the grade drop-down is refilled with the English labels that the
        ' cell-change handler also recognises.
        If SysLanguage = LanguageEnum.英文 Then Grade.Items.Clear() : Grade.Items.AddRange("Operator", "Engineer", "administrator")

        ' UpdataEN is still False here, its default, so filling cells below does not fire any
        ' write-backs.
        UserRow = User_db.Find_ID_OrderBy
        UserDataGridView.Rows.Clear()
        If UserRow.Count > 0 Then
            For i As Integer = 0 To UserRow.Count - 1
                Dim index As Integer = UserDataGridView.Rows.Add()
                UserDataGridView.Rows(index).Cells(0).Value = UserRow.Item(i).Name
                UserDataGridView.Rows(index).Cells(1).Value = UserRow.Item(i).CardID
                Select Case UserRow.Item(i).Grade
                    Case _User.操作员
                        Select Case SysLanguage
                            Case LanguageEnum.英文
                                UserDataGridView.Rows(index).Cells(2).Value = "Operator"
                            Case Else
                                UserDataGridView.Rows(index).Cells(2).Value = "操作员"
                        End Select
                    Case _User.工程师
                        Select Case SysLanguage
                            Case LanguageEnum.英文
                                UserDataGridView.Rows(index).Cells(2).Value = "Engineer"
                            Case Else
                                UserDataGridView.Rows(index).Cells(2).Value = "工程师"
                        End Select
                    Case _User.管理员
                        Select Case SysLanguage
                            Case LanguageEnum.英文
                                UserDataGridView.Rows(index).Cells(2).Value = "administrator"
                            Case Else
                                UserDataGridView.Rows(index).Cells(2).Value = "管理员"
                        End Select

                    ' An unrecognised grade is shown as Operator and reset to 操作员 in the in-memory
                    ' row only. Updata is not called, so the stored value changes only if that row
                    ' is edited later.
                    Case Else
                        UserRow.Item(i).Grade = _User.操作员
                        Select Case SysLanguage
                            Case LanguageEnum.英文
                                UserDataGridView.Rows(index).Cells(2).Value = "Operator"
                            Case Else
                                UserDataGridView.Rows(index).Cells(2).Value = "操作员"
                        End Select
                End Select

                ' Decodes the stored password of the list's first row into the text box. This runs
                ' once per loop pass with the same value.
                Password.Text = User_db.QueryStringDncodeCode(UserRow.Item(0).Password)

            Next
        End If
        ' Turns on write-back only after the grid is fully populated.
        UpdataEN = True
    End Sub

    Private Sub 新增_Click(sender As Object, e As EventArgs) Handles 新增.Click
        Dim dialog As New NewUserForm()
        ' Write-back stays off while the dialog is open and while the grid is rebuilt. This stops
        ' the row rebuild from firing cell and selection handlers that would save or overwrite
        ' data.
        UpdataEN = False
        新增.Enabled = False
        ' The list is reloaded from the database only when the dialog returns OK; a cancelled
        ' dialog leaves the grid untouched.
        If dialog.ShowDialog() = DialogResult.OK Then

            UserRow = User_db.Find_ID_OrderBy
            UserDataGridView.Rows.Clear()
            If UserRow.Count > 0 Then
                For i As Integer = 0 To UserRow.Count - 1
                    Dim index As Integer = UserDataGridView.Rows.Add()
                    UserDataGridView.Rows(index).Cells(0).Value = UserRow.Item(i).Name
                    UserDataGridView.Rows(index).Cells(1).Value = UserRow.Item(i).CardID
                    Select Case UserRow.Item(i).Grade
                        Case _User.操作员
                            Select Case SysLanguage
                                Case LanguageEnum.英文
                                    UserDataGridView.Rows(index).Cells(2).Value = "Operator"
                                Case Else
                                    UserDataGridView.Rows(index).Cells(2).Value = "操作员"
                            End Select
                        Case _User.工程师
                            Select Case SysLanguage
                                Case LanguageEnum.英文
                                    UserDataGridView.Rows(index).Cells(2).Value = "Engineer"
                                Case Else
                                    UserDataGridView.Rows(index).Cells(2).Value = "工程师"
                            End Select
                        Case _User.管理员
                            Select Case SysLanguage
                                Case LanguageEnum.英文
                                    UserDataGridView.Rows(index).Cells(2).Value = "administrator"
                                Case Else
                                    UserDataGridView.Rows(index).Cells(2).Value = "管理员"
                            End Select

                        Case Else
                            UserRow.Item(i).Grade = _User.操作员
                            Select Case SysLanguage
                                Case LanguageEnum.英文
                                    UserDataGridView.Rows(index).Cells(2).Value = "Operator"
                                Case Else
                                    UserDataGridView.Rows(index).Cells(2).Value = "操作员"
                            End Select
                    End Select
                    Password.Text = User_db.QueryStringDncodeCode(UserRow.Item(0).Password)

                Next
            End If
        End If
        新增.Enabled = True
        ' The dialog is disposed explicitly because ShowDialog does not dispose a form when it
        ' closes.
        dialog.Dispose()
        ' Re-enabled on both the OK and the cancel paths.
        UpdataEN = True
    End Sub

    Private Sub 删除_Click(sender As Object, e As EventArgs) Handles 删除.Click
        删除.Enabled = False
        ' Kept off during the delete so the selection change caused by removing a grid row does
        ' not reload the password box mid-operation.
        UpdataEN = False
        Select Case SysLanguage
            Case LanguageEnum.英文
                If UserDataGridView.SelectedRows.Count = 0 Then
                    MsgBox("Please select data", MsgBoxStyle.OkOnly, "tips")
                    删除.Enabled = True
                    UpdataEN = True
                    Exit Sub
                End If
                ' MsgBox returns 1 for OK, so only a confirmed prompt deletes anything.
                If MsgBox("Are you sure you want to delete it?", MsgBoxStyle.OkCancel, "tips") = 1 Then
                    ' Order matters here. The database row and the list entry are removed by the
                    ' selected index before the grid row itself. The log line reads the name from
                    ' the grid row, which is still present at that point, and the grid row is
                    ' removed last.
                    User_db.Del(UserRow.Item(UserDataGridView.SelectedRows(0).Index))
                    UserRow.RemoveAt(UserDataGridView.SelectedRows(0).Index)
                    AddLog(LoginName + " 删除用户 " & UserDataGridView.SelectedRows(0).Cells(0).Value, PLC.ProgramNum)
                    UserDataGridView.Rows.Remove(UserDataGridView.SelectedRows(0))
                End If
            Case Else
                If UserDataGridView.SelectedRows.Count = 0 Then
                    MsgBox("请选择数据", MsgBoxStyle.OkOnly, "提示")
                    删除.Enabled = True
                    UpdataEN = True
                    Exit Sub
                End If
                If MsgBox("是否确认删除？", MsgBoxStyle.OkCancel, "提示") = 1 Then
                    User_db.Del(UserRow.Item(UserDataGridView.SelectedRows(0).Index))

                    UserRow.RemoveAt(UserDataGridView.SelectedRows(0).Index)
                    AddLog(LoginName + " 删除用户 " & UserDataGridView.SelectedRows(0).Cells(0).Value, PLC.ProgramNum)
                    UserDataGridView.Rows.Remove(UserDataGridView.SelectedRows(0))

                End If
        End Select
        ' Restored only after the confirmed or declined branch finishes; the empty-selection
        ' branches restore it themselves before Exit Sub.
        UpdataEN = True

        删除.Enabled = True
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Setting DialogResult before Close lets a caller using ShowDialog see OK.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub
    Private Sub Password_TextChanged(sender As Object, e As EventArgs) Handles Password.TextChanged
        ' Runs only for user typing. Programmatic loads of the password box clear UpdataEN first.
        If UpdataEN Then
            If UserDataGridView.SelectedRows.Count > 0 Then
                ' Assigning the shortened text re-enters this handler once with at most 50
                ' characters. For example, 60 typed characters become 50, and both the inner and
                ' outer calls save the encoded value.
                If Password.Text.Length > 50 Then
                    Password.Text = Password.Text.Substring(0, 50)
                End If

                ' The password is stored encoded with QueryStringEncodeCode and decoded with
                ' QueryStringDncodeCode when shown.
                UserRow.Item(UserDataGridView.SelectedRows(0).Index).Password = User_db.QueryStringEncodeCode(Password.Text)
                User_db.Updata(UserRow.Item(UserDataGridView.SelectedRows(0).Index))
            End If
        End If
    End Sub
    ''' <summary>
    ''' Writes the whole selected row back rather than the cell named in e. This relies on the
    ''' edited cell belonging to the selected row.
    ''' </summary>
    Private Sub UserDataGridView_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles UserDataGridView.CellValueChanged
        If UpdataEN Then
            If UserDataGridView.SelectedRows.Count > 0 Then
                ' Cleared during the update so that any value change raised while saving does not
                ' re-enter this handler.
                UpdataEN = False

                UserRow.Item(UserDataGridView.SelectedRows(0).Index).Name = UserDataGridView.SelectedRows(0).Cells(0).Value
                UserRow.Item(UserDataGridView.SelectedRows(0).Index).CardID = UserDataGridView.SelectedRows(0).Cells(1).Value
                ' Either language's label maps to the same grade. A value matching none of the six
                ' strings leaves the stored grade unchanged.
                Select Case UserDataGridView.SelectedRows(0).Cells(2).Value
                    Case "操作员", "Operator"
                        UserRow.Item(UserDataGridView.SelectedRows(0).Index).Grade = _User.操作员
                    Case "工程师", "Engineer"
                        UserRow.Item(UserDataGridView.SelectedRows(0).Index).Grade = _User.工程师
                    Case "管理员", "administrator"
                        UserRow.Item(UserDataGridView.SelectedRows(0).Index).Grade = _User.管理员
                End Select

                User_db.Updata(UserRow.Item(UserDataGridView.SelectedRows(0).Index))
                UpdataEN = True
            End If
        End If
    End Sub

    Private Sub UserDataGridView_SelectionChanged(sender As Object, e As EventArgs) Handles UserDataGridView.SelectionChanged
        If UpdataEN Then
            If UserDataGridView.SelectedRows.Count > 0 Then
                UpdataEN = False
                ' UpdataEN is cleared around this assignment so that showing another user's
                ' password does not trigger Password_TextChanged, which would save that password
                ' onto a row.
                Password.Text = User_db.QueryStringDncodeCode(UserRow.Item(UserDataGridView.SelectedRows(0).Index).Password)
                UpdataEN = True
            End If
        End If
    End Sub


    Private Sub UserDataGridView_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles UserDataGridView.CellPainting
        ' Only row-header cells are handled: column index -1 with a real row. Column headers have
        ' row index -1 and are left to default painting.
        If e.ColumnIndex < 0 And e.RowIndex >= 0 Then
            e.Paint(e.ClipBounds, DataGridViewPaintParts.All)
            Dim indexRect As Rectangle = e.CellBounds
            ' Shrinks the text area by 2 pixels on every side, which keeps the number off the cell
            ' border.
            indexRect.Inflate(-2, -2)
            ' Draws a 1-based row number, so row index 0 shows "1", right-aligned and vertically
            ' centred.
            TextRenderer.DrawText(e.Graphics,
                                              (e.RowIndex + 1).ToString(),
                                              e.CellStyle.Font,
                                              indexRect,
                                              e.CellStyle.ForeColor,
                                              TextFormatFlags.Right Or
                                              TextFormatFlags.VerticalCenter)
            ' Marks the cell as painted so the grid does not draw over the number with its default
            ' header.
            e.Handled = True
        End If


    End Sub

    Private Sub Button_Eye_Click(sender As Object, e As EventArgs) Handles Button_Eye.Click
        ' The button image index tracks the masking state. When the index is 0, the press switches
        ' it to 1 and masks the password with "*". Otherwise, the index goes back to 0 and the
        ' mask character is replaced.
        If Button_Eye.ImageIndex = 0 Then
            Button_Eye.ImageIndex = 1
            Password.PasswordChar = "*"
        Else
            Button_Eye.ImageIndex = 0
            Password.PasswordChar = ""
        End If
    End Sub
End Class
End Namespace
