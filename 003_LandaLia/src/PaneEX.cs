/*
 * Draws a panel as a white-smoke rounded rectangle on a transparent background. A gray copy of the
 * same shape sits behind it, shifted down and right by the padding, as a shadow. The constructor
 * turns on double buffering and user painting so that OnPaint alone draws the control. OnPaint
 * builds each shape from four quarter arcs that CloseAllFigures joins.
 */
using System.Windows.Forms;
using System.Drawing;

namespace LandaLia
{
    public class PaneEX:Panel
    {
        public PaneEX()
        {
            SetStyle(ControlStyles.DoubleBuffer, true);
            SetStyle(ControlStyles.AllPaintingInWmPaint, true);
            SetStyle(ControlStyles.UserPaint, true);
            SetStyle(ControlStyles.SupportsTransparentBackColor, true);
            this.BackColor = Color.Transparent;
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            Graphics g = e.Graphics;

            g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias;
            using System.Drawing.Drawing2D.GraphicsPath p = new System.Drawing.Drawing2D.GraphicsPath();

            int x = 0;
            int y = 0;

            int cornerRadius = 10;
            int cornerDiameter = 10;

            int padding = 3;

            // w and h are the top-left positions of the right and bottom corner arcs. For a
            // 200-wide panel, w = 200 - 11 - 3 = 186, so the front arcs span 186 to 196 and the
            // shadow arcs span 189 to 199, which keeps both inside the width.
            int w = this.Width - (cornerRadius + 1) - padding;
            int h = this.Height - (cornerDiameter + 1) - padding;
            bool showShadow = true;
            if (showShadow)
            {
                // Shadow bits
                Brush gs = System.Drawing.Brushes.Gray;

                using System.Drawing.Drawing2D.GraphicsPath p1 = new System.Drawing.Drawing2D.GraphicsPath();

                p1.AddArc(x + padding, y + padding, cornerDiameter, cornerDiameter, 180, 90);
                p1.AddArc(w + padding, y + padding, cornerDiameter , cornerDiameter , 270, 90);
                p1.AddArc(w + padding, h + padding, cornerDiameter , cornerDiameter , 360, 90);
                p1.AddArc(x + padding, h + padding, cornerDiameter , cornerDiameter , 90, 90);
                p1.CloseAllFigures(); g.FillPath(gs, p1);
            }

            // The front shape is drawn after the shadow so that it covers all of the shadow except
            // the offset strip.
            p.AddArc(x, y, cornerDiameter, cornerDiameter, 180, 90);
            p.AddArc(w, y, cornerDiameter , cornerDiameter , 270, 90);
            p.AddArc(w, h, cornerDiameter , cornerDiameter , 360, 90);
            p.AddArc(x, h, cornerDiameter , cornerDiameter , 90, 90);
            p.CloseAllFigures();

            g.FillPath(Brushes.WhiteSmoke, p);
        }
    }
}
