/*
 * Declares the library's shared enums, structs and delegate types. AxisType chooses which range
 * GetAxisMinMaxValues merges: Y for Left and Right, X for Top and Bottom.
 */
using System.Windows.Forms;

namespace BxChartControlLibrary
{
    public delegate void AxisMouseClick(object sender);

    public enum AxisType { Left, Right, Top, Bottom };

    public struct AxisUserSettings
    {
        public bool GridsVisible;
        public bool Visible;
        public bool LabelVisible;
        public double Min;
        public double Max;
    }

    public delegate void LabelTextChanged(object sender, string newText);

    public enum Legend_Type { Left, Right, Top, Bottom, Float, /* Read by QualeRia (013) */ LegendBoth };

    /// <summary>
    /// GetAxisMinMaxValues returns 0 for both bounds when no visible series feeds the axis.
    /// </summary>
    public struct MinMaxValues
    {
        public double Min;
        public double Max;
    }

    public delegate void MouseClickOfPoint(object sender, MousePointClickEventArgs e);
    public delegate void MouseTopOfPoint(object sender, MouseTopOfPointEventArgs e);
}
