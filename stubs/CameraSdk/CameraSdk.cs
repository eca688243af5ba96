// Stand-in for the camera and vision SDK that the program's Camera class drives (one engine with
// a frame grabber and a mark finder per camera, and per-product "schemes").
// Frames are read from picture files instead of a camera: <root>\cam<N>\*.png|bmp|jpg, taken in name
// order, round robin. A grey frame is returned when the folder holds no picture.
// Mark finding is real and simple: with a template <scheme or root>\cam<N>\tmpl<T>.png the best
// match (sum of absolute differences over a coarse-to-fine search) is taken; without one, the
// centroid of the dark blob (below the mean minus 1.5 standard deviations, or below half the mean)
// and its orientation from the second moments. Results are offsets from the image centre in µm.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;

namespace CameraSdk
{
    /// <summary>One found mark: column/row offset from the image centre (µm) and angle (degrees).</summary>
    public class MarkResult
    {
        public double Q_COL;
        public double Q_ROW;
        public double Q_Angle;
        public double Score;
    }

    public class VisionEngine
    {
        public string ImageRoot { get; }
        public List<VisionOperate> visionOperates { get; } = new List<VisionOperate>();
        public string CurrentProduct { get; private set; } = "";

        public VisionEngine(string imageRoot, int cameraCount)
        {
            ImageRoot = imageRoot;
            for (int i = 0; i < Math.Max(cameraCount, 1); i++) visionOperates.Add(new VisionOperate(this, i));
        }

        string SchemeDir(string id) => Path.Combine(ImageRoot, "schemes", id);
        internal string CurrentSchemeDir => CurrentProduct == "" ? null : SchemeDir(CurrentProduct);

        public bool OpenScheme(string id, bool create)
        {
            if (!Directory.Exists(SchemeDir(id)))
            {
                if (!create) return false;
                Directory.CreateDirectory(SchemeDir(id));
            }
            CurrentProduct = id;
            return true;
        }

        public bool CreateScheme(string id) { Directory.CreateDirectory(SchemeDir(id)); return true; }

        /// <summary>Copies the current scheme (its templates) to a new product id.</summary>
        public bool CloneScheme(string id)
        {
            var dst = SchemeDir(id);
            Directory.CreateDirectory(dst);
            var src = CurrentSchemeDir;
            if (src == null || !Directory.Exists(src)) return true;
            foreach (var f in Directory.GetFiles(src, "*", SearchOption.AllDirectories))
            {
                var t = Path.Combine(dst, f.Substring(src.Length).TrimStart(Path.DirectorySeparatorChar, '/', '\\'));
                Directory.CreateDirectory(Path.GetDirectoryName(t));
                File.Copy(f, t, true);
            }
            return true;
        }

        public bool DeleteScheme(string id)
        {
            if (Directory.Exists(SchemeDir(id))) Directory.Delete(SchemeDir(id), true);
            if (CurrentProduct == id) CurrentProduct = "";
            return true;
        }

        public void Close()
        {
            foreach (var v in visionOperates) v.Close();
        }
    }

    public class VisionOperate
    {
        readonly VisionEngine engine;
        public int Index { get; }
        /// <summary>µm per pixel.</summary>
        public double Scale { get; set; } = 10.0;
        public Bitmap LastImage { get; private set; }
        int next;

        internal VisionOperate(VisionEngine engine, int index) { this.engine = engine; Index = index; }

        public string Folder => Path.Combine(engine.ImageRoot, "cam" + Index);

        public double GetScale() => Scale;

        static readonly string[] Exts = { ".png", ".bmp", ".jpg", ".jpeg" };

        /// <summary>Grabs the next frame; returns False (and a grey frame) when there is no picture.</summary>
        public bool CaptureImage(ref Bitmap bmp)
        {
            string[] files = Directory.Exists(Folder)
                ? Directory.GetFiles(Folder).Where(f => Exts.Contains(Path.GetExtension(f).ToLowerInvariant())
                    && !Path.GetFileName(f).StartsWith("tmpl", StringComparison.OrdinalIgnoreCase)).OrderBy(f => f, StringComparer.Ordinal).ToArray()
                : new string[0];
            Bitmap frame;
            bool ok = files.Length > 0;
            if (ok)
            {
                var f = files[next % files.Length];
                next++;
                using (var b = new Bitmap(f)) frame = new Bitmap(b);
            }
            else
            {
                frame = new Bitmap(640, 480, PixelFormat.Format24bppRgb);
                using (var g = Graphics.FromImage(frame)) g.Clear(Color.Gray);
            }
            LastImage?.Dispose();
            LastImage = frame;
            bmp = new Bitmap(frame);
            return ok;
        }

        string TemplateFile(int templateNum)
        {
            foreach (var dir in new[] { engine.CurrentSchemeDir == null ? null : Path.Combine(engine.CurrentSchemeDir, "cam" + Index), Folder })
            {
                if (dir == null) continue;
                foreach (var e in Exts)
                {
                    var f = Path.Combine(dir, "tmpl" + templateNum + e);
                    if (File.Exists(f)) return f;
                }
            }
            return null;
        }

