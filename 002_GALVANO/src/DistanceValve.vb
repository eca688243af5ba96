' Pairs a Wmx_Y output with an fFreq_Max value that defaults to 400.
Namespace GALVANO
Public Class DistanceValve
    Public Out As Wmx_Y
    Public fFreq_Max As Double = 400.0
    Public Sub New(ByRef Out As Wmx_Y)
        Me.Out = Out
    End Sub
End Class
End Namespace
