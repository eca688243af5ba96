' A panel that draws through an off-screen buffer and repaints fully on resize, reducing flicker.
Namespace GALVANO
Public Class DoubleBufferPanel
    Inherits System.Windows.Forms.Panel
    Public Sub New()
        MyBase.New
        ' AllPaintingInWmPaint skips the separate background erase, so no blank frame shows
        ' between paints.
        MyBase.SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.ResizeRedraw, True)
    End Sub
End Class
End Namespace
