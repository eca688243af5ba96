// Stand-in for the 3D part of the vision library "Vision": a WPF element holding a viewport, named overlays
// of 3D contours and a ROI of draggable points. It keeps the scene as data; it draws nothing itself.
// Written from the program's callers only.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Windows.Controls;
using System.Windows.Media;
using System.Windows.Media.Media3D;

namespace Vision
{
    /// <summary>Display settings shared by every 3D overlay.</summary>
    public static class Overlay3D
    {
        public static double PointSize = 0.3;
        public static double LineSize = 1;
    }

    /// <summary>Angle correction added to C when a point is shown.</summary>
    public static class TransformPoint
    {
        public static double C_ShowCorrection;
    }

    /// <summary>A 6-axis position (X, Y, Z and the angles A, B, C).</summary>
    public class Position6D
    {
        public double X, Y, Z, A, B, C;
        public event EventHandler Changed;
        public void UpdataPosition(double x, double y, double z, double b, double c)
        {
            X = x; Y = y; Z = z; B = b; C = c;
            Changed?.Invoke(this, EventArgs.Empty);
        }
    }

    public abstract class Contour3D { }

    public class PointContour3D : Contour3D
    {
        public enum PointSymbolType { Normal, Cross, Rotate }
        public Position6D Point { get; } = new Position6D();
        public PointSymbolType Symbol { get; set; }
        public bool ShowDirArrow { get; set; }
        public bool CanRotate { get; set; }
        public int LineNum { get; set; } = -1;
        public PointContour3D() { }
        public PointContour3D(double x, double y, double z, double a, double b, double c)
        {
            Point.X = x; Point.Y = y; Point.Z = z; Point.A = a; Point.B = b; Point.C = c;
        }
    }

    public class LineContour3D : Contour3D
    {
        public PointContour3D Start { get; set; } = new PointContour3D();
        public PointContour3D End { get; set; } = new PointContour3D();
        public LineContour3D() { }
        public LineContour3D(PointContour3D start, PointContour3D end) { Start = start; End = end; }
    }

    public class PolylineContour3D : Contour3D
    {
        public List<PointContour3D> KeyPoints { get; } = new List<PointContour3D>();
    }

    /// <summary>A curve through KeyPoints; Mode is the curve type, Dir and NumOfTurns describe arcs and helices.</summary>
    public class CurveContour3D : PolylineContour3D
    {
        public int Mode { get; set; }
        public int Dir { get; set; }
        public double NumOfTurns { get; set; }
    }

    /// <summary>A box (x, y, z, width, length, height) in the scene.</summary>
    public class RectangleContour3D : ModelVisual3D
    {
        public double X, Y, Z, W, L, H;
        public Brush Fill { get; set; }
        public RectangleContour3D(double x, double y, double z, double w, double l, double h) { X = x; Y = y; Z = z; W = w; L = l; H = h; }
    }

    /// <summary>An imported object model shown in the scene.</summary>
    public class ModelContour3D : ModelVisual3D { }

    /// <summary>One named overlay: the items it shows, each with its brush.</summary>
    public class Overlay3DLayer
    {
        public List<KeyValuePair<object, Brush>> Items { get; } = new List<KeyValuePair<object, Brush>>();
        public void Clear() => Items.Clear();
        void Add(object o, Brush b) => Items.Add(new KeyValuePair<object, Brush>(o, b));
        public void AddVisual3D(Visual3D v) => Add(v, null);
        public void AddModel(ModelContour3D m) => Add(m, null);
        public void AddPoint(PointContour3D p) => Add(p, Brushes.White);
        public void AddPoint(PointContour3D p, Brush b) => Add(p, b);
        public void AddLine(LineContour3D l, Brush b) => Add(l, b);
        public void AddCurve(CurveContour3D c, Brush b) => Add(c, b);
        public void AddPolyline(PolylineContour3D p, Brush b) => Add(p, b);
    }

    public class Overlay3DCollection
    {
        readonly Dictionary<string, Overlay3DLayer> layers = new Dictionary<string, Overlay3DLayer>();
        public Overlay3DLayer Default => this["Default"];
        public Overlay3DLayer this[string name]
        {
            get { if (!layers.TryGetValue(name, out var l)) layers[name] = l = new Overlay3DLayer(); return l; }
        }
    }

    public class Roi3DItem
    {
        public Contour3D Shape { get; set; }
        public Roi3DItem(Contour3D shape) { Shape = shape; }
    }

    public class Roi3D
    {
        internal Action Changed;
        public List<Roi3DItem> Item { get; } = new List<Roi3DItem>();
        public int Count => Item.Count;
        public void Add(Contour3D c) { Item.Add(new Roi3DItem(c)); Changed?.Invoke(); }
        public void Clear() { Item.Clear(); Changed?.Invoke(); }
        public void RemoveAt(int i) { Item.RemoveAt(i); Changed?.Invoke(); }
    }

    /// <summary>The viewport: camera, scene children and zoom-to-extents.</summary>
    public class ViewportView
    {
        public ProjectionCamera Camera { get; set; } = new PerspectiveCamera(new Point3D(0, 0, 500), new Vector3D(0, 0, -1), new Vector3D(0, 1, 0), 45);
        public ObservableCollection<Visual3D> Children { get; } = new ObservableCollection<Visual3D>();
        public void ZoomExtents(double animationTime = 0) { }
    }

    /// <summary>The 3D view element (hosted in an ElementHost).</summary>
    public class View3D : UserControl
    {
        public View3D()
        {
            Roi = new Roi3D { Changed = OnRoiChanged };
        }
        public ViewportView Viewport3D { get; } = new ViewportView();
        public Overlay3DCollection Overlays { get; } = new Overlay3DCollection();
        public Roi3D Roi { get; }
        public bool CanRotate { get; set; }
        public List<ModelVisual3D> TransparentModelList { get; } = new List<ModelVisual3D>();
        public event EventHandler RoiChanged;
        /// <summary>Raised when a ROI point is moved (by the user or by code).</summary>
        public void OnRoiChanged() => RoiChanged?.Invoke(this, EventArgs.Empty);
    }
}
