Namespace GALVANO
''' <summary>
''' Alarm scan. RunWorkerAsyncEnd (after the machine program) compares each defined alarm bit
''' (PLC.R at Alarm_row.Addr) with the last scan, queues each rise and reset, and sets ALM_Flag while
''' any alarm is on. RunWorkerAsyncStart (before the program) writes the queue to AlarmLog_db on a
''' worker task, then sets SaveBase.AlarmLogUpdata; it reloads the definitions when
''' SaveBase.AlarmInit is set (AlarmEditForm sets it). ListView1 lists the active alarms.
''' </summary>
Public Class Alm
    Private Definitions As New List(Of Alarm_row)
    ''' <summary>Active alarms by address, in rise order.</summary>
    Private Shared ReadOnly Active As New List(Of AlarmLog_row)
    Private ReadOnly Pending As New List(Of AlarmLog_row)
    Private Worker As Task = Task.FromResult(0)
    Public Shared ReadOnly ListView1 As ListView = NewListView()

    Private Shared Function NewListView() As ListView
        Dim L As New ListView With {.View = View.Details, .FullRowSelect = True, .Dock = DockStyle.Fill}
        L.Columns.Add("", 150)
        L.Columns.Add("", 60)
        L.Columns.Add("", 400)
        Return L
    End Function

    Sub New()
        ListViewLanguage()
        Load()
    End Sub

    ''' <summary>Reads the definitions; an alarm no longer defined is reset.</summary>
    Private Sub Load()
        Definitions = PLC.Alarm_db.Find()
        SyncLock Active
            For Each A In Active.ToList
                If Not Definitions.Any(Function(d) d.Addr = A.Addr) Then Reset(A)
            Next
        End SyncLock
    End Sub

    Private Sub Reset(A As AlarmLog_row)
        A.ResetDate = Now
        Active.Remove(A)
        Pending.Add(A)
    End Sub

    Public Sub RunWorkerAsyncStart()
        If Not Worker.IsCompleted Then Exit Sub
        If PLC.SaveBase IsNot Nothing AndAlso PLC.SaveBase.AlarmInit Then
            PLC.SaveBase.AlarmInit = False
            Load()
        End If
        Dim Rows As List(Of AlarmLog_row)
        SyncLock Active
            If Pending.Count = 0 Then Exit Sub
            Rows = Pending.ToList
            Pending.Clear()
        End SyncLock
        Worker = Task.Run(Sub()
                              For Each Row In Rows
                                  If Row.Id = 0 Then PLC.AlarmLog_db.Add(Row) Else PLC.AlarmLog_db.Updata(Row)
                              Next
                              If PLC.SaveBase IsNot Nothing Then PLC.SaveBase.AlarmLogUpdata = True
                          End Sub)
    End Sub

    Public Sub RunWorkerAsyncEnd()
        Dim Changed As Boolean
        SyncLock Active
            For Each D In Definitions
                Dim Addr = D.Addr
                Dim A = Active.FirstOrDefault(Function(x) x.Addr = Addr)
                If PLC.R(Addr) Then
                    If A Is Nothing Then
                        A = New AlarmLog_row With {.Addr = Addr, .ALCD = D.ALCD, .Alarm = D.Alarm, .AlarmE = D.AlarmE, .TriggerDate = Now}
                        Active.Add(A)
                        Pending.Add(A)
                        Changed = True
                    End If
                ElseIf A IsNot Nothing Then
                    Reset(A)
                    Changed = True
                End If
            Next
            PLC.ALM_Flag(PLC.ProgramNum) = Active.Count > 0
        End SyncLock
        If Changed AndAlso ListView1.IsHandleCreated Then ListView1.BeginInvoke(New MethodInvoker(AddressOf ListViewLanguage))
    End Sub

    ''' <summary>Headers and alarm texts of ListView1 in the current language.</summary>
    Public Shared Sub ListViewLanguage()
        Dim En = Language.SysLanguage = Language.LanguageEnum.英文
        ListView1.BeginUpdate()
        ListView1.Columns(0).Text = If(En, "Time", "时间")
        ListView1.Columns(1).Text = If(En, "Code", "代码")
        ListView1.Columns(2).Text = If(En, "Alarm", "报警")
        ListView1.Items.Clear()
        SyncLock Active
            For Each A In Active
                ListView1.Items.Add(New ListViewItem({A.TriggerDate.ToString("yyyy-MM-dd HH:mm:ss"), A.ALCD.ToString, If(En, A.AlarmE, A.Alarm)}))
            Next
        End SyncLock
        ListView1.EndUpdate()
    End Sub
End Class
End Namespace
