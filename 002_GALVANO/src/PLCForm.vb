Namespace GALVANO
''' <summary>
''' Base of the program's windows. It gives each form a logger, applies the system language when
''' the form loads (as MainForm does) and centres a form that starts CenterScreen on the screen that
''' MainForm records in CurrentScreen.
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

    Protected Overrides Sub OnLoad(e As EventArgs)
        If Not DesignMode Then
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
