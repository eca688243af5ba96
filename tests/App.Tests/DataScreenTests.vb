Imports System.Windows.Forms
Imports GALVANO
Imports Xunit

''' <summary>The data screens behind the dongle check, on what the start builds (DataRig).</summary>
<Collection("Data")>
Public Class DataScreenTests
    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so this start call runs before every
    ''' test in the class, not once for the class.
    ''' </summary>
    Sub New()
        DataRig.Start()
    End Sub

    <Fact>
    Sub AddLog_entries_show_in_LogForm_and_are_deleted()
        ' A GUID in "N" format is 32 hex digits with no dashes, so the log text is unique and rows
        ' left by earlier runs cannot match the keyword filter.
        Dim Tag = Guid.NewGuid().ToString("N")
        ' The entry is written under Program3, the same program the form is filtered to below
        ' through ComboBox2 index 3.
        PLC.AddLog("操作 " & Tag, Log_db.LogType.Program3)
        Using F = DataRig.Open(New LogForm)
            ' Whole day (mode 1), program 3, keyword.
            DataRig.Find(Of ComboBox)(F, "ComboBox1").SelectedIndex = 1
            DataRig.Find(Of ComboBox)(F, "ComboBox2").SelectedIndex = 3
            DataRig.Find(Of TextBox)(F, "TextBox1").Text = Tag
            ' Button5 runs the query with the filters set above, and it is clicked again after the
            ' delete to refresh the same grid.
            DataRig.Find(Of Button)(F, "Button5").PerformClick()
            Dim Grid = DataRig.Find(Of DataGridView)(F, "LogDataGridView")
            ' Texts gives each grid row as one string with its cells joined by "|", so the log
            ' text is the last cell and a suffix match finds the tagged row.
            Assert.Contains(DataRig.Texts(Grid), Function(r) r.EndsWith("|操作 " & Tag))
            ' What the clear button does once confirmed.
            PLC.Logdb.DelAll(Log_db.LogType.Program3)
            DataRig.Find(Of Button)(F, "Button5").PerformClick()
            Assert.Empty(DataRig.Texts(Grid))
        End Using
    End Sub

    <Fact>
    Sub An_alarm_bit_shows_in_AlarmLogForm_with_its_reset_time_after_it_clears()
        ' Random.Next(10) gives 0 to 9, so the address is one of 950.03 to 959.03. For example, 4
        ' gives 954.03.
        Dim Addr = 950 + New Random().Next(10) + 0.03
        Dim Text = "门未关 " & Guid.NewGuid().ToString("N")
        Dim Def As New Alarm_row With {.Addr = Addr, .ALCD = 1, .Alarm = Text, .AlarmE = "Door open"}
        PLC.Alarm_db.Add(Def)
        DataRig.Block().AlarmInit = True  ' as AlarmEditForm does
        PLC.Alm.RunWorkerAsyncStart()
        PLC.R(Addr) = True
        PLC.Alm.RunWorkerAsyncEnd()
        Assert.True(PLC.ALM_Flag(PLC.ProgramNum))
        ' The flag is cleared first so WaitFor sees the worker raise it again after this pass. A
        ' True value left over from an earlier pass would let the wait succeed at once.
        DataRig.Block().AlarmLogUpdata = False
        PLC.Alm.RunWorkerAsyncStart()
        Assert.True(DataRig.WaitFor(Function() DataRig.Block().AlarmLogUpdata))
        Using F = DataRig.Open(New AlarmLogForm)
            DataRig.Find(Of ComboBox)(F, "ComboBox1").SelectedIndex = 1
            Dim Grid = DataRig.Find(Of DataGridView)(F, "Alarm_logDataGridView")
            ' Single fails if the trigger was logged twice or not at all, so one trigger must give
            ' exactly one row.
            Dim Row = DataRig.Texts(Grid).Single(Function(r) r.EndsWith(Text))
            ' Column 1 holds the reset time, and a zero time marks a row whose alarm has not
            ' cleared yet.
            Assert.Equal("00:00:00.000", Row.Split("|"c)(1))   ' not reset yet

            ' Dropping the bit and running another pass must clear the flag and update the same
            ' log row rather than add one, which the second Single below checks.
            PLC.R(Addr) = False
            PLC.Alm.RunWorkerAsyncEnd()
            Assert.False(PLC.ALM_Flag(PLC.ProgramNum))
            DataRig.Block().AlarmLogUpdata = False
            PLC.Alm.RunWorkerAsyncStart()
            Assert.True(DataRig.WaitFor(Function() DataRig.Block().AlarmLogUpdata))
            ' MyButton1 reloads the grid, so the reset time written by the worker becomes visible.
            DataRig.Find(Of Button)(F, "MyButton1").PerformClick()
            ' A window of one hour either side of now, together with the unique text, narrows the
            ' search to this test's entry.
            Dim Log = PLC.AlarmLog_db.Find(Now.AddHours(-1), Now.AddHours(1), Text).Single()
            Assert.True(Log.ResetDate >= Log.TriggerDate)
            Row = DataRig.Texts(Grid).Single(Function(r) r.EndsWith(Text))
            ' The grid shows the reset time without a date, as HH:mm:ss.fff. For example, a reset
            ' at 9:05:03.12 reads "09:05:03.120".
            Assert.Equal(Log.ResetDate.ToString("HH:mm:ss.fff"), Row.Split("|"c)(1))
        End Using
        ' The definition is deleted here so the alarm table does not grow with every run.
        PLC.Alarm_db.Del(Def)
    End Sub

    <Fact>
    Sub A_new_user_logs_in_with_the_right_password_only()
        ' "u" plus 8 hex characters gives a 9-character name that differs on every run.
        Dim Name = "u" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Using F = DataRig.Open(New NewUserForm)
            DataRig.Find(Of TextBox)(F, "UserName").Text = Name
            ' The password holds a non-ASCII character, and the wrong password tried below differs
            ' only in that character, so the stored encoding must keep it exactly.
            DataRig.Find(Of TextBox)(F, "Password").Text = "pw-对"
            DataRig.Find(Of ComboBox)(F, "Grade").SelectedIndex = 1   ' 工程师
            DataRig.Find(Of Button)(F, "Button1").PerformClick()
            ' An OK result is how the form reports that it accepted and stored the user.
            Assert.Equal(DialogResult.OK, F.DialogResult)
        End Using
        ' Starting from 来宾 lets the test tell a failed login, where the grade stays the same, from
        ' a successful one.
        PLC.SetUser(_User.来宾, UserChageMode.Manual)
        ' A wrong password must return False and leave PLC.User as it was.
        Assert.False(User_db.Login(Name, "pw-错", UserChageMode.Manual))
        Assert.Equal(_User.来宾, PLC.User)
        Assert.True(User_db.Login(Name, "pw-对", UserChageMode.Manual))
        Assert.Equal(_User.工程师, PLC.User)
        ' LoginName only has to contain the name, so it may carry extra text around it.
        Assert.Contains(Name, PLC.LoginName)
    End Sub

    <Fact>
    Sub In_English_the_user_list_offers_the_grades_it_shows()
        Dim Name = "e" & Guid.NewGuid().ToString("N").Substring(0, 8)
        ' The password goes in already encoded, the form the user store keeps, so the list reads
        ' this row like any other.
        User_db.Add(New User_row With {.Name = Name, .Password = User_db.QueryStringEncodeCode("1"), .Grade = _User.工程师})
        DataRig.InEnglish(Sub()
                              Using F = DataRig.Open(New UserForm)
                                  Dim Grid = DataRig.Find(Of DataGridView)(F, "UserDataGridView")
                                  Dim Row = Grid.Rows.Cast(Of DataGridViewRow).Single(Function(r) CStr(r.Cells(0).Value) = Name)
                                  ' Column 2 is the grade column. Its items are the texts the form
                                  ' set for the current language.
                                  Dim Items = CType(Grid.Columns(2), DataGridViewComboBoxColumn).Items
                                  ' The cell's value has to be one of the column's items, because
                                  ' a DataGridViewComboBoxCell whose value is not in its items
                                  ' raises DataError when it is shown.
                                  Assert.Contains(Row.Cells(2).Value, Items.Cast(Of Object))
                                  Row.Selected = True
                                  ' Writing item 2 into a selected row must reach the store at
                                  ' once, with no save click, and item 2 must stand for 管理员.
                                  Row.Cells(2).Value = Items(2)
                                  Assert.Equal(_User.管理员, User_db.Find(Name).Single().Grade)
                              End Using
                          End Sub)
    End Sub

    <Fact>
    Sub ProduceLogForm_shows_the_records_and_counts_of_a_product_run()
        ' Empty DT and HR arrays are enough here. The name is unique so the product combo finds
        ' only this product.
        Dim Product As New Garretor.Repository.Product_row With {.ProductName = "P" & Guid.NewGuid().ToString("N").Substring(0, 6), .ProductID = "01", .DT = {}, .HR = {}}
        PLC.Product_db.Add(Product)
        ' A run: the product is loaded (as Product.AddProductLog records it), parts are counted.
        PLC.ProductLog_db.AddLog(New ProductLog_row With {.ProductName = Product.Id, .Log = "车型切换 " & Product.ProductName, .User = "op"})
        PLC.ProductLog_db.AddLog(New ProductLog_row With {.ProductName = Product.Id, .Log = "保存", .User = "op"})
        Dim Block = DataRig.Block()
        ' The OK and NG counts are two Int32 values 4 bytes apart from OutCom_No. The test checks
        ' increases over these baselines, since earlier tests may already have counted parts.
        Dim OK0 = Block.ReadInt32(ResourceService.SaveBase.OutCom_No), NG0 = Block.ReadInt32(ResourceService.SaveBase.OutCom_No + 4)
        Dim Done As Boolean
        PLC.ADD_OKCount(3, Done, 100, 102, 104)
        PLC.ADD_NGCount(1)
        ' The counts reach the block after a delay, so the test polls until both totals have risen
        ' rather than reading them once.
        Assert.True(DataRig.WaitFor(Function() Block.ReadInt32(ResourceService.SaveBase.OutCom_No) = OK0 + 3 AndAlso Block.ReadInt32(ResourceService.SaveBase.OutCom_No + 4) = NG0 + 1))
        Using F = DataRig.Open(New ProduceLogForm)
            DataRig.Find(Of ComboBox)(F, "ComboBox1").SelectedItem = Product.ProductName
            Dim Rows = DataRig.Texts(DataRig.Find(Of DataGridView)(F, "LogDataGridView"))
            ' Exactly the two rows added above appear, so the rows are filtered by product.
            Assert.Equal(2, Rows.Count)
            ' The row ends with the product name, the log text and the user, so the form shows the
            ' name, not the Id stored in ProductName.
            Assert.EndsWith("|" & Product.ProductName & "|保存|op", Rows(0))   ' newest first
            ' The labels show the block's totals, baseline included, not only the parts counted in
            ' this test.
            Assert.Equal((OK0 + 3).ToString, DataRig.Find(Of Label)(F, "OKCount").Text)
            Assert.Equal((NG0 + 1).ToString, DataRig.Find(Of Label)(F, "NGCount").Text)
        End Using
    End Sub

    <Fact>
    Sub AlarmEditForm_adds_the_next_bit_and_stores_edits()
        Using F = DataRig.Open(New AlarmEditForm)
            ' The definitions are read before the click so the new one can be found as the only Id
            ' that was not there before.
            Dim Before = PLC.Alarm_db.Find()
            DataRig.Find(Of Button)(F, "新增").PerformClick()
            Dim Added = PLC.Alarm_db.Find().Single(Function(a) Not Before.Any(Function(b) b.Id = a.Id))
            ' The new address must be above every existing one. The check is skipped on an empty
            ' table because Max on an empty sequence throws.
            If Before.Count > 0 Then Assert.True(Added.Addr > Before.Max(Function(b) b.Addr))
            Dim Grid = DataRig.Find(Of DataGridView)(F, "AlarmDataGridView")
            ' Column 0 shows the address with two decimals, for example 12.1 as "12.10", so the
            ' row is matched on that text.
            Dim Index = Grid.Rows.Cast(Of DataGridViewRow).Single(Function(r) CStr(r.Cells(0).Value) = Added.Addr.ToString("0.00")).Index
            ' A cell edit is written to the store at once, with no save step, and the Find below
            ' reads it straight back.
            Grid.Rows(Index).Cells(2).Value = "气压低"
            Assert.Equal("气压低", PLC.Alarm_db.Find().Single(Function(a) a.Id = Added.Id).Alarm)
            ' The text "12" typed into column 1 has to be stored as the integer ALCD 12.
            Grid.Rows(Index).Cells(1).Value = "12"
            Assert.Equal(12, PLC.Alarm_db.Find().Single(Function(a) a.Id = Added.Id).ALCD)
            Assert.True(DataRig.Block().AlarmInit)   ' Alm reloads the definitions
            PLC.Alarm_db.Del(Added)
        End Using
    End Sub
End Class
