// Stand-in for QuintinAvision: the single-camera image pane. A plain panel holding the image window and
// the camera number label; it shows no live image.
using System.Drawing;
using System.Windows.Forms;
using ChoiceTech.Halcon.Control;

namespace QuintinAvision
{
    public enum IsVision { No, NewCamera }
    public enum Apply { No, Yes }

    public class C_NdividualImage : UserControl
    {
        readonly Label title = new Label { Dock = DockStyle.Top, Height = 18, ForeColor = Color.White, BackColor = Color.DimGray };
        double textStr = 1;
        public HWindow_Final hWindow_Final1 { get; } = new HWindow_Final { Dock = DockStyle.Fill };
        public C_NdividualImage()
        {
            Controls.Add(hWindow_Final1);
            Controls.Add(title);
            title.Text = "CAM 1";
        }
        /// <summary>The camera number shown (1-based).</summary>
        public double TextStr { get => textStr; set { textStr = value; title.Text = "CAM " + value; } }
        public int DefaultText { get; set; } = 1;
        public IsVision ControlVision { get; set; }
        public Apply IsApply { get; set; }
    }
}
