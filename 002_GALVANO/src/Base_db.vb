Imports System.Threading
Imports Garretor.Entities
Imports LiteDB

Namespace Garretor.Repositories
''' <summary>
''' Rows of one type T, kept in one database file per name in the data folder (AppDataPath).
''' </summary>
Public MustInherit Class Base_db(Of T As {Entity, New})
    Public _repository As LiteRepository
    Public ReadOnly Name As String
    Public ReadOnly ID As Integer

    Sub New(Name As String, ID As Integer)
        Me.Name = Name
        Me.ID = ID
        _repository = New LiteRepository(IO.Path.Combine(DataFolder(), Name & ".db"))
    End Sub

    ''' <summary>The |DataDirectory| that InitConfigure sets to AppDataPath, else AppDataPath.</summary>
    Public Shared Function DataFolder() As String
        Dim Dir = TryCast(AppDomain.CurrentDomain.GetData("DataDirectory"), String)
        Return If(String.IsNullOrEmpty(Dir), GALVANO.PLC.AppDataPath, Dir)
    End Function

    ''' <summary>All rows that match, in Id order.</summary>
    Protected Function List(Optional Predicate As Func(Of T, Boolean) = Nothing) As List(Of T)
        Return _repository.GetListAsync(Of T)(Predicate, 0, Integer.MaxValue, False).Result.Item1
    End Function
End Class

''' <summary>
''' One LiteDB file; the rows of type T are in the collection named T. Predicates are delegates,
''' applied in memory. Handles on the same file share one open database; Dispose closes it with the
''' last handle. The work runs at once: each task is complete when returned.
''' </summary>
Public Class LiteRepository
    Implements IDisposable
    Private Shared ReadOnly Opened As New Dictionary(Of String, LiteDatabase)
    Private Shared ReadOnly Users As New Dictionary(Of String, Integer)
    Public ReadOnly FileName As String
    Private Db As LiteDatabase

    Sub New(FileName As String)
        Me.FileName = IO.Path.GetFullPath(FileName)
        SyncLock Opened
            If Not Opened.TryGetValue(Me.FileName, Db) Then
                IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(Me.FileName))
                Db = New LiteDatabase(New ConnectionString With {.Filename = Me.FileName, .Connection = ConnectionType.Direct})
                Opened(Me.FileName) = Db
                Users(Me.FileName) = 0
            End If
            Users(Me.FileName) += 1
        End SyncLock
    End Sub

    Private Function Col(Of TE As Entity)() As ILiteCollection(Of TE)
        If Db Is Nothing Then Throw New ObjectDisposedException(FileName)
        Return Db.GetCollection(Of TE)(GetType(TE).Name)
    End Function

    Private Shared Function Run(Of R)(Work As Func(Of R)) As Task(Of R)
        Dim Done As New TaskCompletionSource(Of R)
        Try
            Done.SetResult(Work())
        Catch ex As Exception
            Done.SetException(ex)
        End Try
        Return Done.Task
    End Function

    ''' <summary>Rows that match (all when Predicate is Nothing) in Id order, or newest Id first when
    ''' Desc; Take rows after Skip, and the count of all matches.</summary>
    Public Function GetListAsync(Of TE As Entity)(Predicate As Func(Of TE, Boolean), Skip As Integer, Take As Integer, Desc As Boolean, Optional Token As CancellationToken = Nothing) As Task(Of (List(Of TE), Long))
        Return Run(Function()
                       Dim Rows = Col(Of TE)().FindAll()
                       Dim Hits = If(Predicate Is Nothing, Rows, Rows.Where(Predicate)).ToList
                       If Desc Then Hits.Reverse()
                       Return (Hits.Skip(Skip).Take(Take).ToList, CLng(Hits.Count))
                   End Function)
    End Function

    ''' <summary>Stores a new row and gives it its Id.</summary>
    Public Function InsertAsync(Of TE As Entity)(Row As TE, Optional Token As CancellationToken = Nothing) As Task(Of TE)
        Return Run(Function()
                       If Row.CreationTime = Nothing Then Row.CreationTime = Now
                       Col(Of TE)().Insert(Row)
                       Return Row
                   End Function)
    End Function

    Public Function InsertManyAsync(Of TE As Entity)(Rows As IEnumerable(Of TE), Optional Token As CancellationToken = Nothing) As Task(Of Integer)
        Return Run(Function()
                       For Each Row In Rows
                           If Row.CreationTime = Nothing Then Row.CreationTime = Now
                       Next
                       Return Col(Of TE)().Insert(Rows)
                   End Function)
    End Function

    Public Function UpdateAsync(Of TE As Entity)(Row As TE, Optional Token As CancellationToken = Nothing) As Task(Of Boolean)
        Return Run(Function() Col(Of TE)().Update(Row))
    End Function

    Public Function UpdateManyAsync(Of TE As Entity)(Rows As IEnumerable(Of TE), Optional Token As CancellationToken = Nothing) As Task(Of Integer)
        Return Run(Function() Col(Of TE)().Update(Rows))
    End Function

    ''' <summary>Deletes the rows that match; gives how many.</summary>
    Public Function DeleteAsync(Of TE As Entity)(Predicate As Func(Of TE, Boolean), Optional Token As CancellationToken = Nothing) As Task(Of Integer)
        Return Run(Function()
                       Dim C = Col(Of TE)()
                       Dim Ids = C.FindAll().Where(Predicate).Select(Function(x) x.Id).ToList
                       For Each Id In Ids
                           C.Delete(Id)
                       Next
                       Return Ids.Count
                   End Function)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        SyncLock Opened
            If Db Is Nothing Then Return
            Users(FileName) -= 1
            If Users(FileName) = 0 Then
                Db.Dispose()
                Opened.Remove(FileName)
                Users.Remove(FileName)
            End If
            Db = Nothing
        End SyncLock
    End Sub
End Class
End Namespace
