/*
 * Placement flags for one PointControl: whether its marker is shown normally or the control has
 * been clamped inside its parent, and on which side of the label the point lies. The Left/Right
 * and Top/Bottom properties keep each pair opposite, while the public fields let SetBounds set
 * them independently, for example all false. The offset methods turn the flags and the label size
 * into the marker's distance from the control's top-left corner.
 */
using System.Windows.Forms;
using System.Drawing;

namespace BxChartControlLibrary
{
    public class PointControlStyle
    {
        bool PCS_Normal;
        public bool PCS_Left;
        public bool PCS_Top;
        public bool PCS_Right;
        public bool PCS_Bottom;

        private PointControl ParentPoint;

        /// <summary>
        /// Outside and Normal are two views of the same field.
        /// </summary>
        public bool Outside
        {
            get { return !PCS_Normal; }
            set { PCS_Normal = !value; }
        }

        public bool Normal
        {
            get { return PCS_Normal; }
            set { PCS_Normal = value; }
        }

        public bool Left
        {
            get { return PCS_Left; }
            set { PCS_Left = value; PCS_Right = !PCS_Left; }
        }

        public bool Right
        {
            get { return PCS_Right; }
            set { PCS_Right = value; PCS_Left = !PCS_Right; }
        }

        public bool Top
        {
            get { return PCS_Top; }
            set { PCS_Top = value; PCS_Bottom = !PCS_Top; }
        }

        public bool Bottom
        {
            get { return PCS_Bottom; }
            set { PCS_Bottom = value; PCS_Top = !PCS_Bottom; }
        }

        public int CalcXoffsett()
        {
            Rectangle pos;
            using (Graphics graph = ParentPoint.CreateGraphics())
            {
                pos = ParentPoint.PointLabel.CalculatePosition(graph);
            }
            // Example with pointSize 14: a label 100 wide gives 100 + 7 + 28 - 7 = 128 when Right
            // is set, and 4 + 7 = 11 otherwise.
            if (Right)
                return pos.Width + 7 + ParentPoint.pointSize * 2 - ParentPoint.pointSize / 2;
            else
                return 4 + ParentPoint.pointSize / 2;
        }

        public int CalcYoffsett()
        {
            Rectangle pos;
            using (Graphics graph = ParentPoint.CreateGraphics())
            {
                pos = ParentPoint.PointLabel.CalculatePosition(graph);
            }
            
            if (Bottom)
                return pos.Height + 7 + ParentPoint.pointSize * 2 - ParentPoint.pointSize / 2;
            else
                return 4 + ParentPoint.pointSize / 2;
        }

        /// <summary>
        /// Starts in normal mode, with the label below and to the right of the point.
        /// </summary>
        public PointControlStyle(PointControl pointControl)
        {
            ParentPoint = pointControl;
            PCS_Normal = true;
            PCS_Left = true;
            PCS_Top = true;
            PCS_Right = false;
            PCS_Bottom = false;
        }

    }
}
