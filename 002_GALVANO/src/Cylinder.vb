Namespace GALVANO
''' <summary>
''' A pneumatic cylinder driven by one valve output. On and Off read the extended and retracted sensors; a
''' cylinder without a sensor reports that end once the valve has stood in that state for the move time.
''' </summary>
Public Class Cylinder
    Public ValveOut As Wmx_Y
    Public OnSensor As Wmx_X
    Public OffSensor As Wmx_X
    ''' <summary>Time in ms after which an end without a sensor counts as reached.</summary>
    Public MoveTime As Integer = 300
    Private ReadOnly Changed As New Stopwatch

    Public Sub New(ByVal Valve As Wmx_Y, Optional ByVal OnSensor As Wmx_X = Nothing, Optional ByVal OffSensor As Wmx_X = Nothing, Optional ByVal MoveTime As Integer = 300)
        ValveOut = Valve
        Me.OnSensor = OnSensor
        Me.OffSensor = OffSensor
        Me.MoveTime = MoveTime
        Changed.Start()
    End Sub

    ''' <summary>True extends, False retracts. Only a change is written.</summary>
    Public Property Valve As Boolean
        Get
            Return ValveOut.Out
        End Get
        Set(value As Boolean)
            If ValveOut.Out <> value Then
                ValveOut.Out = value
                Changed.Restart()
            End If
        End Set
    End Property

    Public ReadOnly Property [On] As Boolean
        Get
            If OnSensor IsNot Nothing Then Return OnSensor.Input
            Return Valve AndAlso Changed.ElapsedMilliseconds >= MoveTime
        End Get
    End Property

    Public ReadOnly Property Off As Boolean
        Get
            If OffSensor IsNot Nothing Then Return OffSensor.Input
            Return Not Valve AndAlso Changed.ElapsedMilliseconds >= MoveTime
        End Get
    End Property
End Class
End Namespace
