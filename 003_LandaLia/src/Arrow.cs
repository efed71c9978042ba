/*
 * Draws a two-tone control in one of two modes. In the first it is a rectangle split into two
 * gradient halves. In the second it is a triangular arrow pointing up, down, left or right, with
 * each half of the triangle given its own gradient and an outline drawn over both. All drawing
 * happens in OnPaint, which reads the private colour and mode fields. Each public setter stores
 * its value and calls Refresh, so the control repaints at once after any change. IsArrow picks the
 * mode, IsHorisontal matters only in rectangle mode, and ArDir only in arrow mode.
 */
using Microsoft.Win32;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;

namespace LandaLia
{
  public class Arrow : System.Windows.Forms.UserControl
  {
  /// <summary>
  /// The four gradient colours come in two pairs: the UP pair shades the first half (top, left, or
  /// the first triangle half) and the Down pair shades the second half.
  /// </summary>
  private Color gradient_UP_UP;
  private Color gradient_UP_Down;
  private Color gradient_Down_Up;
  private Color gradient_Down_Down;
  private Color arrowColor = Color.Black;
  /// <summary>
  /// Pen colour for the arrow outline; the rectangle mode draws no outline.
  /// </summary>
  private Color borderColor = Color.Black;
  /// <summary>
  /// Read only when isArrow is false: true splits the rectangle into left and right halves, false
  /// into top and bottom halves.
  /// </summary>
  private bool isHorisontal;
  private bool isArrow;
  /// <summary>
  /// Read only when isArrow is true; the default Right is drawn by the final else branch of
  /// OnPaint.
  /// </summary>
  private ArrowDirection arDir = ArrowDirection.Right;


  private System.ComponentModel.IContainer components;

