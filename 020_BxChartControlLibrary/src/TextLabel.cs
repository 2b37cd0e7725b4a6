/*
 * A text item that can be measured and drawn at any rotation on a Graphics. CalculatePosition
 * returns the axis-aligned box of the rotated text and caches its size in position, whose X and Y
 * are set by DrawLabel. DrawLabel centres the rotated text in that box. A label with empty text
 * counts as invisible whatever its visible flag, so measuring it gives a zero size and drawing it
 * does nothing.
 */
using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.Drawing.Drawing2D;
using System.Windows.Forms;


namespace BxChartControlLibrary
{
    /// <summary>
    /// Summary description for TextLabel.
    /// </summary>
    public class TextLabel
    {
        public string LabelText
        {
            get { return text; }
            set
            {
                // Null is stored as an empty string, which makes the label report itself
                // invisible.
                if (value == null)
                {
                    text = "";
                    return;
                }
                text = string.Copy(value);
            }
        }

        public Font LabelFont
        {
            get
            {
                return textFont;
            }
            set
            {
                // A null font is ignored and the current one is kept.
                if (value != null)
                {
                    textFont = value;
                }
            }
        }

        public bool LabelVisible
        {
            get
            {
                if ((text == null) || (text.Length < 1))
                {
                    return false;
                }
                return visible;
            }
            set
            {
                visible = value;
            }
        }

        public Color LabelColor
        {
            get { return color; }

            set { color = value; }
        }

        public int Rotation
        {
            get { return rotation; }

            set { rotation = value; }
        }

        /// <summary>
        /// Returns the size of the box around the text rotated by rotation degrees, after padding
        /// the measured size by half a pixel. Example: text measuring 100 by 20 gives 20 by 100 at
        /// 90 degrees; at 45 degrees the width is about 71 + 14 = 85. The returned copy keeps the X
        /// and Y from the last DrawLabel call.
        /// </summary>
        public Rectangle CalculatePosition(System.Drawing.Graphics graphics)
        {
            if ((!LabelVisible) || (graphics==null))
            {
                // For an invisible label or a null Graphics, width and height become 0 and X and Y
                // are left unchanged.
                position.Width = 0;
                position.Height = 0;
                return position;
            }

            SizeF size = graphics.MeasureString(LabelText, LabelFont);
            size.Width += 0.5f;
            size.Height += 0.5f;

            double angle = (double)rotation / 180 * Math.PI;

            position.Width = (int)Math.Abs((size.Width * Math.Cos(angle)));
            position.Width += (int)Math.Abs((size.Height * Math.Cos(angle + Math.PI / 2)));
            position.Height = (int)Math.Abs((size.Width * Math.Cos(angle + Math.PI / 2)));
            position.Height += (int)Math.Abs((size.Height * Math.Cos(angle)));

            return position;
        }

        ///<summary>
        ///<para>
        /// Utility method that can be used by container classes to store and deccide
        /// the order in which item regsiterd will be drawn.
        ///</para>
        ///<para>
        /// The user may set it to any value. This class itself DO NOT use it for
        /// any purpose.
        /// </para>
        /// </summary>
        public int Placement
        {
            get
            {
                // An invisible label reports -1 whatever value is stored.
                if (!LabelVisible)
                {
                    return -1;
                }
                return placement;
            }
            set
            {
                placement = value;
            }
        }

        public void DrawLabel(int x, int y, System.Drawing.Graphics graph)
        {
            if (!LabelVisible)
            {
                return;
            }

            if (graph == null)
            {
                return;
            }

            // Refreshes the cached box size so the centre used below matches the current text,
            // font and rotation.
            CalculatePosition(graph);
            SizeF size = graph.MeasureString(LabelText, LabelFont);

            // set position for housekeeping
            position.X = x;
            position.Y = y;

            // The caller's transform is saved and restored, so drawing a label does not disturb
            // the translation the caller has set up.
            System.Drawing.Drawing2D.Matrix Cmatrix = graph.Transform;

            // The origin moves to the box centre and is rotated there, and the text is drawn
            // centred on that origin, so it rotates about its own middle.
            graph.TranslateTransform(x + position.Width / 2, y + position.Height / 2);
            graph.RotateTransform(rotation);

            using (SolidBrush b = new SolidBrush(LabelColor))
                graph.DrawString(LabelText, LabelFont, b,
                    -size.Width / 2, -size.Height / 2);

            graph.ResetTransform();
            graph.Transform = Cmatrix;

        }

        /// <summary>
        /// Sets every display property at once and makes the label visible. A null font is replaced
        /// by a 10-point sans serif, and null text by an empty string.
        /// </summary>
        public void SetLabel(string text, Font font, Color color, int rotation)
        {
            textFont = (font != null ? font : new Font(FontFamily.GenericSansSerif, 10.0F));
            this.text = (text != null ? string.Copy(text) : "");
            this.color = color;
            visible = true;
            this.rotation = rotation;
        }

        public TextLabel()
        {
            textFont = new Font(FontFamily.GenericSansSerif, 10.0F);
            text = "Label";
            color = System.Drawing.Color.Black;
            visible = true;
            rotation = 0;
            position = new Rectangle(0, 0, 0, 0);
            placement = 0;
        }

        public TextLabel(string label_text)
        {
            textFont = new Font(FontFamily.GenericSansSerif, 10.0F);
            text = (label_text != null ? string.Copy(label_text) : "");
            color = System.Drawing.Color.Black;
            visible = true;
            rotation = 0;
            position = new Rectangle(0, 0, 0, 0);
            placement = 0;
        }

        private Font textFont;
        private string text = "";
        private bool visible;
        private Color color;
        private int rotation;
        private Rectangle position;
        private int placement;
    }
}
