Imports Garretor.Entities
Imports Garretor.Repositories

Namespace GALVANO
''' <summary>One operation log entry of a program (AddLog).</summary>
Public Class Log_row : Inherits Entity
    Public Property Type As Log_db.LogType
    Public Property Log As String
End Class

''' <summary>Operation log (LogForm): entries by program, newest first.</summary>
Public Class Log_db : Inherits Base_db(Of Log_row)
    ''' <summary>The program the entry belongs to; LogForm's program list has one item per value.</summary>
    Public Enum LogType
        Program0 = 0
        Program1
        Program2
        Program3
        Program4
        Program5
        Program6
        Program7
        Program8
        Program9
    End Enum

    Sub New(Name As String, ID As Integer)
        MyBase.New(Name, ID)
    End Sub

    Public Sub Add(Log As String, Type As LogType)
        _repository.InsertAsync(New Log_row With {.Log = Log, .Type = Type}).Wait()
    End Sub

    ''' <summary>Entries of one program from Start to End whose text holds Keyword ("" = any), newest first.</summary>
    Public Function Find(Type As LogType, Start As Date, [End] As Date, Keyword As String) As List(Of Log_row)
        Return List(Function(x) x.Type = Type AndAlso x.CreationTime >= Start AndAlso x.CreationTime <= [End] AndAlso
                        (String.IsNullOrEmpty(Keyword) OrElse (x.Log IsNot Nothing AndAlso x.Log.Contains(Keyword)))).
                        OrderByDescending(Function(x) x.CreationTime).ToList
    End Function

    Public Sub DelAll(Type As LogType)
        _repository.DeleteAsync(Of Log_row)(Function(x) x.Type = Type).Wait()
    End Sub

    ''' <summary>Deletes entries older than LogSaveDay days.</summary>
    Public Sub Del_Overdue()
        Dim date1 As Date = Now.AddDays(-LogSaveDay)
        _repository.DeleteAsync(Of Log_row)(Function(x) x.CreationTime <= date1).Wait()
    End Sub
End Class
End Namespace
