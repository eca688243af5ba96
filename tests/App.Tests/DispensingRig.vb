Imports System.Threading
Imports GALVANO
Imports WMX3ApiCLR.Simulation

''' <summary>
''' One dispensing head over what the start builds (MotionRig: data layer, simulated runtime, card):
''' XYZ table on axes 0-2, valve = output 0 and user output = output 1 of the first IO module, input 0,
''' camera 0 over CamRoot. Scanning runs the PLC scan's motion part while a run goes on.
''' </summary>
Public Module DispensingRig
    Private ReadOnly Gate As New Object
    Private MyDis As Dispensing
    Public CamRoot As String

    Sub Start()
        MotionRig.Start()
        If PLC.Dis Is Nothing Then PLC.Dis = New List(Of Dispensing)
        ' ContinueMove logs a failed step to AppDataPath\Log.
        IO.Directory.CreateDirectory(IO.Path.Combine(PLC.AppDataPath, "Log"))
    End Sub

    ''' <summary>The rig's head, its axes servo on, homed and at 0.</summary>
    Function Dis() As Dispensing
        Start()
        SyncLock Gate
            If MyDis Is Nothing Then
                CamRoot = DataRig.TempDir()
                Dim D As New Dispensing
                PLC.Dis.Add(D)
                D.Mode = Dispensing.TableMode.XYZ
                Dim IO = Wmx_ControlerBase.Card.IO(0)
                D.Valve.Add(IO.Y(0))
                D.YOut.Add(IO.Y(1))
                D.XIn.Add(IO.X(0))
                D.Camera = New Camera(1, CamRoot)
                MyDis = D
            End If
            ' The card is built again when another rig opens the controller; take its current axes.
            MyDis.AxisX = MotionRig.Ready(0) : MyDis.AxisY = MotionRig.Ready(1) : MyDis.AxisZ = MotionRig.Ready(2)
            For Each A In {MyDis.AxisX, MyDis.AxisY, MyDis.AxisZ}
                A.DotMaxVel(0) = 200
            Next
            Return MyDis
        End SyncLock
    End Function

    ''' <summary>Runs Body while a thread does the motion part of the PLC scan every millisecond.</summary>
    Sub Scanning(Body As Action)
        Dim Running As Boolean = True
        Dim T As New Thread(Sub()
                                While Running
                                    MotionRig.Scan()
                                    Thread.Sleep(1)
                                End While
                            End Sub) With {.IsBackground = True}
        T.Start()
        Try
            Body()
        Finally
            Running = False
            T.Join()
        End Try
    End Sub

    ''' <summary>Replaces the lines of one sub-program of a head for a product.</summary>
    Sub Store(Product As String, PathNum As Integer, SubPathNum As Integer, Lines As List(Of String))
        Dis_db.Del(Product, PathNum, SubPathNum)
        Dis_db.AddRange(Lines.Select(Function(T, i) New Dis_row With {.ProductName = Product, .PathNum = PathNum, .SubPathNum = SubPathNum, .Num = i, .Command = T}).ToList)
    End Sub

    Sub SetCurrentID(Id As Long)
        PLC.MyCurrentID = Id
    End Sub

    Function Output(Y As Wmx_Y) As Boolean
        Return Simulator.GetOutput(Y.Actual_Addr.CH, Y.Actual_Addr.No)
    End Function

    Sub SetInput(X As Wmx_X, State As Boolean)
        Simulator.SetInput(X.Actual_Addr.CH, X.Actual_Addr.No, State)
    End Sub
End Module