    public Arrow()
        {
          InitializeComponent();
          // A zero margin lets the control sit flush against its neighbours inside a layout
          // container.
          this.Margin = new Padding(0);
        }
    protected override void OnPaint(PaintEventArgs e)
    {
      Graphics g = e.Graphics;
      // HighQuality antialiases the diagonal edges of the arrow polygons.
      g.SmoothingMode = SmoothingMode.HighQuality;
      int yg;
      int xg;
      Brush br;
      Brush br1;
      if (!isArrow)
      {
        if (!isHorisontal)
        {
          // The top half is one row taller than Height / 2, so it overlaps the start of the bottom
          // half; with Height 19, rt covers rows 0 to 9 and rd starts at row 9, leaving no gap
          // from the integer division.
          Rectangle rt = new Rectangle(0, 0, this.Width, this.Height / 2 + 1);
          Rectangle rd = new Rectangle(0, this.Height / 2, this.Width, this.Height);
          // A four-pixel band centred on the seam is painted over in gradient_Down_Up, the bottom
          // half's starting colour; for Height 19 it covers rows 7 to 10.
          Rectangle rc = new Rectangle(0, this.Height / 2 - 2, this.Width, 4);
          Brush br2 = new LinearGradientBrush(rt, gradient_UP_UP, gradient_UP_Down, LinearGradientMode.Vertical);
          Brush br3 = new LinearGradientBrush(rt, gradient_Down_Up, gradient_Down_Down, LinearGradientMode.Vertical);
          g.FillRectangle(br2, rt);
          g.FillRectangle(br3, rd);
          using (SolidBrush brush = new SolidBrush(gradient_Down_Up)) g.FillRectangle(brush, rc);
          // These brushes are created without using, so they are disposed explicitly once both
          // fills are done.
          br3.Dispose();
          br2.Dispose();
        }
        else //horisontal
        {
          // Width / 2 splits at the middle column; for Width 21 the left half is 10 pixels wide
          // and the right half begins at column 10.
          Rectangle rl = new Rectangle(0, 0, this.Width / 2, this.Height);
          Rectangle rr = new Rectangle(this.Width / 2, 0, this.Width, this.Height);
          Brush br2 = new LinearGradientBrush(rl, gradient_UP_UP, gradient_UP_Down, LinearGradientMode.Horizontal);
          Brush br3 = new LinearGradientBrush(rl, gradient_Down_Up, gradient_Down_Down, LinearGradientMode.Horizontal);
          g.FillRectangle(br2, rl);
          g.FillRectangle(br3, rr);
          br3.Dispose();
          br2.Dispose();
        }
      }
      else //Arrow
      {
        // These are the last pixel indices, so vertices on the far edges stay inside the control;
        // for a 20 by 10 control xg is 19 and yg is 9.
        yg = this.Height - 1;
        xg = this.Width - 1;
        Point[] pg = new Point[3];
        Point[] pg1 = new Point[3];
        Point[] pg2 = new Point[3];

        // Each direction builds three triangles: pg is the whole arrow outline, and pg1 and pg2
        // split it along the line from the tip to the middle of the base, so each half gets its
        // own gradient.
        if (arDir == ArrowDirection.Up)
        {
          // Up and Down arrows use Horizontal gradients, so the colour changes across the arrow's
          // width, with the left half on the UP pair and the right half on the Down pair.
          br = new LinearGradientBrush(new Rectangle(0, 0, this.Width / 2, this.Height), gradient_UP_UP, gradient_UP_Down, LinearGradientMode.Horizontal);
          br1 = new LinearGradientBrush(new Rectangle(0, this.Height / 2, this.Width / 2, this.Height / 2), gradient_Down_Up, gradient_Down_Down, LinearGradientMode.Horizontal);
          // With xg 19 and yg 9 the tip is at (9, 0) and the base runs from (0, 9) to (19, 9); pg1
          // and pg2 meet along the vertical line x = 9.
          pg[0] = new Point(0, yg);
          pg[1] = new Point(xg / 2, 0);
          pg[2] = new Point(xg, yg);
          pg1[0] = new Point(0, yg);
          pg1[1] = new Point(xg / 2, 0);
          pg1[2] = new Point(xg / 2, yg);
          pg2[0] = new Point(xg / 2, 0);
          pg2[1] = new Point(xg / 2, yg);
          pg2[2] = new Point(xg, yg);
          // The halves are filled before the outline, so the border stays on top.
          g.FillPolygon(br, pg1);
          g.FillPolygon(br1, pg2);
          using (Pen pen = new Pen(borderColor)) g.DrawPolygon(pen, pg);
          br1.Dispose();
          br.Dispose();
        }
        else if (arDir == ArrowDirection.Down)
        {
          Brush br2 = new LinearGradientBrush(new Rectangle(0, 0, this.Width / 2, this.Height), gradient_UP_UP, gradient_UP_Down, LinearGradientMode.Horizontal);
          Brush br3 = new LinearGradientBrush(new Rectangle(0, this.Height / 2, this.Width / 2, this.Height / 2), gradient_Down_Up, gradient_Down_Down, LinearGradientMode.Horizontal);
          // Down mirrors Up vertically: the base lies along row 0 and the tip sits at (xg / 2,
          // yg).
          pg[0] = new Point(0, 0);
          pg[1] = new Point(xg / 2, yg);
          pg[2] = new Point(xg, 0);
          pg1[0] = new Point(0, 0);
          pg1[1] = new Point(xg / 2, 0);
          pg1[2] = new Point(xg / 2, yg);
          pg2[0] = new Point(xg / 2, 0);
          pg2[1] = new Point(xg, 0);
          pg2[2] = new Point(xg / 2, yg);
          g.FillPolygon(br2, pg1);
          g.FillPolygon(br3, pg2);
          using (Pen pen = new Pen(borderColor)) g.DrawPolygon(pen, pg);
          br3.Dispose();
          br2.Dispose();
        }
        else if (arDir == ArrowDirection.Left)
        {
          // Left and Right arrows use Vertical gradients, so the UP pair shades the upper half and
          // the Down pair the lower half.
          br = new LinearGradientBrush(new Rectangle(0, 0, this.Width / 2, this.Height), gradient_UP_UP, gradient_UP_Down, LinearGradientMode.Vertical);
          br1 = new LinearGradientBrush(new Rectangle(0, this.Height / 2, this.Width / 2, this.Height / 2), gradient_Down_Up, gradient_Down_Down, LinearGradientMode.Vertical);

          // The tip is at the middle of the left edge and the base is the right edge; both halves
          // share the horizontal line y = yg / 2.
          pg[0] = new Point(0, yg / 2);
          pg[1] = new Point(xg, 0);
          pg[2] = new Point(xg, yg);

          pg1[0] = new Point(0, yg / 2);
          pg1[1] = new Point(xg, 0);
          pg1[2] = new Point(xg, yg / 2);

          pg2[0] = new Point(0, yg / 2);
          pg2[1] = new Point(xg, yg / 2);
          pg2[2] = new Point(xg, yg);
          g.FillPolygon(br, pg1);
          g.FillPolygon(br1, pg2);
          using (Pen pen = new Pen(borderColor)) g.DrawPolygon(pen, pg);
          br1.Dispose();
          br.Dispose();
        }
        else
        {
          // Any direction other than Up, Down or Left, including the default Right, gets a tip at
          // the middle of the right edge and a base along the left edge.
          br = new LinearGradientBrush(new Rectangle(0, 0, this.Width / 2, this.Height), gradient_UP_UP, gradient_UP_Down, LinearGradientMode.Vertical);
          br1 = new LinearGradientBrush(new Rectangle(0, this.Height / 2, this.Width / 2, this.Height / 2), gradient_Down_Up, gradient_Down_Down, LinearGradientMode.Vertical);

          pg[0] = new Point(0, 0);
          pg[1] = new Point(xg, yg / 2);
          pg[2] = new Point(0, yg);

          pg1[0] = new Point(0, 0);
          pg1[1] = new Point(0, yg / 2);
          pg1[2] = new Point(xg, yg / 2);

          pg2[0] = new Point(0, yg);
          pg2[1] = new Point(xg, yg / 2);
          pg2[2] = new Point(0, yg / 2);
          g.FillPolygon(br, pg1);
          g.FillPolygon(br1, pg2);
          using (Pen pen = new Pen(borderColor)) g.DrawPolygon(pen, pg);
          br1.Dispose();
          br.Dispose();
        }
      }
      // Calling the base last raises the Paint event after the halves or arrow are drawn, so
      // handlers attached to Paint draw on top.
      base.OnPaint(e);
    }

