' Declares three delegate types nested in a TextBox-derived control, fixing the signatures for a
' yes/no callback, a numeric-value update and a sender-only notification.
Imports System
Imports System.CodeDom.Compiler.CodeDomProvider
Imports System.Windows.Forms
Imports System.Windows.Forms.VisualStyles
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ToolBar
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Window
Imports Garretor.App
Imports Garretor.App.WMX3
Imports Garretor.Core
Imports Garretor.Process
Imports Garretor.Repository
Imports Garretor.VisionCore
Imports QuintinVision
Imports WinFormsIntegration3D
Imports WMX3ApiCLR
Imports WMX3ApiCLR.DRV.Homing

Namespace GALVANO
Partial Public Class PLCNumInput
    Inherits System.Windows.Forms.TextBox

    ''' <summary>
    ''' Takes no arguments; the Boolean result is the caller's yes/no answer.
    ''' </summary>
    Public Delegate Function Affirm() As Boolean

    ''' <summary>
    ''' Carries the new value as a Double rather than as the box's text.
    ''' </summary>
    Public Delegate Sub DataUpdateEventHandler(NewValue As Double)

    ''' <summary>
    ''' Passes only the sender, so a handler reads anything else it needs from that object.
    ''' </summary>
    Public Delegate Sub UpdateRemarksEventHandler(sender As Object)

End Class
End Namespace
