Imports System.Drawing
Imports System.Windows.Forms
Imports GALVANO
Imports Xunit

''' <summary>
''' CCDForm, the manual mark positioning Camera.Man opens: the camera's frame, a dragged point and the
''' jog buttons on the simulated axes (MotionRig).
''' </summary>
<Collection("Motion")>
Public Class ProductMarkTests
    Sub New()
        ProductRig.Start()
        ' The camera is created only once and kept in the shared PLC.Cam, so every test uses the
        ' same one.
        If PLC.Cam Is Nothing Then PLC.Cam = New Camera(1)
    End Sub

    Private Shared Function Frame() As Bitmap
        Dim B As Bitmap = Nothing
        ' CaptureImage fills B through its argument, giving a fresh frame on each call.
        PLC.Cam.cloneobject.visionOperates(0).CaptureImage(B)
        Return B
    End Function

    Private Shared Function Open(AxisX As Integer, AxisY As Integer) As CCDForm
        Dim Img = Frame()
        ' The origin is the image centre, using integer division; with -1 for both axes the X_F
        ' jog button is hidden, as the first test checks.
        Dim F As New CCDForm With {.CameraNum = 0, .org_x = Img.Width \ 2, .org_y = Img.Height \ 2, .AxisX = AxisX, .AxisY = AxisY, .Str = "Mark"}
        F.SetImage(Img)
        F.Show()
        Return F
    End Function

    <Fact>
    Sub The_frame_shows_and_a_dragged_point_gives_its_offset_from_the_origin()
        ProductRig.OnUi(
            Sub()
                Using F = Open(-1, -1)
                    Dim V = F.AxCWIMAQViewer1
                    ' The viewer shows an image the same size as a newly captured frame.
                    Assert.Equal(Frame().Size, New Size(V.Image.Width, V.Image.Height))
                    Assert.Equal("Mark", F.Text)
                    Assert.False(F.X_F.Visible)
                    ' Drag the point from the origin 40 px right and 30 px up (image pixels).
                    Dim Z = V.Zoom
                    ' Mouse coordinates are image pixels times the viewer's zoom.
                    Dim At = Function(x As Double, y As Double) New MouseEventArgs(MouseButtons.Left, 1, CInt(x * Z), CInt(y * Z), 0)
                    ProductRig.Raise(V, "OnMouseDown", At(F.org_x, F.org_y))
                    ProductRig.Raise(V, "OnMouseMove", At(F.org_x + 40, F.org_y - 30))
                    ProductRig.Raise(V, "OnMouseUp", At(F.org_x + 40, F.org_y - 30))
                    ' The point lands on the image pixel under the mouse.
                    Dim Ex = CInt((F.org_x + 40) * Z) / Z - F.org_x, Ey = CInt((F.org_y - 30) * Z) / Z - F.org_y
                    Assert.Equal(Ex, F.Pos.X, 3)
                    Assert.Equal(Ey, F.Pos.Y, 3)
                    Assert.InRange(F.Pos.X, 39, 42)
                    Assert.InRange(F.Pos.Y, -32, -28)
                    ' Typing moves the point instead.
                    F.Y.Value = 12
                    Assert.Equal(F.org_y + 12, CType(V.Roi.Item(0).Shape, Vision.PointContour).Y, 0)
                    Assert.Equal(12, F.Pos.Y, 0)
                    F.Button1.PerformClick()
                    Assert.Equal(DialogResult.OK, F.DialogResult)
                End Using
            End Sub)
    End Sub

    <Fact>
    Sub The_jog_buttons_move_the_axes_and_the_jogged_distance_is_returned()
        ' This test needs the simulated axes, which the constructor's ProductRig.Start does not
        ' open.
        MotionRig.Start()
        ' The axes start at 10 and 20, which are the values the jogged distances are measured
        ' from.
        Dim AX = MotionRig.Ready(0, 10)
        Dim AY = MotionRig.Ready(1, 20)
        AX.JogSlow = 10 : AX.Acc = 100000
        AY.JogSlow = 10 : AY.Acc = 100000
        Dim F As CCDForm = Nothing
        ProductRig.OnUi(Sub() F = Open(0, 1))
        Try
            Assert.Equal(10.0, F.AxisX_Pos, 6)
            ' X_F jogs X in the positive direction and Y_R jogs Y in the negative one, as the
            ' conditions show.
            Jog(F.X_F, Function() AX.Position > 10.5)
            Jog(F.Y_R, Function() AY.Position < 19.5)
            Assert.True(MotionRig.ScanUntil(Function() Not AX.Busy AndAlso Not AY.Busy))
            Assert.True(AX.Position > 10.5)
            Assert.True(AY.Position < 19.5)
            ProductRig.OnUi(Sub() F.Close())
            ' After closing, Axis_Pos holds the jogged distance from where each axis stood when
            ' the form opened.
            Assert.Equal(AX.Position - 10, F.Axis_Pos.X, 6)
            Assert.Equal(AY.Position - 20, F.Axis_Pos.Y, 6)
        Finally
            ProductRig.OnUi(Sub() F.Dispose())
        End Try
    End Sub

    ''' <summary>Holds a jog button down until Moved, then lets it go.</summary>
    Private Shared Sub Jog(B As PLCButton, Moved As Func(Of Boolean))
        ' The press is raised on the UI thread while the scans run on the test thread; the release
        ' sits in the Finally so that a failed wait does not leave the axis jogging.
        ProductRig.OnUi(Sub() ProductRig.Raise(B, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)))
        Try
            Assert.True(MotionRig.ScanUntil(Moved))
        Finally
            ProductRig.OnUi(Sub() ProductRig.Raise(B, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)))
        End Try
    End Sub
End Class
