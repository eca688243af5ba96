// Stand-in for the motion-compensation library XT_MotionControlerExtend_Client_Lib (native on the
// machine): SpaceCoord_Remap moves points by the rigid motion that carries the taught marks onto the
// measured ones. Written from GALVANO's one caller (Module2, three-mark positioning).
using System;

namespace XT_MotionControlerExtend_Client_Lib
{
    public static class XT_Controler
    {
        /// <summary>
        /// Marks and points are packed x, y, z. The frame of the first three standard marks (origin
        /// mark 0, axis towards mark 1, plane through mark 2) is mapped onto the same frame of the
        /// moved marks; each point is rewritten in place. Returns 0, or -1 when the marks do not
        /// span a plane.
        /// </summary>
        public static int SpaceCoord_Remap(int markCount, double[] standardMark, double[] moveMark, int pointCount, double[] points)
        {
            if (markCount < 3 || !Frame(standardMark, out var p0, out var a) || !Frame(moveMark, out var q0, out var b)) return -1;
            for (int i = 0; i < pointCount; i++)
            {
                var d = new[] { points[i * 3] - p0[0], points[i * 3 + 1] - p0[1], points[i * 3 + 2] - p0[2] };
                for (int k = 0; k < 3; k++)
                    points[i * 3 + k] = q0[k] + Dot(a[0], d) * b[0][k] + Dot(a[1], d) * b[1][k] + Dot(a[2], d) * b[2][k];
            }
            return 0;
        }

        static bool Frame(double[] m, out double[] origin, out double[][] axes)
        {
            origin = new[] { m[0], m[1], m[2] };
            var e1 = new[] { m[3] - m[0], m[4] - m[1], m[5] - m[2] };
            var v = new[] { m[6] - m[0], m[7] - m[1], m[8] - m[2] };
            var n = Cross(e1, v);
            axes = null;
            if (!Normalize(e1) || !Normalize(n)) return false;
            axes = new[] { e1, Cross(n, e1), n };
            return true;
        }

        static double Dot(double[] a, double[] b) => a[0] * b[0] + a[1] * b[1] + a[2] * b[2];
        static double[] Cross(double[] a, double[] b) => new[] { a[1] * b[2] - a[2] * b[1], a[2] * b[0] - a[0] * b[2], a[0] * b[1] - a[1] * b[0] };
        static bool Normalize(double[] a)
        {
            double l = Math.Sqrt(Dot(a, a));
            if (l < 1e-12) return false;
            for (int k = 0; k < 3; k++) a[k] /= l;
            return true;
        }
    }
}
