' Shows stored operation logs in a grid, 50 rows per page, filtered by log type, a time window and
' a text filter. Check turns the time-mode choice into start and end dates and hours on the
' pickers, resets the page and calls NowUpdate. NowUpdate queries PLC.Logdb only when PageIndex is
' 0, keeps the list in LogList and fills the grid from it; the page buttons change PageIndex and
' call NowUpdate again. The Checking flag is set while Check writes to the pickers, so their
' change events do not start another Check or query partway through.
Namespace GALVANO
''' <summary>
''' 操作纪录
''' </summary>
Public Class LogForm

    ''' <summary>
    ''' Result of the last query; page turns take their rows from this list instead of querying
    ''' again.
    ''' </summary>
    Private LogList As List(Of Log_row)
    ''' <summary>
    ''' True while Check writes picker and hour values; the change handlers test it so they do not
    ''' re-enter Check or NowUpdate.
    ''' </summary>
    Private Checking As Boolean
    ''' <summary>
    ''' Current page, counted from 1; 0 means NowUpdate must run a fresh query and then show page 1.
    ''' </summary>
    Private PageIndex As Integer
    ''' <summary>
    ''' Number of pages for LogList at 50 rows per page, rounded up.
    ''' </summary>
    Private TotalPage As Integer
    ''' <summary>The time Check takes the current shift from.</summary>
    Friend Clock As Func(Of Date) = Function() Date.Now
    Private Sub LogForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Setting an index raises its SelectedIndexChanged handler when the value changes, so the
        ' first line runs Check and fills the grid.
        ComboBox1.SelectedIndex = 0
        ComboBox2.SelectedIndex = 0
        Checking = False
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged

        ' This handler does not test Checking, so changing the mode always recomputes the window.
        Check()

    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox2.SelectedIndexChanged


        If Checking = False Then
            ' Changing the log type keeps the current window but forces a fresh query.
            PageIndex = 0
            NowUpdate()
        End If


    End Sub

    Private Sub DateTimePicker1_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown2.ValueChanged, NumericUpDown1.ValueChanged, DateTimePicker2.ValueChanged, DateTimePicker1.ValueChanged

        ' Check writes these same controls; this guard stops each of those writes from starting
        ' another Check.
        If Checking = False Then
            Check()
        End If

    End Sub

    ''' <summary>
    ''' 清空所选类型的日志
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Try
            Select Case Language.SysLanguage
                Case Language.LanguageEnum.英文
                    If MessageBox.Show("Do you need to clear all logs?", "Hint", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then
                        ' The selected index is cast directly to Log_db.LogType, so ComboBox2's
                        ' item order has to match that enum; PageIndex 0 then makes NowUpdate
                        ' query again.
                        PLC.Logdb.DelAll(CType(ComboBox2.SelectedIndex, Log_db.LogType))
                        PageIndex = 0
                        NowUpdate()
                    End If
                Case Else
                    If MessageBox.Show("是否需要清空所有日誌？", "提示", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then
                        PLC.Logdb.DelAll(CType(ComboBox2.SelectedIndex, Log_db.LogType))
                        PageIndex = 0
                        NowUpdate()
                    End If
            End Select
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click

        PageIndex = 0
        NowUpdate()
    End Sub

    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Pressing Enter in the filter box starts a fresh search unless Check is running.
        If e.KeyChar = ChrW(Keys.Enter) Then
            If Checking = False Then
                PageIndex = 0
                NowUpdate()
            End If
        End If
    End Sub

    Private Sub LogDataGridView_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles LogDataGridView.DataError
        MessageBox.Show(e.Exception.Message)
    End Sub

    Private Sub Alarm_logDataGridView_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles LogDataGridView.CellPainting
        ' Only row header cells of data rows are drawn by hand: the default painting runs first,
        ' then a 1-based row number is drawn right-aligned inside a 2-pixel inset, and Handled
        ' keeps the grid from painting over it. The numbers count grid rows, so they restart at 1
        ' on each page.
        If e.ColumnIndex < 0 And e.RowIndex >= 0 Then
            e.Paint(e.ClipBounds, DataGridViewPaintParts.All)

            Dim indexRect As Rectangle = e.CellBounds
            indexRect.Inflate(-2, -2)
            TextRenderer.DrawText(e.Graphics,
                             (e.RowIndex + 1).ToString(),
                              e.CellStyle.Font,
                              indexRect,
                              e.CellStyle.ForeColor,
                              TextFormatFlags.Right Or TextFormatFlags.VerticalCenter)
            e.Handled = True
        End If

    End Sub

    Private Sub NowUpdate()
        Try
            ' Each bound is the picker's date plus the whole hour from the matching NumericUpDown;
            ' minutes and seconds are always zero.
            Dim Start As New Date(DateTimePicker1.Value.Year, DateTimePicker1.Value.Month, DateTimePicker1.Value.Day, NumericUpDown1.Value, 0, 0)
            Dim [End] As New Date(DateTimePicker2.Value.Year, DateTimePicker2.Value.Month, DateTimePicker2.Value.Day, NumericUpDown2.Value, 0, 0)

            If PageIndex = 0 Then
                LogList = PLC.Logdb.Find(ComboBox2.SelectedIndex, Start, [End], TextBox1.Text)
                PageIndex = 1
                ' This rounds Count / 50 up: 120 entries give 2 full pages plus 1 for the
                ' remaining 20, so 3 pages.
                TotalPage = LogList.Count \ 50
                If (LogList.Count Mod 50) > 0 Then
                    TotalPage += 1
                End If
            End If

            LogDataGridView.Rows.Clear()
            ' When the result is empty, TotalPage is 0 and no rows are added, so the status reads
            ' page 1/0.
            If LogList.Count > 0 Then
                ' The last page runs only to the end of the list: with 120 entries, page 3 shows
                ' indices 100 to 119 and page 2 shows 50 to 99.
                If PageIndex = TotalPage Then
                    For i As Integer = (PageIndex - 1) * 50 To LogList.Count - 1
                        Dim index As Integer = LogDataGridView.Rows.Add()
                        LogDataGridView.Rows(index).Cells(0).Value = LogList(i).CreationTime
                        LogDataGridView.Rows(index).Cells(1).Value = LogList(i).Log
                    Next
                Else

                    For i As Integer = (PageIndex - 1) * 50 To PageIndex * 50 - 1
                        Dim index As Integer = LogDataGridView.Rows.Add()
                        LogDataGridView.Rows(index).Cells(0).Value = LogList(i).CreationTime
                        LogDataGridView.Rows(index).Cells(1).Value = LogList(i).Log
                    Next
                End If

            End If
            ' Any language other than English gets the Chinese status text.
            Select Case Language.SysLanguage
                Case Language.LanguageEnum.英文
                    If LogList.Count = 0 Then
                        ToolStripStatusLabel1.Text = "No Log,Current Page:" & PageIndex & "/" & TotalPage

                    Else
                        ToolStripStatusLabel1.Text = "All:" & LogList.Count & " Case,Current Page:" & PageIndex & "/" & TotalPage

                    End If

                Case Else
                    If LogList.Count = 0 Then
                        ToolStripStatusLabel1.Text = "无日志，当前页:" & PageIndex & "/" & TotalPage

                    Else
                        ToolStripStatusLabel1.Text = "共:" & LogList.Count & " 条,当前页:" & PageIndex & "/" & TotalPage
                    End If
            End Select
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try


    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click

        ' Stops at page 1, because page 0 would trigger a fresh query.
        If PageIndex > 1 Then
            PageIndex -= 1
            NowUpdate()
        End If
    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        ' This is floating division: with 120 entries, 2.4 > 2 lets Next move to page 3 and stops
        ' there; with 100 entries, 2.0 > 2 is false, so page 2 is the last.
        If LogList.Count / 50 > PageIndex Then
            PageIndex += 1
            NowUpdate()
        End If


    End Sub

    Private Sub Check()

        Dim Now As Date = Clock()
        ' The time as fractional hours, e.g. 14:30 gives 14.5.
        Dim NowHour As Double = Now.Hour + Now.Minute / 60

        ' Set before the picker writes below so their ValueChanged events skip Check; PageIndex 0
        ' makes the closing NowUpdate query again.
        Checking = True
        PageIndex = 0
        ' Mode 0 locks the controls to the current 12-hour shift, mode 1 to a 24-hour day that
        ' starts at Log_StartHour, and any other mode unlocks them for a custom range.
        Select Case ComboBox1.SelectedIndex
            Case 0
                DateTimePicker1.Enabled = False
                DateTimePicker2.Enabled = False
                NumericUpDown1.Enabled = False
                NumericUpDown2.Enabled = False
                Select Case NowHour
                    ' Day shift runs from Log_StartHour to Log_StartHour + 12 on today's date.
                    ' NowHour moves in whole minutes, so + 11.99 takes in the shift's last minute.
                    Case PLC.Log_StartHour To (PLC.Log_StartHour + 11.99)
                        ' Each MaxDate is set before its Value, and the value equals that maximum.
                        ' With Log_StartHour 8 at 14:30, the window is today 08:00 to today 20:00.
                        DateTimePicker1.MaxDate = Now.Date
                        DateTimePicker2.MaxDate = Now.Date

                        DateTimePicker1.Value = Now.Date
                        DateTimePicker2.Value = Now.Date
                        NumericUpDown1.Value = PLC.Log_StartHour
                        NumericUpDown2.Value = PLC.Log_StartHour + 12

                    ' Before the start hour the night shift began yesterday: at 03:00 with a start
                    ' hour of 8, the window is yesterday 20:00 to today 08:00.
                    Case < PLC.Log_StartHour
                        DateTimePicker1.MaxDate = Now.Date.AddDays(-1).Date
                        DateTimePicker2.MaxDate = Now.Date

                        DateTimePicker1.Value = Now.Date.AddDays(-1).Date
                        DateTimePicker2.Value = Now.Date
                        NumericUpDown1.Value = PLC.Log_StartHour + 12
                        NumericUpDown2.Value = PLC.Log_StartHour
                    ' After the day shift, e.g. at 21:00 with a start hour of 8, the window is
                    ' today 20:00 to tomorrow 08:00.
                    Case Else
                        DateTimePicker1.MaxDate = Now.Date
                        DateTimePicker2.MaxDate = Now.Date.AddDays(1).Date

                        DateTimePicker1.Value = Now.Date
                        DateTimePicker2.Value = Now.Date.AddDays(1).Date
                        NumericUpDown1.Value = PLC.Log_StartHour + 12
                        NumericUpDown2.Value = PLC.Log_StartHour
                End Select

            Case 1
                DateTimePicker1.Enabled = False
                DateTimePicker2.Enabled = False
                NumericUpDown1.Enabled = False
                NumericUpDown2.Enabled = False
                ' From the start hour on, the first and last branches both run from today at the
                ' start hour to tomorrow at the start hour.
                Select Case NowHour
                    Case PLC.Log_StartHour To (PLC.Log_StartHour + 11)
                        DateTimePicker1.MaxDate = Now.Date
                        DateTimePicker2.MaxDate = Now.Date.AddDays(1).Date

                        DateTimePicker1.Value = Now.Date
                        DateTimePicker2.Value = Now.Date.AddDays(1).Date
                        NumericUpDown1.Value = PLC.Log_StartHour
                        NumericUpDown2.Value = PLC.Log_StartHour

                    ' Before the start hour the current day began yesterday, e.g. yesterday 08:00
                    ' to today 08:00 for a start hour of 8.
                    Case < PLC.Log_StartHour
                        DateTimePicker1.MaxDate = Now.Date.AddDays(-1).Date
                        DateTimePicker2.MaxDate = Now.Date

                        DateTimePicker1.Value = Now.Date.AddDays(-1).Date
                        DateTimePicker2.Value = Now.Date
                        NumericUpDown1.Value = PLC.Log_StartHour
                        NumericUpDown2.Value = PLC.Log_StartHour

                    Case Else
                        DateTimePicker1.MaxDate = Now.Date
                        DateTimePicker2.MaxDate = Now.Date.AddDays(1).Date

                        DateTimePicker1.Value = Now.Date
                        DateTimePicker2.Value = Now.Date.AddDays(1).Date
                        NumericUpDown1.Value = PLC.Log_StartHour
                        NumericUpDown2.Value = PLC.Log_StartHour
                End Select

            Case Else
                DateTimePicker1.Enabled = True
                DateTimePicker2.Enabled = True
                NumericUpDown1.Enabled = True
                NumericUpDown2.Enabled = True
                ' Each picker bounds the other so the start date cannot pass the end date; these
                ' bounds are renewed whenever an edit runs Check.
                DateTimePicker1.MaxDate = DateTimePicker2.Value.Date

                DateTimePicker2.MinDate = DateTimePicker1.Value.Date
                ' Once the start hour has passed, the end date may reach tomorrow; before that, it
                ' stops at today.
                Select Case NowHour
                    Case PLC.Log_StartHour To (PLC.Log_StartHour + 11)
                        DateTimePicker2.MaxDate = Now.Date.AddDays(1)

                    Case < PLC.Log_StartHour
                        DateTimePicker2.MaxDate = Now.Date

                    Case Else
                        DateTimePicker2.MaxDate = Now.Date.AddDays(1)

                End Select
        End Select

        Dim Start As New Date(DateTimePicker1.Value.Year, DateTimePicker1.Value.Month, DateTimePicker1.Value.Day, NumericUpDown1.Value, 0, 0)
        Dim [End] As New Date(DateTimePicker2.Value.Year, DateTimePicker2.Value.Month, DateTimePicker2.Value.Day, NumericUpDown2.Value, 0, 0)

        Dim Rang As Double = ([End] - Start).TotalHours

        ' The query for the new window runs while Checking is still true, and only then is the
        ' guard released.
        NowUpdate()
        Checking = False

    End Sub
End Class
End Namespace
