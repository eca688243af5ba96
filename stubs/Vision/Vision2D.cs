// Stand-in for the 2D vision viewer library "Vision": an image viewer control with named overlay layers,
// contour shapes and one draggable ROI, drawn with GDI+. Written from the program's callers only.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using Microsoft.VisualBasic.CompilerServices;

namespace Vision
{
    public class Rgb32Value
    {
        public Color Color { get; }
        public Rgb32Value(Color c) { Color = c; }
        public Rgb32Value ComplementaryColor => new Rgb32Value(Color.FromArgb(Color.A, 255 - Color.R, 255 - Color.G, 255 - Color.B));
        public static Rgb32Value BlackColor => new Rgb32Value(Color.Black);
        public static Rgb32Value WhiteColor => new Rgb32Value(Color.White);
        public static Rgb32Value RedColor => new Rgb32Value(Color.Red);
        public static Rgb32Value BlueColor => new Rgb32Value(Color.Blue);
        public static Rgb32Value YellowColor => new Rgb32Value(Color.Yellow);
        public static Rgb32Value OrangeColor => new Rgb32Value(Color.Orange);
        public static Rgb32Value CyanBlueColor => new Rgb32Value(Color.FromArgb(0, 160, 230));
        public static Rgb32Value TransparentColor => new Rgb32Value(Color.Transparent);
    }

    /// <summary>Base of every shape; the ROI reports its changes with ContoursChangedAction.</summary>
    public abstract class Contour
    {
        public enum ContoursChangedAction { Add, Remove, Move, Clear }
        internal abstract void Draw(Graphics g, Pen pen, Brush fill);
        internal static PointF P(PointContour p) => new PointF((float)p.X, (float)p.Y);
    }

    public class PointContour : Contour
    {
        public enum PointSymbolType { dot, dash, Circle, Cross }
        public double X { get; set; }
        public double Y { get; set; }
        public double C { get; set; }
        public PointSymbolType symbol { get; set; } = PointSymbolType.Cross;
        public PointContour() { }
        public PointContour(double x, double y, PointSymbolType s = PointSymbolType.Cross) { X = x; Y = y; symbol = s; }
        internal override void Draw(Graphics g, Pen pen, Brush fill)
        {
            float x = (float)X, y = (float)Y;
            switch (symbol)
            {
                case PointSymbolType.dot: g.FillEllipse(pen.Brush, x - 2, y - 2, 4, 4); break;
                case PointSymbolType.Circle: g.DrawEllipse(pen, x - 4, y - 4, 8, 8); break;
                default: g.DrawLine(pen, x - 6, y, x + 6, y); g.DrawLine(pen, x, y - 6, x, y + 6); break;
            }
        }
    }

    public class LineContour : Contour
    {
        public PointContour Start { get; set; } = new PointContour();
        public PointContour End { get; set; } = new PointContour();
        public LineContour() { }
        public LineContour(PointContour start, PointContour end) { Start = start; End = end; }
        internal override void Draw(Graphics g, Pen pen, Brush fill)
        {
            if (Start.symbol == PointContour.PointSymbolType.dash) pen.DashStyle = DashStyle.Dash;
            g.DrawLine(pen, P(Start), P(End));
        }
    }

    public class RectangleContour : Contour
    {
        public double Left { get; set; }
        public double Top { get; set; }
        public double Width { get; set; }
        public double Height { get; set; }
        public RectangleContour() { }
        public RectangleContour(double left, double top, double width, double height) { Left = left; Top = top; Width = width; Height = height; }
        /// <summary>A rectangle of the given size centred on the point.</summary>
        public RectangleContour(PointContour center, double width, double height) : this(center.X - width / 2, center.Y - height / 2, width, height) { }
        internal override void Draw(Graphics g, Pen pen, Brush fill)
        {
            if (fill != null) g.FillRectangle(fill, (float)Left, (float)Top, (float)Width, (float)Height);
            else g.DrawRectangle(pen, (float)Left, (float)Top, (float)Width, (float)Height);
        }
    }

    public class OvalContour : Contour
    {
        public PointContour Center { get; set; } = new PointContour();
        public double Width { get; set; }
        public double Height { get; set; }
        internal override void Draw(Graphics g, Pen pen, Brush fill)
        {
            var r = new RectangleF((float)(Center.X - Width / 2), (float)(Center.Y - Height / 2), (float)Width, (float)Height);
            if (fill != null) g.FillEllipse(fill, r); else g.DrawEllipse(pen, r);
        }
    }

