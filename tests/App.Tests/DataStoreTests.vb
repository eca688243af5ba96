Imports System.IO
Imports Garretor.Repositories
Imports GALVANO
Imports Xunit

''' <summary>The stores under the screens: paging, shared files, the queries the screens run.</summary>
<Collection("Data")>
Public Class DataStoreTests
    ''' <summary>
    ''' This class also starts the shared stores before each test. The repository tests below use
    ''' their own files under TempDir instead.
    ''' </summary>
    Sub New()
        DataRig.Start()
    End Sub

    <Fact>
    Sub Repository_filters_in_memory_then_orders_pages_and_counts()
        ' A fresh file in a temp folder means the counts below see only this test's six rows.
        Dim Repo As New LiteRepository(Path.Combine(DataRig.TempDir(), "t.db"))
        For i = 0 To 5
            ' i Mod 2 alternates the types 0, 1, 0, 1, 0, 1, so L0, L2 and L4 are Program0 and L1,
            ' L3 and L5 are Program1.
            Repo.InsertAsync(New Log_row With {.Log = "L" & i, .Type = CType(i Mod 2, Log_db.LogType)}).Wait()
        Next
        ' A VB string comparison in the predicate is a plain delegate call.
        Dim Page = Repo.GetListAsync(Of Log_row)(Function(x) x.Type = Log_db.LogType.Program1 AndAlso x.Log <> "L1", 1, 5, True).Result
        ' Item2 counts every match before paging (2), not the one row on the page.
        Assert.Equal(2L, Page.Item2)
        Assert.Equal({"L3"}, Page.Item1.Select(Function(x) x.Log))
        ' The delete returns how many rows it removed: L0, L2 and L4.
        Assert.Equal(3, Repo.DeleteAsync(Of Log_row)(Function(x) x.Type = Log_db.LogType.Program0).Result)
        ' A Nothing predicate matches everything, and ascending order returns the remaining rows
        ' in insertion order.
        Assert.Equal({"L1", "L3", "L5"}, Repo.GetListAsync(Of Log_row)(Nothing, 0, 10, False).Result.Item1.Select(Function(x) x.Log))
        Repo.Dispose()
    End Sub

    <Fact>
    Sub Handles_on_one_file_share_it_until_the_last_is_disposed()
        Dim File = Path.Combine(DataRig.TempDir(), "a.db")
        Dim A As New LiteRepository(File), B As New LiteRepository(File)
        Dim Row = A.InsertAsync(New AlarmLog_row With {.Alarm = "x"}).Result
        Assert.True(Row.Id > 0 AndAlso Row.CreationTime > Now.AddMinutes(-1))
        ' Disposing B must leave the file open for A, which still reads it on the next line.
        B.Dispose()
        Assert.Equal(1L, A.GetListAsync(Of AlarmLog_row)(Nothing, 0, 10, False).Result.Item2)
        A.Dispose()
        ' Once the last handle is disposed, A fails. Task.Wait wraps the error in an
        ' AggregateException, so the real exception is the inner one.
        Dim Closed = Assert.Throws(Of AggregateException)(Sub() A.GetListAsync(Of AlarmLog_row)(Nothing, 0, 10, False).Wait())
        Assert.IsType(Of ObjectDisposedException)(Closed.InnerException)
        ' A new handle on the same path sees the row written before both handles closed, so the
        ' data was kept in the file.
        Using C As New LiteRepository(File)
            Assert.Equal("x", C.GetListAsync(Of AlarmLog_row)(Nothing, 0, 10, False).Result.Item1.Single().Alarm)
        End Using
    End Sub

    <Fact>
    Sub Log_query_takes_program_time_range_and_keyword()
        Dim Tag = Guid.NewGuid().ToString("N")
        PLC.Logdb.Add("a " & Tag, Log_db.LogType.Program4)
        ' The two entries share the tag, so only the program filter keeps them apart.
        PLC.Logdb.Add("b " & Tag, Log_db.LogType.Program5)
        Dim T0 = Now.AddMinutes(-5), T1 = Now.AddMinutes(5)
        Assert.Equal({"a " & Tag}, PLC.Logdb.Find(Log_db.LogType.Program4, T0, T1, Tag).Select(Function(x) x.Log))
        ' The keyword is matched as contained text, and "zz" plus the tag is not contained in "a "
        ' plus the tag.
        Assert.Empty(PLC.Logdb.Find(Log_db.LogType.Program4, T0, T1, "zz" & Tag))
        ' A window that starts five minutes ahead excludes the rows, so the time range is applied
        ' as well.
        Assert.Empty(PLC.Logdb.Find(Log_db.LogType.Program4, T1, T1.AddHours(1), Tag))
        PLC.Logdb.DelAll(Log_db.LogType.Program5)
        Assert.Empty(PLC.Logdb.Find(Log_db.LogType.Program5, T0, T1, ""))
        ' Deleting Program5 must leave the Program4 entry in place.
        Assert.Single(PLC.Logdb.Find(Log_db.LogType.Program4, T0, T1, Tag))
    End Sub

    <Fact>
    Sub Program_lines_come_in_line_order_and_copy_as_new_rows()
        Dim Key = Guid.NewGuid().ToString("N"), Copy = Key & "c"
        ' The rows go in out of order, plus one row of sub-path 1, so the query below has to
        ' filter and sort.
        Dis_db.AddRange(New List(Of Dis_row) From {
            New Dis_row With {.ProductName = Key, .PathNum = 1, .SubPathNum = 0, .Num = 1, .Command = "second"},
            New Dis_row With {.ProductName = Key, .PathNum = 1, .SubPathNum = 0, .Num = 0, .Command = "first"},
            New Dis_row With {.ProductName = Key, .PathNum = 1, .SubPathNum = 1, .Num = 0, .Command = "sub"}})
        ' Asking for sub-path 0 returns only its rows, ordered by Num, whatever the insertion
        ' order.
        Assert.Equal({"first", "second"}, Dis_db.Find(Key, 1, 0).Select(Function(x) x.Command))
        ' As Dispensing.CopyTo does: read all, rename, add.
        Dim Rows = Dis_db.Find(Key)
        Dim Ids = Rows.Select(Function(x) x.Id).ToList
        Rows.ForEach(Sub(x) x.ProductName = Copy)
        Dis_db.AddRange(Rows)
        Assert.Equal(3, Dis_db.Find(Key).Count)
        ' The copies get new Ids, so the original three rows stay under Key rather than being
        ' renamed in place.
        Assert.Empty(Dis_db.Find(Copy).Select(Function(x) x.Id).Intersect(Ids))
        ' Deleting with a sub-path removes only that sub-path's rows, and "sub" survives.
        Dis_db.Del(Key, 1, 0)
        Assert.Equal({"sub"}, Dis_db.Find(Key).Select(Function(x) x.Command))
        ' Deleting with the product key alone removes all of that product's rows.
        Dis_db.Del(Copy)
        Assert.Empty(Dis_db.Find(Copy))
    End Sub

    <Fact>
    Sub Passwords_are_stored_encoded_and_read_back()
        Dim Stored = User_db.QueryStringEncodeCode("密码 pw1")
        Assert.NotEqual("密码 pw1", Stored)
        Assert.Equal("密码 pw1", User_db.QueryStringDncodeCode(Stored))
        ' Text that cannot be decoded, or Nothing, gives an empty string rather than an exception.
        Assert.Equal("", User_db.QueryStringDncodeCode("not base64 !"))
        Assert.Equal("", User_db.QueryStringDncodeCode(Nothing))
    End Sub
End Class
