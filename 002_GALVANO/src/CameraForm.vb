Namespace GALVANO
''' <summary>
''' Camera settings, opened from the editor's camera button (DisControl.OpenCamSet): shows a frame of
''' the chosen camera, once or live, and edits its scale (µm per pixel) used to turn pixels into
''' positions. The form's Name is the key DisControl looks it up by in Application.OpenForms.
''' </summary>
Public Class CameraForm

    Private Sub CameraForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim Count As Integer = If(PLC.Cam Is Nothing, 0, PLC.Cam.cloneobject.visionOperates.Count)
        NumericUpDown1.Maximum = Math.Max(0, Count - 1)
        Panel1.Enabled = Count > 0
        ShowCamera()
    End Sub

    Private Sub CameraForm_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Timer1.Stop()
    End Sub

    ''' <summary>The chosen camera's operations, or Nothing without a camera.</summary>
    Private ReadOnly Property Operate As CameraSdk.VisionOperate
        Get
            If PLC.Cam Is Nothing OrElse NumericUpDown1.Value >= PLC.Cam.cloneobject.visionOperates.Count Then Return Nothing
            Return PLC.Cam.cloneobject.visionOperates(CInt(NumericUpDown1.Value))
        End Get
    End Property

    Private Sub ShowCamera()
        Dim op = Operate
        If op Is Nothing Then Return
        Loading = True
        NumericUpDown2.Value = Math.Min(NumericUpDown2.Maximum, Math.Max(NumericUpDown2.Minimum, CDec(op.GetScale())))
        Loading = False
        Grab()
        ImageViewer1.ZoomToFit = True
    End Sub

    Private Loading As Boolean

    ''' <summary>Grabs one frame of the chosen camera into the viewer.</summary>
    Private Sub Grab()
        Dim op = Operate
        If op Is Nothing Then Return
        Dim bmp As Bitmap = Nothing
        If op.CaptureImage(bmp) AndAlso bmp IsNot Nothing Then
            ImageViewer1.Image.SetImage(bmp)
            bmp.Dispose()
        End If
    End Sub

    Private Sub NumericUpDown1_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown1.ValueChanged
        ShowCamera()
    End Sub

    Private Sub NumericUpDown2_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown2.ValueChanged
        If Loading OrElse Operate Is Nothing Then Return
        Operate.Scale = NumericUpDown2.Value
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Grab()
    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked Then Timer1.Start() Else Timer1.Stop()
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Grab()
    End Sub
End Class
End Namespace