    /// <summary>Arc through three points.</summary>
    public class Arc1Contour : Contour
    {
        public enum ArcType { ThreePoint }
        public ArcType Type { get; set; }
        public PointContour StartPoint { get; set; } = new PointContour();
        public PointContour MidPoint { get; set; } = new PointContour();
        public PointContour EndPoint { get; set; } = new PointContour();
        internal override void Draw(Graphics g, Pen pen, Brush fill)
        {
            double ax = StartPoint.X, ay = StartPoint.Y, bx = MidPoint.X, by = MidPoint.Y, cx = EndPoint.X, cy = EndPoint.Y;
            double d = 2 * (ax * (by - cy) + bx * (cy - ay) + cx * (ay - by));
            if (Math.Abs(d) < 1e-9) { g.DrawLine(pen, P(StartPoint), P(EndPoint)); return; }
            double ux = ((ax * ax + ay * ay) * (by - cy) + (bx * bx + by * by) * (cy - ay) + (cx * cx + cy * cy) * (ay - by)) / d;
            double uy = ((ax * ax + ay * ay) * (cx - bx) + (bx * bx + by * by) * (ax - cx) + (cx * cx + cy * cy) * (bx - ax)) / d;
            double r = Math.Sqrt((ax - ux) * (ax - ux) + (ay - uy) * (ay - uy));
            double a0 = Math.Atan2(ay - uy, ax - ux), a1 = Math.Atan2(by - uy, bx - ux), a2 = Math.Atan2(cy - uy, cx - ux);
            double sweep = Norm(a2 - a0), toMid = Norm(a1 - a0);
            if (toMid > sweep) sweep -= 2 * Math.PI;
            g.DrawArc(pen, (float)(ux - r), (float)(uy - r), (float)(2 * r), (float)(2 * r), (float)(a0 * 180 / Math.PI), (float)(sweep * 180 / Math.PI));
        }
        static double Norm(double a) { while (a < 0) a += 2 * Math.PI; while (a >= 2 * Math.PI) a -= 2 * Math.PI; return a; }
    }

    public class ArcContour : Contour
    {
        public PointContour Center { get; set; } = new PointContour();
        public double Radius { get; set; }
        public double StartAngle { get; set; }
        public double SweepAngle { get; set; }
        internal override void Draw(Graphics g, Pen pen, Brush fill) =>
            g.DrawArc(pen, (float)(Center.X - Radius), (float)(Center.Y - Radius), (float)(2 * Radius), (float)(2 * Radius), (float)StartAngle, (float)SweepAngle);
    }

    public class PolylineContour : Contour
    {
        public List<PointContour> Points { get; } = new List<PointContour>();
        internal PointF[] Pts() => Points.ConvertAll(P).ToArray();
        internal override void Draw(Graphics g, Pen pen, Brush fill) { if (Points.Count > 1) g.DrawLines(pen, Pts()); }
    }

    public class CurveContour : PolylineContour
    {
        internal override void Draw(Graphics g, Pen pen, Brush fill) { if (Points.Count > 1) g.DrawCurve(pen, Pts()); }
    }

    public class PolygonContour : PolylineContour
    {
        internal override void Draw(Graphics g, Pen pen, Brush fill)
        {
            if (Points.Count < 2) return;
            if (fill != null) g.FillPolygon(fill, Pts()); else g.DrawPolygon(pen, Pts());
        }
    }

    /// <summary>Drawing options shared by the overlay layers (a VB module, so its types are reachable bare).</summary>
    [StandardModule]
    public static class Overlay
    {
        public enum DrawingMode { DrawValue, Fill }
        public class OverlayTextOptions
        {
            public double FontSize { get; set; } = 9;
            public string FontName { get; set; } = "Arial";
            public Rgb32Value BackgroundColor { get; set; } = Rgb32Value.TransparentColor;
        }
    }

