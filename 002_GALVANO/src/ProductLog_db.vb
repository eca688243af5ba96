' Reads and writes product log rows through the repository inherited from Base_db, blocking on
' each async call so callers run synchronously.
Imports Garretor.Repositories
Namespace GALVANO
Public Class ProductLog_db : Inherits Base_db(Of ProductLog_row)
    Sub New(Name As String, ID As Integer)
        MyBase.New(Name, ID)
    End Sub


    Public Sub RangeUpdata(Rows As List(Of ProductLog_row))
        _repository.UpdateManyAsync(Rows).Wait()
    End Sub


    Public Sub AddLog(Log As ProductLog_row)
        _repository.InsertAsync(Log).Wait()
    End Sub
    '删除超前几天的日志
    Public Sub Del_Overdue()
        ' With LogSaveDay 7, rows created seven or more days before now are deleted.
        Dim date1 As Date = DateTime.Now.AddDays(-LogSaveDay)
        _repository.DeleteAsync(Of ProductLog_row)(Function(x) x.CreationTime <= date1).Wait()
    End Sub

    Public Sub Del(ProductName As String)
        _repository.DeleteAsync(Of ProductLog_row)(Function(x) x.ProductName = ProductName).Wait()
    End Sub
    Public Function Find(ProductName As String) As List(Of ProductLog_row)
        ' Sorting newest first runs in memory on the tuple's first item, after the query returns.
        Return _repository.GetListAsync(Of ProductLog_row)(Function(x) x.ProductName = ProductName, 0, 50, False).Result.Item1.OrderByDescending(Function(s) s.CreationTime).ToList
    End Function


End Class
End Namespace
