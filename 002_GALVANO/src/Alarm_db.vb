Imports Garretor.Entities
Imports Garretor.Repositories

Namespace GALVANO
''' <summary>An alarm definition: the R bit address that raises it, its code and texts.</summary>
Public Class Alarm_row : Inherits Entity
    Public Property Addr As Double
    ''' <summary>Alarm code; its last digit is the lamp colour (0 green, 1 red, 2 yellow).</summary>
    Public Property ALCD As Integer
    Public Property Alarm As String
    Public Property AlarmE As String
End Class

''' <summary>Alarm definitions (AlarmEditForm, Alm).</summary>
Public Class Alarm_db : Inherits Base_db(Of Alarm_row)
    Sub New(Name As String, ID As Integer)
        MyBase.New(Name, ID)
    End Sub

    ''' <summary>All definitions by address.</summary>
    Public Function Find() As List(Of Alarm_row)
        Return List().OrderBy(Function(x) x.Addr).ToList
    End Function

    Public Sub Add(Row As Alarm_row)
        _repository.InsertAsync(Row).Wait()
    End Sub

    Public Sub Updata(Row As Alarm_row)
        _repository.UpdateAsync(Row).Wait()
    End Sub

    Public Sub Del(Row As Alarm_row)
        Dim Id = Row.Id
        _repository.DeleteAsync(Of Alarm_row)(Function(x) x.Id = Id).Wait()
    End Sub
End Class

''' <summary>One occurrence of an alarm: when it rose and when it was reset (Nothing while active).</summary>
Public Class AlarmLog_row : Inherits Entity
    Public Property Addr As Double
    Public Property ALCD As Integer
    Public Property Alarm As String
    Public Property AlarmE As String
    Public Property TriggerDate As Date
    Public Property ResetDate As Date
End Class

''' <summary>Alarm history (Alm writes it, AlarmLogForm shows it).</summary>
Public Class AlarmLog_db : Inherits Base_db(Of AlarmLog_row)
    Sub New(Name As String, ID As Integer)
        MyBase.New(Name, ID)
    End Sub

    ''' <summary>Alarms raised from T0 to T1 whose text holds Keyword ("" = any), newest first.</summary>
    Public Function Find(T0 As Date, T1 As Date, Keyword As String) As List(Of AlarmLog_row)
        Return List(Function(x) x.TriggerDate >= T0 AndAlso x.TriggerDate <= T1 AndAlso (String.IsNullOrEmpty(Keyword) OrElse
                        (x.Alarm IsNot Nothing AndAlso x.Alarm.Contains(Keyword)) OrElse (x.AlarmE IsNot Nothing AndAlso x.AlarmE.Contains(Keyword)))).
                        OrderByDescending(Function(x) x.TriggerDate).ToList
    End Function

    Public Sub Add(Row As AlarmLog_row)
        _repository.InsertAsync(Row).Wait()
    End Sub

    Public Sub Updata(Row As AlarmLog_row)
        _repository.UpdateAsync(Row).Wait()
    End Sub

    Public Sub DelAll()
        _repository.DeleteAsync(Of AlarmLog_row)(Function(x) True).Wait()
    End Sub
End Class
End Namespace