    /// <summary>One named overlay layer: a list of shapes with their colours.</summary>
    public class OverlayLayer
    {
        internal readonly List<Action<Graphics>> Items = new List<Action<Graphics>>();
        public string Name { get; }
        internal OverlayLayer(string name) { Name = name; }
        public int Count => Items.Count;
        public void Clear() => Items.Clear();
        void Add(Contour c, Rgb32Value color, Overlay.DrawingMode mode = Overlay.DrawingMode.DrawValue)
        {
            Items.Add(g =>
            {
                using (var pen = new Pen(color.Color))
                using (var fill = mode == Overlay.DrawingMode.Fill ? new SolidBrush(color.Color) : null)
                    c.Draw(g, pen, fill);
            });
        }
        public void AddRectangle(RectangleContour c, Rgb32Value color, Overlay.DrawingMode mode = Overlay.DrawingMode.DrawValue) => Add(c, color, mode);
        public void AddLine(LineContour c, Rgb32Value color) => Add(c, color);
        public void AddOval(OvalContour c, Rgb32Value color, Overlay.DrawingMode mode = Overlay.DrawingMode.DrawValue) => Add(c, color, mode);
        public void AddArc(Arc1Contour c, Rgb32Value color) => Add(c, color);
        public void AddArc(ArcContour c, Rgb32Value color) => Add(c, color);
        public void AddCurve(CurveContour c, Rgb32Value color) => Add(c, color);
        public void AddPolyline(PolylineContour c, Rgb32Value color) => Add(c, color);
        public void AddPolygon(PolygonContour c, Rgb32Value color, Overlay.DrawingMode mode = Overlay.DrawingMode.DrawValue) => Add(c, color, mode);
        public void AddPoint(PointContour c, Rgb32Value color) => Add(c, color);
        public void AddText(string text, PointContour at) => AddText(text, at, Rgb32Value.WhiteColor, new Overlay.OverlayTextOptions());
        public void AddText(string text, PointContour at, Rgb32Value color, Overlay.OverlayTextOptions options = null)
        {
            options = options ?? new Overlay.OverlayTextOptions();
            Items.Add(g =>
            {
                using (var f = new Font(options.FontName ?? "Arial", (float)options.FontSize))
                using (var b = new SolidBrush(color.Color))
                {
                    if (options.BackgroundColor != null && options.BackgroundColor.Color.A > 0)
                        using (var bg = new SolidBrush(options.BackgroundColor.Color))
                            g.FillRectangle(bg, new RectangleF(new PointF((float)at.X, (float)at.Y), g.MeasureString(text, f)));
                    g.DrawString(text, f, b, (float)at.X, (float)at.Y);
                }
            });
        }
    }

    /// <summary>The overlay layers of an image; Default always exists, others are made on first use.</summary>
    public class OverlayCollection
    {
        readonly Dictionary<string, OverlayLayer> layers = new Dictionary<string, OverlayLayer>();
        public OverlayLayer Default => this["Default"];
        public OverlayLayer this[string name]
        {
            get
            {
                if (!layers.TryGetValue(name, out var l)) layers[name] = l = new OverlayLayer(name);
                return l;
            }
        }
        internal IEnumerable<OverlayLayer> All => layers.Values;
    }

    /// <summary>The image shown by a viewer: a bitmap (or blank canvas) plus its overlays.</summary>
    public class VisionImage
    {
        internal Bitmap Bitmap;
        internal Action Changed;
        public OverlayCollection Overlays { get; } = new OverlayCollection();
        public int Width => Bitmap?.Width ?? 0;
        public int Height => Bitmap?.Height ?? 0;
        public void SetSize(double width, double height)
        {
            Bitmap?.Dispose();
            Bitmap = new Bitmap(Math.Max(1, (int)Math.Round(width)), Math.Max(1, (int)Math.Round(height)));
            Changed?.Invoke();
        }
        public void SetImage(Bitmap image)
        {
            if (image == null) return;
            Bitmap?.Dispose();
            Bitmap = new Bitmap(image);
            Changed?.Invoke();
        }
    }

    /// <summary>One ROI entry; Shape is the contour the user can drag.</summary>
    public class RoiItem
    {
        public Contour Shape { get; set; }
        public RoiItem(Contour shape) { Shape = shape; }
    }

    public class Roi
    {
        internal Action<Contour.ContoursChangedAction> Changed;
        public List<RoiItem> Item { get; } = new List<RoiItem>();
        public int Count => Item.Count;
        public void Add(Contour c) { Item.Add(new RoiItem(c)); Changed?.Invoke(Contour.ContoursChangedAction.Add); }
        public void Clear() { Item.Clear(); Changed?.Invoke(Contour.ContoursChangedAction.Clear); }
        public void RemoveAt(int i) { Item.RemoveAt(i); Changed?.Invoke(Contour.ContoursChangedAction.Remove); }
    }

    public delegate void ImageZoomedEventHandler(ImageViewer sender, double zoom);
    public delegate void RoiChangedEventHandler(object sender, Contour.ContoursChangedAction e);

    /// <summary>Shows an image scaled by Zoom (or fitted), pans with the Pan tool, drags a point ROI with the roi tool.</summary>
    public class ImageViewer : Control
    {
        public enum ViewerTools { idle, Pan, roi, Scroll }
        double zoom = 1; bool zoomToFit; PointF pan; Point last; bool dragging; PointContour dragPoint;