        /// <summary>
        /// Every colour and mode setter calls Refresh, which invalidates and repaints at once, so
        /// setting several properties in a row repaints once per property.
        /// </summary>
        public Color Gradient_Down_Down
        {
        get{return gradient_Down_Down;}
          set{gradient_Down_Down = value; this.Refresh();}
        }
        public Color Gradient_UP_UP
        {
          get{return gradient_UP_UP;}
          set{gradient_UP_UP = value; this.Refresh();}
        }
        public Color Gradient_UP_Down
        {
          get{return gradient_UP_Down;}
          set{gradient_UP_Down = value; this.Refresh();}
        }
        public Color Gradient_Down_Up
        {
          get{return gradient_Down_Up;}
          set{gradient_Down_Up = value; this.Refresh();}
    }
      public Color ArrowColor
        {
          get{return arrowColor;}
          set{arrowColor = value; this.Refresh();}
        }
        public bool IsArrow
        {
          get{return isArrow;}
          set{isArrow = value; this.Refresh();}
        }
        public bool IsHorisontal
        {
          get{return isHorisontal;}
          set{isHorisontal = value; this.Refresh();}
        }

        public ArrowDirection ArDir
        {
          get{return arDir;}
          set{arDir = value; this.Refresh();}
    }
      /// <summary>
      /// Releases the components container when disposing is true; base.Dispose then tears down the
      /// control itself.
      /// </summary>
      protected override void Dispose( bool disposing )
          {
              if( disposing )
              {
                  if(components != null)
                  {
                      components.Dispose();
                  }
              }
              base.Dispose( disposing );
          }

          #region Designer
          /// <summary>
          /// Sets font-based autoscaling and the 234 by 19 starting size between SuspendLayout and
          /// ResumeLayout.
          /// </summary>
          private void InitializeComponent()
          {
              this.SuspendLayout();
              this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
              this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
              this.Name = "Arrow";
              this.Size = new System.Drawing.Size(234, 19);
              this.ResumeLayout(false);

          }
          #endregion
    }
}
