Namespace GALVANO
''' <summary>
''' Base of the program's windows. It gives each form a logger, applies the system language when
''' the form loads (as MainForm does) and centres a form that starts CenterScreen on the screen that
''' MainForm records in CurrentScreen. While the program runs and the form is shown, it refreshes
''' the form's PLC controls every 100 ms (PLC.IterateThroughControls, as MainForm does for itself),
''' which applies their user levels, doors, manual mode, EEnabled and PLC values.
''' </summary>
Public Class PLCForm
    Inherits Form

    ''' <summary>
    ''' The screen MainForm sits on; set by MainForm_Load.
    ''' </summary>
    Public Shared CurrentScreen As Screen

    Private _logger As Microsoft.Extensions.Logging.ILogger
    Protected ReadOnly Property Logger As Microsoft.Extensions.Logging.ILogger
        Get
            If _logger Is Nothing Then _logger = Garretor.Logging.LoggerFactory.Instance.CreateLogger(Me.GetType().FullName)
            Return _logger
        End Get
    End Property

    Private WithEvents ControlsTimer As New Timer With {.Interval = 100}
    Private RefreshFailed As Boolean

    Private Sub ControlsTimer_Tick(sender As Object, e As EventArgs) Handles ControlsTimer.Tick
        If Not PLC.Runing OrElse Not Visible Then Exit Sub
        Try
            PLC.MainSl.WaitOne()
            PLC.IterateThroughControls(Me)
        Catch ex As Exception
            ' Logged once: the refresh repeats every 100 ms.
            If Not RefreshFailed Then Microsoft.Extensions.Logging.LoggerExtensions.LogError(Logger, ex, "PLCForm刷新")
            RefreshFailed = True
        Finally
            PLC.MainSl.ReleaseMutex()
        End Try
    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing Then ControlsTimer.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        If Not DesignMode Then
            ControlsTimer.Start()
            ' English re-applies the form's resources under the "en" culture; Chinese keeps the
            ' designer texts. Without the shared block the language cannot be read and nothing changes.
            Try
                If Language.SysLanguage = Language.LanguageEnum.英文 Then Language.SetLanguage(Me)
            Catch ex As Exception
            End Try
            If CurrentScreen IsNot Nothing AndAlso StartPosition = FormStartPosition.CenterScreen Then
                Dim a = CurrentScreen.WorkingArea
                Location = New Point(a.Left + Math.Max(0, (a.Width - Width) \ 2), a.Top + Math.Max(0, (a.Height - Height) \ 2))
            End If
        End If
        MyBase.OnLoad(e)
    End Sub
End Class
End Namespace