        public event ImageZoomedEventHandler ImageZoomed;
        public event RoiChangedEventHandler RoiChanged;
        public event MouseEventHandler ImageMouseDown;
        public event MouseEventHandler ImageMouseUp;

        public ImageViewer()
        {
            SetStyle(ControlStyles.OptimizedDoubleBuffer | ControlStyles.AllPaintingInWmPaint | ControlStyles.UserPaint | ControlStyles.ResizeRedraw, true);
            BackColor = Color.Black;
            Image = new VisionImage();
            Image.Changed = () => { if (zoomToFit) FitNow(); Invalidate(); };
            Roi = new Roi { Changed = a => { RoiChanged?.Invoke(this, a); Invalidate(); } };
        }

        public VisionImage Image { get; }
        public Roi Roi { get; }
        public ViewerTools ActiveTool { get; set; } = ViewerTools.roi;
        /// <summary>When set, zooming out stops at the zoom that fits the image.</summary>
        public bool LimitMinZoom { get; set; }
        public bool OverlayAutoDel { get; set; }
        public bool ShowImageInfo { get; set; }
        public BorderStyle BorderStyle { get; set; }

        public double Zoom
        {
            get => zoom;
            set
            {
                value = Math.Max(value, LimitMinZoom ? Math.Min(1, ZoomToFitZoom) : 0.01);
                zoomToFit = false;
                if (value == zoom) return;
                zoom = value; Invalidate(); ImageZoomed?.Invoke(this, zoom);
            }
        }
        public bool ZoomToFit
        {
            get => zoomToFit;
            set { zoomToFit = value; if (value) FitNow(); }
        }
        /// <summary>The zoom that fits the whole image into the control.</summary>
        public double ZoomToFitZoom => Image.Width == 0 || Image.Height == 0 || Width == 0 || Height == 0 ? 1 :
            Math.Min((double)ClientSize.Width / Image.Width, (double)ClientSize.Height / Image.Height);
        void FitNow()
        {
            pan = PointF.Empty;
            double z = ZoomToFitZoom;
            if (z != zoom) { zoom = z; ImageZoomed?.Invoke(this, zoom); }
            Invalidate();
        }
        public void OnRefreshImage() => Invalidate();

        protected override void OnResize(EventArgs e) { base.OnResize(e); if (zoomToFit) FitNow(); }

        PointF ToImage(Point p) => new PointF((float)((p.X - pan.X) / zoom), (float)((p.Y - pan.Y) / zoom));

        protected override void OnPaint(PaintEventArgs e)
        {
            var g = e.Graphics;
            g.Clear(BackColor);
            g.TranslateTransform(pan.X, pan.Y);
            g.ScaleTransform((float)zoom, (float)zoom);
            if (Image.Bitmap != null) g.DrawImage(Image.Bitmap, 0, 0, Image.Width, Image.Height);
            foreach (var layer in Image.Overlays.All)
                foreach (var draw in layer.Items) draw(g);
            using (var pen = new Pen(Color.Lime))
                foreach (var r in Roi.Item) r.Shape?.Draw(g, pen, null);
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            Focus();
            last = e.Location; dragging = true; dragPoint = null;
            if (ActiveTool == ViewerTools.roi && e.Button == MouseButtons.Left)
            {
                var p = ToImage(e.Location);
                foreach (var r in Roi.Item)
                    if (r.Shape is PointContour pc && Math.Abs(pc.X - p.X) * zoom < 10 && Math.Abs(pc.Y - p.Y) * zoom < 10) { dragPoint = pc; break; }
            }
            ImageMouseDown?.Invoke(this, e);
        }
        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            if (!dragging) return;
            if (dragPoint != null)
            {
                var p = ToImage(e.Location);
                dragPoint.X = p.X; dragPoint.Y = p.Y;
                RoiChanged?.Invoke(this, Contour.ContoursChangedAction.Move);
                Invalidate();
            }
            else if (ActiveTool == ViewerTools.Pan)
            {
                pan = new PointF(pan.X + e.X - last.X, pan.Y + e.Y - last.Y);
                Invalidate();
            }
            last = e.Location;
        }
        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            dragging = false; dragPoint = null;
            ImageMouseUp?.Invoke(this, e);
        }
        protected override void OnMouseWheel(MouseEventArgs e)
        {
            base.OnMouseWheel(e);
            Zoom *= e.Delta > 0 ? 1.1 : 0.9;
        }
    }
}
