' Shows alarm history for a time window: a summary grid with one row per known alarm, and a detail
' grid of individual log entries 50 to a page. ComboBox1 picks the window: current 12-hour shift,
' a 24-hour day starting at Log_StartHour, or a custom range from the two date pickers and hour
' spinners. Check builds the window and then calls NowUpdate, which runs the database query and
' fills both grids. The Checking flag stops the picker and spinner handlers from calling Check
' again while Check or Load changes those controls. pageIndex 0 tells NowUpdate to query again;
' any other value only redraws that page of the stored Log.
Option Explicit On
Imports System.Math
Imports System.ComponentModel
Imports GALVANO.PLC

Namespace GALVANO
Public Class AlarmLogForm

    ''' <summary>
    ''' Result of the last query, in the order PLC.AlarmLog_db.Find returns it; paging, Button7 and
    ''' the summary counts all read this list.
    ''' </summary>
    Dim Log As List(Of AlarmLog_row)
    ''' <summary>
    ''' Known alarms; their Addr values group Log entries into summary rows, and alarms with no
    ''' entries in the window get no row.
    ''' </summary>
    Dim AlarmRows As New List(Of Alarm_row)

    Private Sub AlarmLogForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        If DesignMode Then

        Else
            ' Alarm definitions are read once here, so alarms added later appear only after the
            ' form is reopened.
            AlarmRows = PLC.Alarm_db.Find

            ' Setting SelectedIndex to 0 raises SelectedIndexChanged when the index changes, and
            ' that runs Check and the first query; the ComboBox handler does not look at Checking,
            ' so the flag only holds back the picker and spinner handlers.
            Checking = True
            AlarmDataGridView.Rows.Clear()
            ComboBox1.SelectedIndex = 0
            Checking = False

            ' The periodic date-limit refresh runs only while Runing is set.
            If Runing Then
                Timer1.Start()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Not guarded by Checking, so any change of mode rebuilds the window and queries again.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        Check()
    End Sub

    ''' <summary>
    ''' Check sets these controls itself, so it raises Checking first; without this guard each value
    ''' it sets would start a nested Check.
    ''' </summary>
    Private Sub DateTimePicker1_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker2.ValueChanged, DateTimePicker1.ValueChanged, NumericUpDown1.ValueChanged, NumericUpDown2.ValueChanged
        If Checking = False Then
            Check()
        End If
    End Sub

    ''' <summary>
    ''' Keeps the delete button and the pickers' date limits in step with the user level and the
    ''' clock while the form is open.
    ''' </summary>
    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        ' The timer is stopped while the tick's work runs and restarted at the end, so ticks
        ' cannot pile up behind a slow one.
        Timer1.Stop()

        Button4.Visible = If(PLC.User >= Module1._User.三级用户, True, False)

        ' Decimal hour, e.g. 14:30 gives 14.5; this reads the system clock directly, not Clock.
        Dim 当前时 As Double = Now.Hour + Now.Minute / 60
        Select Case ComboBox1.SelectedIndex
            Case 0
                DateTimePicker1.Enabled = False
                DateTimePicker2.Enabled = False
                NumericUpDown1.Enabled = False
                NumericUpDown2.Enabled = False

                ' Current-shift mode: only the MaxDate limits move, except after the day shift,
                ' where picker 2 is set to tomorrow; when that is a new value the picker raises
                ' ValueChanged, and Check runs again if Checking is off.
                Select Case 当前时
                    ' 当前时 moves in whole minutes, so + 11.99 takes in the day shift's last minute.
                    Case Log_StartHour To Log_StartHour + 11.99
                        DateTimePicker1.MaxDate = Now.Date
                        DateTimePicker2.MaxDate = Now.Date
                    Case Is < Log_StartHour
                        DateTimePicker1.MaxDate = Now.Date.AddDays(-1).Date
                        DateTimePicker2.MaxDate = Now.Date
                    Case Else
                        DateTimePicker1.MaxDate = Now.Date
                        DateTimePicker2.MaxDate = Now.Date.AddDays(1).Date
                        DateTimePicker2.Value = Now.Date.AddDays(1).Date
                End Select
            ' Day mode: before Log_StartHour the day began yesterday; otherwise it runs from today
            ' to tomorrow, and picker 2 is set to tomorrow.
            Case 1
                DateTimePicker1.Enabled = False
                DateTimePicker2.Enabled = False
                NumericUpDown1.Enabled = False
                NumericUpDown2.Enabled = False
                Select Case 当前时
                    Case Log_StartHour To Log_StartHour + 11
                        DateTimePicker1.MaxDate = Now.Date
                        DateTimePicker2.MaxDate = Now.Date.AddDays(1).Date
                        DateTimePicker2.Value = Now.Date.AddDays(1).Date
                    Case Is < Log_StartHour
                        DateTimePicker1.MaxDate = Now.Date.AddDays(-1).Date
                        DateTimePicker2.MaxDate = Now.Date
                    Case Else
                        DateTimePicker1.MaxDate = Now.Date
                        DateTimePicker2.MaxDate = Now.Date.AddDays(1).Date
                        DateTimePicker2.Value = Now.Date.AddDays(1).Date
                End Select
            ' Custom mode leaves the values to the user and only enables the inputs and adjusts
            ' the upper date limits.
            Case Else
                DateTimePicker1.Enabled = True
                DateTimePicker2.Enabled = True
                NumericUpDown1.Enabled = True
                NumericUpDown2.Enabled = True
                Select Case 当前时
                    Case Log_StartHour To Log_StartHour + 11
                        DateTimePicker1.MaxDate = Now.Date
                        DateTimePicker2.MaxDate = Now.Date.AddDays(1).Date
                    Case Is < Log_StartHour
                        DateTimePicker1.MaxDate = Now.Date.AddDays(-1).Date
                        DateTimePicker2.MaxDate = Now.Date
                    Case Else
                        DateTimePicker1.MaxDate = Now.Date
                        DateTimePicker2.MaxDate = Now.Date.AddDays(1).Date
                End Select

        End Select

        If SaveBase.AlarmLogUpdata Then
            SaveBase.AlarmLogUpdata = False
        End If

        Timer1.Start()
    End Sub
    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles Button4.Click
        ' The connection is opened here so the Finally block can dispose its repository even when
        ' the user answers No.
        Dim db As New AlarmLog_db(My.Settings.LogDbName, 1)
        Try
            Select Case Language.SysLanguage
                Case Language.LanguageEnum.英文
                    If MessageBox.Show("Are you sure you want to delete all alarm logs?", "warning", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then
                        db.DelAll()
                        ' After the delete, the query runs again from page 0 so both grids show
                        ' the emptied log.
                        If Checking = False Then
                            pageIndex = 0
                            NowUpdate()
                        End If
                    End If
                Case Else
                    If MessageBox.Show("确定要删除所有报警日志吗？", "警告", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then
                        db.DelAll()
                        If Checking = False Then
                            pageIndex = 0
                            NowUpdate()
                        End If
                    End If
            End Select
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ' Runs on every path, including after an exception that has been shown in the message
            ' box.
            db._repository.Dispose()
        End Try

    End Sub
    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs) Handles Button5.Click
        If Checking = False Then
            pageIndex = 0
            NowUpdate()
        End If
    End Sub
    ''' <summary>
    ''' Enter in the search box queries again with TextBox1's text as the filter passed to Find.
    ''' </summary>
    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox1.KeyPress
        If e.KeyChar = vbCr Then
            If Checking = False Then
                pageIndex = 0
                NowUpdate()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Both grids report a binding error with a message box showing the exception's message.
    ''' </summary>
    Private Sub Alarm_logDataGridView_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles Alarm_logDataGridView.DataError, AlarmDataGridView.DataError
        MessageBox.Show(e.Exception.Message)
    End Sub
    Private Sub Alarm_logDataGridView_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles Alarm_logDataGridView.CellPainting, AlarmDataGridView.CellPainting
        ' Only row-header cells of data rows are drawn here; the column headers and the top-left
        ' cell keep the default painting.
        If (e.ColumnIndex < 0 And e.RowIndex >= 0) Then
            ' The cell is first painted normally, then the 1-based row number is drawn over it,
            ' inset 2 pixels, and Handled stops the default painting from covering the number.
            e.Paint(e.ClipBounds, DataGridViewPaintParts.All)

            Dim indexRect As Rectangle = e.CellBounds
            indexRect.Inflate(-2, -2)
            TextRenderer.DrawText(e.Graphics, (e.RowIndex + 1).ToString(), e.CellStyle.Font, indexRect, e.CellStyle.ForeColor, TextFormatFlags.Right Or TextFormatFlags.VerticalCenter)
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Fills both grids. With pageIndex 0 it queries first and moves to page 1; otherwise it
    ''' redraws page pageIndex of the stored Log.
    ''' </summary>
    Private Sub NowUpdate()
        Dim index As Integer
        '查找数据库
        Dim T0 As Date = New Date(DateTimePicker1.Value.Year, DateTimePicker1.Value.Month, DateTimePicker1.Value.Day, Convert.ToInt32(NumericUpDown1.Value), 0, 0)
        ' Both ends are whole hours: the date comes from the picker and the hour from the spinner,
        ' with minutes and seconds at 0.
        Dim T1 As Date = New Date(DateTimePicker2.Value.Year, DateTimePicker2.Value.Month, DateTimePicker2.Value.Day, Convert.ToInt32(NumericUpDown2.Value), 0, 0)
        ' Only a new query rebuilds the summary grid; paging redraws just the detail grid.
        If pageIndex = 0 Then
            Log = PLC.AlarmLog_db.Find(T0, T1, TextBox1.Text)


            pageIndex = 1
            ' Ceiling division: 120 entries give 120 \ 50 = 2 plus 1 for the remainder of 20, so 3
            ' pages; 0 entries give 0 pages.
            TotalPage = Log.Count \ 50
            If Log.Count Mod 50 > 0 Then
                TotalPage += 1
            End If

            AlarmDataGridView.Rows.Clear()
            ' For each known alarm, the whole Log is scanned, so the cost grows with alarms times
            ' entries.
            For i = 0 To AlarmRows.Count - 1
                Dim index_ As Integer

                Dim TempDate As Date = New Date

                index_ = 0
                For j = 0 To Log.Count - 1
                    If AlarmRows(i).Addr = Log(j).Addr Then
                        ' The first matching entry creates the row and sets its color and text;
                        ' later matches only add to the count and the duration.
                        If index_ = 0 Then
                            index = AlarmDataGridView.Rows.Add
                            ' The last digit of ALCD picks the row color; any other digit keeps
                            ' the grid's default color.
                            Select Case Log(j).ALCD Mod 10

                                Case 0
                                    '绿灯
                                    AlarmDataGridView.Rows(index).DefaultCellStyle.BackColor = Color.LightGoldenrodYellow
                                Case 1
                                    '红灯
                                    AlarmDataGridView.Rows(index).DefaultCellStyle.BackColor = Color.LightCoral
                                Case 2
                                    '黄灯
                                    AlarmDataGridView.Rows(index).DefaultCellStyle.BackColor = Color.GreenYellow
                            End Select

                            Select Case Language.SysLanguage
                                Case Language.LanguageEnum.英文
                                    AlarmDataGridView.Rows(index).Cells(0).Value = Log(j).AlarmE
                                Case Else
                                    AlarmDataGridView.Rows(index).Cells(0).Value = Log(j).Alarm
                            End Select


                        End If
                        ' A reset time before the trigger time would give a negative span, so it
                        ' counts as zero.
                        Dim 报警时间 As Double = (Log(j).ResetDate - Log(j).TriggerDate).TotalMilliseconds
                        If 报警时间 < 0 Then 报警时间 = 0
                        ' TempDate starts at the minimum Date, so the summed milliseconds show as
                        ' a clock time through HH:mm:ss.fff.
                        TempDate = TempDate.AddMilliseconds(报警时间)
                        index_ += 1
                    End If
                Next j

                If index_ > 0 Then
                    ' index still points at the row added in this iteration, because index_ > 0
                    ' means a match was found and a row was added.
                    AlarmDataGridView.Rows(index).Cells(1).Value = index_
                    If Log.Count > 0 Then
                        ' Share of all entries in the window, e.g. 5 of 40 entries gives 12.5.
                        AlarmDataGridView.Rows(index).Cells(2).Value = Math.Round(index_ / Log.Count * 100, 2)
                        AlarmDataGridView.Rows(index).Cells(3).Value = TempDate.ToString("HH:mm:ss.fff")
                    End If
                End If
            Next i

            ' The alarms with the most entries are listed first.
            AlarmDataGridView.Sort(AlarmDataGridView.Columns(Num.Name), System.ComponentModel.ListSortDirection.Descending)


        End If


        ' Detail rows for the current page only, indices (pageIndex - 1) * 50 onward.
        Alarm_logDataGridView.Rows.Clear()
        If Log.Count > 0 Then
            ' The last page can be short, so it stops at the end of Log.
            If pageIndex = TotalPage Then
                ' With 120 entries on page 3 this shows entries 100 to 119.
                For i = (pageIndex - 1) * 50 To Log.Count - 1
                    index = Alarm_logDataGridView.Rows.Add
                    Select Case Log(i).ALCD Mod 10

                        Case 0
                            '绿灯
                            Alarm_logDataGridView.Rows(index).DefaultCellStyle.BackColor = Color.LightGoldenrodYellow
                        Case 1
                            '红灯
                            Alarm_logDataGridView.Rows(index).DefaultCellStyle.BackColor = Color.LightCoral
                        Case 2
                            '黄灯
                            Alarm_logDataGridView.Rows(index).DefaultCellStyle.BackColor = Color.GreenYellow
                    End Select
                    Alarm_logDataGridView.Rows(index).Cells(0).Value = Log(i).TriggerDate.ToString("yyyy-MM-dd HH:mm:ss")
                    Alarm_logDataGridView.Rows(index).Cells(1).Value = Log(i).ResetDate.ToString("HH:mm:ss.fff")
                    ' Duration of the entry, computed the same way as the summary totals: negative
                    ' spans become 0 and the result is shown as a clock time.
                    Dim 报警时间 As New Date
                    Dim 报警时间1 As Double = (Log(i).ResetDate - Log(i).TriggerDate).TotalMilliseconds
                    If 报警时间1 < 0 Then 报警时间1 = 0
                    报警时间 = 报警时间.AddMilliseconds(报警时间1)
                    Alarm_logDataGridView.Rows(index).Cells(2).Value = 报警时间.ToString("HH:mm:ss.fff")

                    Select Case Language.SysLanguage
                        Case Language.LanguageEnum.英文
                            Alarm_logDataGridView.Rows(index).Cells(3).Value = Log(i).AlarmE
                        Case Else
                            Alarm_logDataGridView.Rows(index).Cells(3).Value = Log(i).Alarm
                    End Select
                Next
            Else
                ' Pages before the last are always full, so pageIndex * 50 - 1 stays within Log.
                For i = (pageIndex - 1) * 50 To pageIndex * 50 - 1
                    index = Alarm_logDataGridView.Rows.Add
                    Select Case Log(i).ALCD Mod 10

                        Case 0
                            '绿灯
                            Alarm_logDataGridView.Rows(index).DefaultCellStyle.BackColor = Color.LightGoldenrodYellow
                        Case 1
                            '红灯
                            Alarm_logDataGridView.Rows(index).DefaultCellStyle.BackColor = Color.LightCoral
                        Case 2
                            '黄灯
                            Alarm_logDataGridView.Rows(index).DefaultCellStyle.BackColor = Color.GreenYellow
                    End Select
                    Alarm_logDataGridView.Rows(index).Cells(0).Value = Log(i).TriggerDate.ToString("yyyy-MM-dd HH:mm:ss")
                    Alarm_logDataGridView.Rows(index).Cells(1).Value = Log(i).ResetDate.ToString("HH:mm:ss.fff")
                    Dim 报警时间 As New Date
                    Dim 报警时间1 As Double = (Log(i).ResetDate - Log(i).TriggerDate).TotalMilliseconds
                    If 报警时间1 < 0 Then 报警时间1 = 0
                    报警时间 = 报警时间.AddMilliseconds(报警时间1)
                    Alarm_logDataGridView.Rows(index).Cells(2).Value = 报警时间.ToString("HH:mm:ss.fff")

                    Select Case Language.SysLanguage
                        Case Language.LanguageEnum.英文
                            Alarm_logDataGridView.Rows(index).Cells(3).Value = Log(i).AlarmE
                        Case Else
                            Alarm_logDataGridView.Rows(index).Cells(3).Value = Log(i).Alarm
                    End Select
                Next i
            End If

        End If
        ' After an empty query, pageIndex is 1 and TotalPage is 0, so the label shows page 1/0.
        Select Case Language.SysLanguage
            Case Language.LanguageEnum.英文
                If Log.Count = 0 Then
                    ToolStripStatusLabel1.Text = "Total:0 Page: " & pageIndex & "/" & TotalPage
                Else
                    ToolStripStatusLabel1.Text = "Total:" & Log.Count & " Page: " & pageIndex & "/" & TotalPage
                End If
            Case Else
                If Log.Count = 0 Then
                    ToolStripStatusLabel1.Text = "共0个纪录 第" & pageIndex & "页/总" & TotalPage
                Else
                    ToolStripStatusLabel1.Text = "共" & Log.Count & "个纪录 第" & pageIndex & "页/总" & TotalPage
                End If

        End Select
    End Sub
    ''' <summary>
    ''' Earlier page: redraws from the stored Log without a new query.
    ''' </summary>
    Private Sub Button6_Click(sender As System.Object, e As System.EventArgs) Handles Button6.Click
        If pageIndex > 1 Then
            pageIndex -= 1
            NowUpdate()
        End If
    End Sub
    ''' <summary>
    ''' Floating division: with 120 entries, 2.4 &gt; 2 allows page 3, and on page 3 the test fails;
    ''' with 100 entries, 2.0 &gt; 2 stops at page 2.
    ''' </summary>
    Private Sub Button7_Click(sender As System.Object, e As System.EventArgs) Handles Button7.Click
        If Log.Count / 50 > pageIndex Then
            pageIndex += 1
            NowUpdate()
        End If
    End Sub
    ''' <summary>
    ''' Redraws the current page; with pageIndex 0 it queries again.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged
        NowUpdate()
    End Sub
    ''' <summary>
    ''' Queries again from page 0 without looking at Checking.
    ''' </summary>
    Private Sub MyButton1_Click(sender As System.Object, e As System.EventArgs) Handles MyButton1.Click
        pageIndex = 0
        NowUpdate()
    End Sub
    ''' <summary>
    ''' Sets the pickers and spinners for the chosen mode, then queries. Checking stays True the
    ''' whole time, so the value changes made here do not start Check again.
    ''' </summary>
    Private Sub Check()
        ' This local hides the Now function for the rest of Check, so every step reads one time
        ' taken from Clock.
        Dim Now As Date = Clock()
        Dim 当前时 As Double = Now.Hour + Now.Minute / 60
        Checking = True
        ' pageIndex 0 makes the NowUpdate call at the end run a new query.
        pageIndex = 0
        Dim t0 As DateTime
        Select Case ComboBox1.SelectedIndex
            Case 0
                DateTimePicker1.Enabled = False
                DateTimePicker2.Enabled = False
                NumericUpDown1.Enabled = False
                NumericUpDown2.Enabled = False
                Select Case 当前时
                    ' With Log_StartHour 8 at 14:30 (14.5), this gives 08:00 to 20:00 today. At
                    ' 03:00 it gives yesterday 20:00 to today 08:00. At 21:00 it gives today 20:00
                    ' to tomorrow 08:00. 当前时 moves in whole minutes, so + 11.99 takes in 19:59.
                    Case Log_StartHour To Log_StartHour + 11.99
                        ' MaxDate is set before Value in each branch, because a Value above
                        ' MaxDate would be rejected; e.g. tomorrow's date needs the later MaxDate
                        ' first.
                        DateTimePicker1.MaxDate = Now.Date
                        DateTimePicker2.MaxDate = Now.Date
                        DateTimePicker1.Value = Now.Date
                        DateTimePicker2.Value = Now.Date
                        NumericUpDown1.Value = Log_StartHour
                        NumericUpDown2.Value = Log_StartHour + 12

                    Case Is < Log_StartHour
                        DateTimePicker1.MaxDate = Now.Date.AddDays(-1).Date
                        DateTimePicker2.MaxDate = Now.Date
                        DateTimePicker1.Value = Now.Date.AddDays(-1).Date
                        DateTimePicker2.Value = Now.Date
                        NumericUpDown1.Value = Log_StartHour + 12
                        NumericUpDown2.Value = Log_StartHour
                    Case Else
                        DateTimePicker1.MaxDate = Now.Date
                        DateTimePicker2.MaxDate = Now.Date.AddDays(1).Date
                        DateTimePicker1.Value = Now.Date
                        DateTimePicker2.Value = Now.Date.AddDays(1).Date
                        NumericUpDown1.Value = Log_StartHour + 12
                        NumericUpDown2.Value = Log_StartHour
                End Select
            ' Day mode always spans 24 hours from Log_StartHour: with Log_StartHour 8 at 14:30
            ' this gives today 08:00 to tomorrow 08:00, and at 03:00 yesterday 08:00 to today
            ' 08:00.
            Case 1
                DateTimePicker1.Enabled = False
                DateTimePicker2.Enabled = False
                NumericUpDown1.Enabled = False
                NumericUpDown2.Enabled = False
                Select Case 当前时
                    Case Log_StartHour To Log_StartHour + 11
                        DateTimePicker1.MaxDate = Now.Date
                        DateTimePicker2.MaxDate = Now.Date.AddDays(1).Date
                        DateTimePicker1.Value = Now.Date
                        DateTimePicker2.Value = Now.Date.AddDays(1).Date
                        NumericUpDown1.Value = Log_StartHour
                        NumericUpDown2.Value = Log_StartHour
                    Case Is < Log_StartHour
                        DateTimePicker1.MaxDate = Now.Date.AddDays(-1).Date
                        DateTimePicker2.MaxDate = Now.Date
                        DateTimePicker1.Value = Now.Date.AddDays(-1).Date
                        DateTimePicker2.Value = Now.Date
                        NumericUpDown1.Value = Log_StartHour
                        NumericUpDown2.Value = Log_StartHour
                    Case Else
                        DateTimePicker1.MaxDate = Now.Date
                        DateTimePicker2.MaxDate = Now.Date.AddDays(1).Date
                        DateTimePicker1.Value = Now.Date
                        DateTimePicker2.Value = Now.Date.AddDays(1).Date
                        NumericUpDown1.Value = Log_StartHour
                        NumericUpDown2.Value = Log_StartHour
                End Select
            ' Custom mode keeps the user's values and only keeps the two dates in order.
            Case Else
                DateTimePicker1.Enabled = True
                DateTimePicker2.Enabled = True
                NumericUpDown1.Enabled = True
                NumericUpDown2.Enabled = True
                ' Picker 1 cannot go past picker 2's date, and picker 2 cannot go before picker
                ' 1's date.
                DateTimePicker1.MaxDate = DateTimePicker2.Value.Date
                DateTimePicker2.MinDate = DateTimePicker1.Value.Date
                Select Case 当前时
                    Case Log_StartHour To Log_StartHour + 11
                        DateTimePicker2.MaxDate = Now.Date.AddDays(1).Date

                    Case Is < Log_StartHour
                        DateTimePicker2.MaxDate = Now.Date

                    Case Else
                        DateTimePicker2.MaxDate = Now.Date.AddDays(1).Date
                End Select
        End Select
        t0 = New DateTime(DateTimePicker1.Value.Year, DateTimePicker1.Value.Month, DateTimePicker1.Value.Day, Convert.ToInt32(NumericUpDown1.Value), 0, 0)
        Dim 时间差 As Double = (New DateTime(DateTimePicker2.Value.Year, DateTimePicker2.Value.Month, DateTimePicker2.Value.Day, Convert.ToInt32(NumericUpDown2.Value), 0, 0) - t0).TotalHours
        ' Runs with pageIndex 0, so a new query takes place for the window just set.
        NowUpdate()

        Checking = False
    End Sub
    ''' <summary>
    ''' Page count of the last query, set only when NowUpdate queries.
    ''' </summary>
    Dim TotalPage As Integer
    ''' <summary>
    ''' True while Check or Load changes the window controls; the picker, spinner, search and delete
    ''' refresh handlers do nothing then.
    ''' </summary>
    Dim Checking As Boolean
    ''' <summary>
    ''' 0 means a new query is needed; otherwise the 1-based page shown in the detail grid.
    ''' </summary>
    Dim pageIndex As Integer
    ''' <summary>The time Check takes the current shift from.</summary>
    Friend Clock As Func(Of Date) = Function() Date.Now
End Class
End Namespace
