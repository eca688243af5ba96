// Stand-in for Garretor.VisionCore: the names of the vision views' overlay layers.
namespace Garretor.VisionCore
{
    public static class Common
    {
        /// <summary>The overlay layer that holds the read-only step points of the program view.</summary>
        public const string OverlayNames_Points = "Points";
    }
}
