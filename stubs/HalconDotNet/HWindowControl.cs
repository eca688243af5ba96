// Stand-in for HalconDotNet: the image window control and its mouse events (image coordinates).
using System;
using System.Windows.Forms;

namespace HalconDotNet
{
    public class HMouseEventArgs : EventArgs
    {
        public double X { get; }
        public double Y { get; }
        public MouseButtons? Button { get; }
        public int Delta { get; }
        public HMouseEventArgs(double x, double y, MouseButtons? button, int delta) { X = x; Y = y; Button = button; Delta = delta; }
    }

    public delegate void HMouseEventHandler(object sender, HMouseEventArgs e);

    /// <summary>A window control that reports mouse events in image coordinates (here: control pixels).</summary>
    public class HWindowControl : UserControl
    {
        public event HMouseEventHandler HMouseMove;
        public event HMouseEventHandler HMouseDown;
        public event HMouseEventHandler HMouseUp;
        protected override void OnMouseMove(MouseEventArgs e) { base.OnMouseMove(e); HMouseMove?.Invoke(this, new HMouseEventArgs(e.X, e.Y, e.Button, e.Delta)); }
        protected override void OnMouseDown(MouseEventArgs e) { base.OnMouseDown(e); HMouseDown?.Invoke(this, new HMouseEventArgs(e.X, e.Y, e.Button, e.Delta)); }
        protected override void OnMouseUp(MouseEventArgs e) { base.OnMouseUp(e); HMouseUp?.Invoke(this, new HMouseEventArgs(e.X, e.Y, e.Button, e.Delta)); }
    }
}
