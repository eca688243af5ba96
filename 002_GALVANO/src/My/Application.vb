Namespace My
    ''' <summary>The application start: MainForm is the main form; closing it ends the program.</summary>
    Partial Friend Class MyApplication
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = False
            Me.EnableVisualStyles = True
            Me.SaveMySettingsOnExit = False
            Me.ShutdownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        Protected Overrides Sub OnCreateMainForm()
            ' The command line is ResourceService's ServiceComm (this station's link slice).
            Dim Form As GALVANO.MainForm = GALVANO.Startup.Start(String.Join(" ", Me.CommandLineArgs))
            If Form Is Nothing Then Environment.Exit(1)
            AddHandler Form.Load, Sub() GALVANO.Startup.Go(Form)
            Me.MainForm = Form
        End Sub
    End Class
End Namespace
