Imports Garretor.App
Namespace GALVANO
Public Class InterfaceAnnular
    Inherits System.Windows.Forms.UserControl
    Friend Obj As Dispensing.DJ_Annular
    ''' <summary>
    ''' True from construction until Init finishes, and set True again each time Init rebinds.
    ''' </summary>
    Friend Loading As Boolean = True
    Private DisControl As DisControl

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Visible = False
        Dock = DockStyle.Fill
    End Sub

    ''' <summary>
    ''' Binds this panel to one annular command and its controller; may be called again to rebind.
    ''' </summary>
    Friend Sub Init(ByVal Obj As Dispensing.DJ_Annular, DisControl As DisControl)
        Me.DisControl = DisControl
        Me.Obj = Obj
        Loading = True
        Dim Initializing As Boolean
        If Initializing Then
            DisControl.UpdateCommand(Me.Obj, False)
        End If
        Loading = False
    End Sub
End Class
End Namespace
