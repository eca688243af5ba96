Namespace GALVANO
''' <summary>
''' The work screen (PLC.DJForm1): a bar of the machine's command bits (R901.05-901.11 of the
''' program, as PLC.2.vb names them), the recipe manager PLC.Product1 and one program editor
''' (DisControl) per PLC.Dis. Its controls are refreshed every 100 ms.
''' </summary>
Public Class DJForm
    Private RefreshFailed As Boolean

    Public Sub New()
        InitializeComponent()
        PLC.DJForm1 = Me
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        If DesignMode Then Exit Sub
        Dim bits() As PLCButton = {ManualButton, AutoButton, HomeButton, StopButton, StartButton, PauseButton, ResetButton}
        Dim addr() As Double = {901.05, 901.06, 901.07, 901.08, 901.09, 901.1, 901.11}
        For i = 0 To bits.Length - 1
            bits(i).RAddr = addr(i) + PLC.ProgramNum * 10
            bits(i).WAddr = addr(i) + PLC.ProgramNum * 10
        Next
        PLC.Product1.Dock = DockStyle.Fill
        ProductPage.Controls.Add(PLC.Product1)
        If PLC.Dis IsNot Nothing Then
            For i = 0 To PLC.Dis.Count - 1
                ' A program view that cannot be built (its 3-D view needs WPF) is left out and logged.
                Try
                    AddProgramPage(i)
                Catch ex As Exception
                    Microsoft.Extensions.Logging.LoggerExtensions.LogError(Logger, ex, "DJForm: 程序{0}", i)
                End Try
            Next
        End If
        RefreshTimer.Start()
    End Sub

    ''' <summary>
    ''' Apart from OnLoad so that a DisControl type that cannot load fails here, inside its Try.
    ''' </summary>
    <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Private Sub AddProgramPage(i As Integer)
        Dim p As New TabPage("程序" & i) With {.Name = "DisPage" & i}
        p.Controls.Add(New DisControl() With {.Dis = PLC.Dis(i), .Dock = DockStyle.Fill})
        TabControl1.TabPages.Add(p)
    End Sub

    Private Sub RefreshTimer_Tick(sender As Object, e As EventArgs) Handles RefreshTimer.Tick
        Try
            PLC.IterateThroughControls(Me)
        Catch ex As Exception
            If Not RefreshFailed Then Microsoft.Extensions.Logging.LoggerExtensions.LogError(Logger, ex, "DJForm刷新")
            RefreshFailed = True
        End Try
    End Sub

    Private Sub IOButton_Click(sender As Object, e As EventArgs) Handles IOButton.Click
        If PLC.IOForm1 Is Nothing OrElse PLC.IOForm1.IsDisposed Then PLC.IOForm1 = New IOForm
        PLC.IOForm1.Show()
        PLC.IOForm1.Focus()
    End Sub

    Protected Overrides Sub OnFormClosed(e As FormClosedEventArgs)
        RefreshTimer.Stop()
        If PLC.DJForm1 Is Me Then PLC.DJForm1 = Nothing
        MyBase.OnFormClosed(e)
    End Sub
End Class
End Namespace
