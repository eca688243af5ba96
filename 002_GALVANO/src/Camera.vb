Namespace GALVANO
''' <summary>
''' The machine's cameras (PLC.Cam, Dispensing.Camera): triggers a mark search per camera, holds
''' its results, and opens CCDForm for a manual pick when the mark was not found.
''' </summary>
Public Class Camera
    Public cloneobject As CameraSdk.VisionEngine
    Private ReadOnly Results As New List(Of List(Of CCDResult))
    Private ReadOnly BusyFlag() As Boolean
    Private ReadOnly ManOpen() As Boolean
    Private ReadOnly DistErr() As Double
    Private ReadOnly AngErr() As Double

    ''' <summary>Frames come from ImageRoot\cam&lt;n&gt;; the default root is AppDataPath\SimCamera.</summary>
    Public Sub New(Optional ByVal CameraCount As Integer = 1, Optional ByVal ImageRoot As String = Nothing)
        If ImageRoot Is Nothing Then ImageRoot = IO.Path.Combine(PLC.AppDataPath, "SimCamera")
        cloneobject = New CameraSdk.VisionEngine(ImageRoot, CameraCount)
        Dim n = cloneobject.visionOperates.Count
        ReDim BusyFlag(n - 1), ManOpen(n - 1), DistErr(n - 1), AngErr(n - 1)
        For i = 0 To n - 1
            Results.Add(New List(Of CCDResult))
            DistErr(i) = 1
            AngErr(i) = 1
        Next
    End Sub

    ''' <summary>Marks found by the last trigger or manual pick of camera n; empty when none.</summary>
    Public ReadOnly Property CCD_Result(ByVal n As Integer) As List(Of CCDResult)
        Get
            Return Results(n)
        End Get
    End Property

    ''' <summary>True while a triggered search of camera n runs.</summary>
    Public ReadOnly Property Busy(ByVal n As Integer) As Boolean
        Get
            Return BusyFlag(n)
        End Get
    End Property

    ''' <summary>Allowed distance error (mm) of a two-mark positioning on camera n.</summary>
    Public Property DistanceErr(ByVal n As Integer) As Double
        Get
            Return DistErr(n)
        End Get
        Set(value As Double)
            DistErr(n) = value
        End Set
    End Property

    ''' <summary>Allowed angle error (degrees) of a two-mark positioning on camera n.</summary>
    Public Property AngleErr(ByVal n As Integer) As Double
        Get
            Return AngErr(n)
        End Get
        Set(value As Double)
            AngErr(n) = value
        End Set
    End Property

    ''' <summary>
    ''' Grabs a frame of camera n and searches mark Template in it, in the background. False when
    ''' camera n is still busy.
    ''' </summary>
    Public Function SetTrigger(ByVal n As Integer, ByVal Template As Integer) As Boolean
        SyncLock BusyFlag
            If BusyFlag(n) Then Return False
            BusyFlag(n) = True
        End SyncLock
        Results(n).Clear()
        Threading.Tasks.Task.Run(Sub()
                                     Try
                                         Results(n).AddRange(cloneobject.visionOperates(n).FindMark(Template).Select(Function(m) New CCDResult With {.Q_COL = m.Q_COL, .Q_ROW = m.Q_ROW, .Q_Angle = m.Q_Angle, .Score = m.Score}))
                                     Finally
                                         BusyFlag(n) = False
                                     End Try
                                 End Sub)
        Return True
    End Function

    ''' <summary>Grabs a new frame of camera n without searching.</summary>
    Public Sub UpdateImage(ByVal n As Integer)
        Dim bmp As Bitmap = Nothing
        cloneobject.visionOperates(n).CaptureImage(bmp)
        bmp?.Dispose()
    End Sub

    ''' <summary>
    ''' Read (Query True): whether the manual pick of camera n is still open. Set True (Query
    ''' False): opens CCDForm on the last frame with jog axes AxisX/AxisY; on OK the picked offset
    ''' (pixels times scale, plus the jogged axis distance) becomes the result of camera n. Without a
    ''' running window nothing can be picked and the result stays empty.
    ''' </summary>
    Public Property Man(ByVal n As Integer, ByVal Query As Boolean, ByVal AxisX As Integer, ByVal AxisY As Integer, ByVal AxisX_Negate As Boolean, ByVal AxisY_Negate As Boolean, ByVal Str As String) As Boolean
        Get
            Return ManOpen(n)
        End Get
        Set(value As Boolean)
            If Query OrElse Not value OrElse ManOpen(n) Then Exit Property
            If Application.OpenForms.Count = 0 Then Exit Property
            ManOpen(n) = True
            Dim Host As Form = Application.OpenForms(0)
            Host.BeginInvoke(New MethodInvoker(Sub()
                                 Try
                                     Dim bmp As Bitmap = Nothing
                                     Dim Op = cloneobject.visionOperates(n)
                                     Op.CaptureImage(bmp)
                                     Using F As New CCDForm
                                         F.CameraNum = n
                                         F.org_x = bmp.Width \ 2
                                         F.org_y = bmp.Height \ 2
                                         F.AxisX = AxisX : F.AxisY = AxisY
                                         F.AxisX_Negate = AxisX_Negate : F.AxisY_Negate = AxisY_Negate
                                         F.Str = Str
                                         F.SetImage(bmp)
                                         If F.ShowDialog() = DialogResult.OK Then
                                             Results(n).Clear()
                                             Results(n).Add(New CCDResult With {
                                                 .Q_COL = F.Pos.X * Op.GetScale() + F.Axis_Pos.X * 1000,
                                                 .Q_ROW = F.Pos.Y * Op.GetScale() + F.Axis_Pos.Y * 1000,
                                                 .Q_Angle = F.Pos.C, .Score = 1})
                                         End If
                                     End Using
                                 Finally
                                     ManOpen(n) = False
                                 End Try
                             End Sub))
        End Set
    End Property

    Public Function OpenScheme(ByVal ProductId As Object, ByVal Create As Boolean) As Boolean
        Return cloneobject.OpenScheme(CStr(ProductId), Create)
    End Function
    Public Function CreateScheme(ByVal ProductId As Object) As Boolean
        Return cloneobject.CreateScheme(CStr(ProductId))
    End Function
    Public Function CloneScheme(ByVal ProductId As Object) As Boolean
        Return cloneobject.CloneScheme(CStr(ProductId))
    End Function
    Public Function DeleteScheme(ByVal ProductId As Object) As Boolean
        Return cloneobject.DeleteScheme(CStr(ProductId))
    End Function
    ''' <summary>Product id of the open scheme, "" when none is open.</summary>
    Public Function GetCurrentProduct() As String
        Return cloneobject.CurrentProduct
    End Function

    Public Sub Close()
        cloneobject.Close()
    End Sub
End Class

''' <summary>One mark found by a camera: offset from the image centre in µm (column, row) and angle in degrees.</summary>
Public Class CCDResult
    Public Q_COL As Double
    Public Q_ROW As Double
    Public Q_Angle As Double
    Public Score As Double
End Class
End Namespace