        /// <summary>Grabs a frame and finds the mark of template templateNum in it.</summary>
        public List<MarkResult> FindMark(int templateNum)
        {
            Bitmap bmp = null;
            var res = new List<MarkResult>();
            if (!CaptureImage(ref bmp)) return res;
            using (bmp)
            {
                var img = Gray(bmp);
                int w = bmp.Width, h = bmp.Height;
                var tf = TemplateFile(templateNum);
                MarkResult m;
                if (tf != null)
                {
                    using (var tb = new Bitmap(tf)) m = MatchTemplate(img, w, h, Gray(tb), tb.Width, tb.Height);
                }
                else m = DarkBlob(img, w, h);
                if (m != null) res.Add(m);
            }
            return res;
        }

        static byte[] Gray(Bitmap b)
        {
            var g = new byte[b.Width * b.Height];
            using (var c = new Bitmap(b.Width, b.Height, PixelFormat.Format24bppRgb))
            {
                using (var gr = Graphics.FromImage(c)) gr.DrawImage(b, 0, 0, b.Width, b.Height);
                var d = c.LockBits(new Rectangle(0, 0, c.Width, c.Height), ImageLockMode.ReadOnly, PixelFormat.Format24bppRgb);
                var row = new byte[d.Stride];
                for (int y = 0; y < c.Height; y++)
                {
                    System.Runtime.InteropServices.Marshal.Copy(d.Scan0 + y * d.Stride, row, 0, d.Stride);
                    for (int x = 0; x < c.Width; x++)
                        g[y * c.Width + x] = (byte)((row[3 * x] * 29 + row[3 * x + 1] * 150 + row[3 * x + 2] * 77) >> 8);
                }
                c.UnlockBits(d);
            }
            return g;
        }

        MarkResult Offset(double cx, double cy, int w, int h, double angle, double score) => new MarkResult
        {
            Q_COL = (cx - (w - 1) / 2.0) * Scale,
            Q_ROW = (cy - (h - 1) / 2.0) * Scale,
            Q_Angle = angle,
            Score = score
        };

        MarkResult DarkBlob(byte[] g, int w, int h)
        {
            double mean = 0, sq = 0;
            foreach (var v in g) { mean += v; sq += (double)v * v; }
            mean /= g.Length;
            double sd = Math.Sqrt(Math.Max(0, sq / g.Length - mean * mean));
            double thr = Math.Min(mean - 1.5 * sd, mean / 2);
            if (sd < 1) return null;
            double n = 0, sx = 0, sy = 0;
            for (int y = 0; y < h; y++)
                for (int x = 0; x < w; x++)
                    if (g[y * w + x] < thr) { n++; sx += x; sy += y; }
            if (n < 4) return null;
            double cx = sx / n, cy = sy / n, mxx = 0, myy = 0, mxy = 0;
            for (int y = 0; y < h; y++)
                for (int x = 0; x < w; x++)
                    if (g[y * w + x] < thr) { mxx += (x - cx) * (x - cx); myy += (y - cy) * (y - cy); mxy += (x - cx) * (y - cy); }
            double angle = 0.5 * Math.Atan2(2 * mxy, mxx - myy) * 180 / Math.PI;
            return Offset(cx, cy, w, h, angle, n / (w * (double)h));
        }

        MarkResult MatchTemplate(byte[] g, int w, int h, byte[] t, int tw, int th)
        {
            if (tw > w || th > h) return null;
            int step = Math.Max(1, Math.Min(tw, th) / 8);
            long Sad(int ox, int oy, long limit)
            {
                long s = 0;
                for (int y = 0; y < th; y += 1)
                {
                    int gi = (oy + y) * w + ox, ti = y * tw;
                    for (int x = 0; x < tw; x++) s += Math.Abs(g[gi + x] - t[ti + x]);
                    if (s >= limit) return s;
                }
                return s;
            }
            long best = long.MaxValue; int bx = 0, by = 0;
            for (int oy = 0; oy <= h - th; oy += step)
                for (int ox = 0; ox <= w - tw; ox += step)
                { var s = Sad(ox, oy, best); if (s < best) { best = s; bx = ox; by = oy; } }
            int x0 = bx, y0 = by;
            for (int oy = Math.Max(0, y0 - step); oy <= Math.Min(h - th, y0 + step); oy++)
                for (int ox = Math.Max(0, x0 - step); ox <= Math.Min(w - tw, x0 + step); ox++)
                { var s = Sad(ox, oy, best); if (s < best) { best = s; bx = ox; by = oy; } }
            double score = 1 - best / (255.0 * tw * th);
            if (score < 0.8) return null;
            return Offset(bx + (tw - 1) / 2.0, by + (th - 1) / 2.0, w, h, 0, score);
        }

        internal void Close() { LastImage?.Dispose(); LastImage = null; }
    }
}
