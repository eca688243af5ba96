// Stand-in for ChoiceTech.Halcon.Control: the image window wrapper with its double-click event.
using System;
using System.Windows.Forms;
using HalconDotNet;

namespace ChoiceTech.Halcon.Control
{
    public delegate void clickDouble(object sender, EventArgs e);

    /// <summary>Wraps a HWindowControl (filling it) and reports double clicks on it.</summary>
    public class HWindow_Final : UserControl
    {
        public event clickDouble HDoubleclick;
        public HWindowControl hWindowControl { get; } = new HWindowControl { Dock = DockStyle.Fill, BackColor = System.Drawing.Color.Black };
        public HWindow_Final()
        {
            Controls.Add(hWindowControl);
            hWindowControl.DoubleClick += (s, e) => HDoubleclick?.Invoke(this, e);
        }
    }
}
