// Stand-in for HelixToolkit.Wpf: the point-cloud visual, the camera animation helper and the point
// distance extension that the program calls. A renderer stand-in: nothing is drawn.
using System.Windows.Media;
using System.Windows.Media.Media3D;

namespace HelixToolkit.Wpf
{
    /// <summary>A set of points drawn as squares of Size pixels in Color.</summary>
    public class PointsVisual3D : ModelVisual3D
    {
        public Point3DCollection Points { get; set; } = new Point3DCollection();
        public double Size { get; set; } = 1;
        public Color Color { get; set; } = Colors.Black;
    }

    public static class CameraHelper
    {
        /// <summary>Moves the camera to the new pose (at once: the stand-in does not animate).</summary>
        public static void AnimateTo(ProjectionCamera camera, Point3D newPosition, Vector3D newDirection, Vector3D newUpDirection, double animationTime)
        {
            camera.Position = newPosition;
            camera.LookDirection = newDirection;
            camera.UpDirection = newUpDirection;
        }
    }

    public static class Point3DExtensions
    {
        public static double DistanceTo(this Point3D p1, Point3D p2) => (p2 - p1).Length;
    }
}
