/*
 * A Panel that paints its own surface as two gradient bands, one over the top GradientShare of the
 * height and one below it. Both bands fill an outline whose corners are cut off diagonally by
 * CornerFeather pixels, and that outline is then stroked in BorderColor. OnPaint calls the three
 * point builders with Width - 1 and Height - 1, and they share the same corner geometry. When
 * IsLightning is set, mouse enter and leave start a 70 ms timer that lays translucent white over
 * the panel to brighten it and then steps it back down. Property setters only store values, and
 * the next paint uses them.
 */
using System;
using System.Windows.Forms;
using System.Drawing.Drawing2D;
using System.Drawing;

namespace LandaLia
{
    public class kPanel : System.Windows.Forms.Panel
    {
        #region CONST_VAR

        /// <summary>
        /// With these defaults the upper band's end color equals the lower band's start color, so
        /// the two bands meet without a visible step.
        /// </summary>
        Color _GradientUpperColorStart = Color.FromArgb(225, 234, 245);
        Color _GradientUpperColorEnd = Color.FromArgb(208, 222, 240);
        LinearGradientMode _GradientUpperAppearence = LinearGradientMode.Vertical;

        Color _GradientLowerColorStart = Color.FromArgb(208, 222, 240);
        Color _GradientLowerColorEnd = Color.FromArgb(221, 239, 250);
        LinearGradientMode _GradientLowerAppearence = LinearGradientMode.Vertical;

        /// <summary>
        /// Fraction of the height covered by the upper band; 0.2 on a 100-pixel panel puts the seam
        /// at y = 20.
        /// </summary>
        float _GradientShare = 0.2F;
        /// <summary>
        /// Pixels cut off each corner; below 4 the builders drop the corner midpoints from every
        /// outline.
        /// </summary>
        int _CornerFeather = 5;

        Color _BorderColor = Color.FromArgb(141, 178, 227);

        /// <summary>
        /// When true, the border leaves a gap in its top edge between the x positions _ButtonLeft
        /// and _ButtonRight.
        /// </summary>
        bool _ShowButton = false;
        float _ButtonLeft = 10;
        float _ButtonRight = 20;

        #endregion 

        int id;

        private System.Windows.Forms.Timer timer1;
        bool isLightning = false;
        
        private System.ComponentModel.IContainer components;
        GraphicsState graphicsState; 

        public kPanel()
        {
            // With DoubleBuffer, AllPaintingInWmPaint and UserPaint, OnPaint draws the whole
            // surface into an off-screen buffer that is shown in one step.
            this.SetStyle(ControlStyles.DoubleBuffer, true);
            this.SetStyle(ControlStyles.AllPaintingInWmPaint, true);
            this.SetStyle(ControlStyles.UserPaint, true);
            this.SetStyle(ControlStyles.SupportsTransparentBackColor, true);

            InitializeComponent();

            // Turns the button off when its gap would reach into a cut corner: with CornerFeather
            // 5, ButtonLeft must be at least 5 and ButtonRight at most Width - 6. This runs only
            // here, against the Width at construction, and not in the property setters.
            if ((_ButtonLeft < _CornerFeather) || (_ButtonRight > (Width - 1 - _CornerFeather)))
            {
                _ShowButton = false;
            }

            // Keeps a GraphicsState saved from a short-lived Graphics; timer1_Tick passes it to
            // Restore during the fade-out.
            using (Graphics gr = this.CreateGraphics()) graphicsState = gr.Save(); 
        }


        protected override void OnPaint(PaintEventArgs e)
        {
            // The upper band covers the top _GradientShare of the height. With Height 100 and
            // share 0.2 it spans y from 0 to 20. Its brush is at least one pixel high, since a
            // brush on an empty rectangle throws.
            using LinearGradientBrush GradientUpper = new LinearGradientBrush(new RectangleF(0f, 0f, Width, Math.Max(1f, _GradientShare * Height)),
                _GradientUpperColorStart, _GradientUpperColorEnd, _GradientUpperAppearence);
            
            using LinearGradientBrush GradientLower = new LinearGradientBrush(new RectangleF(0f, (_GradientShare * Height) - 1, Width,
                (1f - _GradientShare) * Height + 1), _GradientLowerColorStart, _GradientLowerColorEnd, _GradientLowerAppearence);

            // The lower brush starts one pixel above the seam and is one pixel taller, so with
            // Height 100 and share 0.2 it spans y 19 to 100. Both polygons use Width - 1 and
            // Height - 1 so the right and bottom edges land on the last visible pixel.
            e.Graphics.FillPolygon(GradientUpper, pointsGradientUpper(Width - 1, Height - 1));
            e.Graphics.FillPolygon(GradientLower, pointsGradientLower(Width - 1, Height - 1));

            // DrawLines leaves the path open between its last point (ButtonRight, 0) and its first
            // point (ButtonLeft, 0), which forms the button gap. DrawPolygon closes the shape.
            // With the defaults, the top edge runs from x 5 to 10 and from 20 to Width - 6.
            if (_ShowButton)
            {
                using (Pen pen = new Pen(_BorderColor)) e.Graphics.DrawLines(pen, pointsBorder(Width - 1, Height - 1, _ShowButton, _ButtonLeft, _ButtonRight));
            }
            else
            {
                using (Pen pen = new Pen(_BorderColor)) e.Graphics.DrawPolygon(pen, pointsBorder(Width - 1, Height - 1, _ShowButton, _ButtonLeft, _ButtonRight));
            }
        }


        /// <summary>
        /// Traces down the left edge from the cut corner to the seam, across, up the right edge,
        /// around the top-right cut, along the top and into the top-left cut. The square corners at
        /// the seam let it meet the lower band. The array holds 6 fixed points plus 2 corner
        /// midpoints when CornerFeather is at least 4.
        /// </summary>
        public PointF[] pointsGradientUpper(int aWidth, int aHeight)
        {
            // i gives me the index within the array, don't fill out values in the wrong order
            int i = 0;

            // used to work out if some of the optional points are required
            bool FourCornerPoints = true;
            if (_CornerFeather < 4)
                FourCornerPoints = false;

            // offset of actual feather value
            int FeatherHalf = _CornerFeather / 2;
            PointF[] points;

            if (FourCornerPoints)
            {
                points = new PointF[8];
            }
            else
            {
                points = new PointF[6];
            }

            points[i] = new PointF(0, _CornerFeather); i++;
            points[i] = new PointF(0, _GradientShare * aHeight); i++;
            points[i] = new PointF(aWidth, _GradientShare * aHeight); i++;
            points[i] = new PointF(aWidth, _CornerFeather); i++;
            // With CornerFeather 5, FeatherHalf is 2 by integer division, so this midpoint is
            // (aWidth - 2, 2), slightly outside the straight cut, which rounds the corner a
            // little.
            if (FourCornerPoints) { points[i] = new PointF(aWidth - (FeatherHalf), FeatherHalf); i++; }
            points[i] = new PointF(aWidth - _CornerFeather, 0); i++;
            points[i] = new PointF(_CornerFeather, 0); i++;
            if (FourCornerPoints) { points[i] = new PointF(FeatherHalf, FeatherHalf); }

            return points;
        }

        /// <summary>
        /// Runs from the seam down the left edge, around both bottom cuts and back up the right
        /// edge to the seam; the top corners stay square. It uses the same 6 or 8 points as the
        /// upper band.
        /// </summary>
        public PointF[] pointsGradientLower(int aWidth, int aHeight)
        {
            // i gives me the index within the array, don't fill out values in the wrong order
            int i = 0;

            // used to work out if some of the optional points are required
            bool FourCornerPoints = true;
            if (_CornerFeather < 4)
                FourCornerPoints = false;

            // offset of actual feather value
            int FeatherHalf = _CornerFeather / 2;
            PointF[] points;

            if (FourCornerPoints)
            {
                points = new PointF[8];
            }
            else
            {
                points = new PointF[6];
            }

            points[i] = new PointF(0, _GradientShare * aHeight); i++;
            points[i] = new PointF(0, aHeight - _CornerFeather); i++;
            if (FourCornerPoints) { points[i] = new PointF(FeatherHalf, aHeight - FeatherHalf); i++; }
            points[i] = new PointF(_CornerFeather, aHeight); i++;
            points[i] = new PointF(aWidth - _CornerFeather, aHeight); i++;
            if (FourCornerPoints) { points[i] = new PointF(aWidth - FeatherHalf, aHeight - FeatherHalf); i++; }
            points[i] = new PointF(aWidth, aHeight - _CornerFeather); i++;
            points[i] = new PointF(aWidth, _GradientShare * aHeight); i++;

            return points;
        }

        /// <summary>
        /// Traces the whole outline, going left along the top from the top-right cut, down the left
        /// side, across the bottom and up the right side. With showButton the path starts at
        /// (buttonLeft, 0) and ends at (buttonRight, 0), adding 2 points. The corners add 4 more,
        /// so the length is 8, 10, 12 or 14.
        /// </summary>
        public PointF[] pointsBorder(int aWidth, int aHeight, bool showButton, float buttonLeft, float buttonRight)
        {
            // i gives me the index within the array, don't fill out values in the wrong order
            int i = 0;

            // used to work out if some of the optional points are required
            bool FourCornerPoints = true;
            if (_CornerFeather < 4)
                FourCornerPoints = false;

            // offset of actual feather value
            int FeatherHalf = _CornerFeather / 2;
            PointF[] points;

            if (FourCornerPoints)
            {
                if (showButton)
                {
                    points = new PointF[14];
                }
                else
                {
                    points = new PointF[12];
                }
            }
            else
            {
                if (showButton)
                {
                    points = new PointF[10];
                }
                else
                {
                    points = new PointF[8];
                }
            }

            if (showButton)
            {
                points[i] = new PointF(buttonLeft, 0); i++;
            }

            points[i] = new PointF(_CornerFeather, 0); i++;
            if (FourCornerPoints) { points[i] = new PointF(FeatherHalf, FeatherHalf); i++; }
            points[i] = new PointF(0, _CornerFeather); i++;
            points[i] = new PointF(0, aHeight - _CornerFeather); i++;
            if (FourCornerPoints) { points[i] = new PointF(FeatherHalf, aHeight - FeatherHalf); i++; }
            points[i] = new PointF(_CornerFeather, aHeight); i++;
            points[i] = new PointF(aWidth - _CornerFeather, aHeight); i++;
            if (FourCornerPoints) { points[i] = new PointF(aWidth - FeatherHalf, aHeight - FeatherHalf); i++; }
            points[i] = new PointF(aWidth, aHeight - _CornerFeather); i++;
            points[i] = new PointF(aWidth, _CornerFeather); i++;
            if (FourCornerPoints) { points[i] = new PointF(aWidth - FeatherHalf, FeatherHalf); i++; }
            points[i] = new PointF(aWidth - _CornerFeather, 0); i++;
            if (showButton)
            {
                points[i] = new PointF(buttonRight, 0); i++;
            }

            return points;
        }

   
        #region DEFAULT_PROPERTIES

        #region BACKGROUND-COLORS_AND_APPEARENCE

        /// <summary>
        /// The DefaultValue strings match the field initialisers, so the designer treats unchanged
        /// values as defaults and does not serialise them.
        /// </summary>
        [System.ComponentModel.DefaultValue(typeof(Color), "225, 234, 245")]
        [System.ComponentModel.Category("briderex"), System.ComponentModel.Description("briderex specific attributes")]
        public Color GradientUpperColorStart
        {
            get { return _GradientUpperColorStart; }
            set { _GradientUpperColorStart = value; }
        }

        [System.ComponentModel.DefaultValue(typeof(Color), "208, 222, 240")]
        [System.ComponentModel.Category("briderex")]
        public Color GradientUpperColorEnd
        {
            get { return _GradientUpperColorEnd; }
            set { _GradientUpperColorEnd = value; }
        }

        [System.ComponentModel.DefaultValue(LinearGradientMode.Vertical)]
        [System.ComponentModel.Category("briderex")]
        public LinearGradientMode GradientUpperAppearence
        {
            get { return _GradientUpperAppearence; }
            set { _GradientUpperAppearence = value; }
        }

        [System.ComponentModel.DefaultValue(typeof(Color), "208, 222, 240")]
        [System.ComponentModel.Category("briderex")]
        public Color GradientLowerColorStart
        {
            get { return _GradientLowerColorStart; }
            set { _GradientLowerColorStart = value; }
        }

        [System.ComponentModel.DefaultValue(typeof(Color), "221, 239, 250")]
        [System.ComponentModel.Category("briderex")]
        public Color GradientLowerColorEnd
        {
            get { return _GradientLowerColorEnd; }
            set { _GradientLowerColorEnd = value; }
        }

        [System.ComponentModel.DefaultValue(LinearGradientMode.Vertical)]
        [System.ComponentModel.Category("briderex")]
        public LinearGradientMode GradientLowerAppearence
        {
            get { return _GradientLowerAppearence; }
            set { _GradientLowerAppearence = value; }
        }

        [System.ComponentModel.DefaultValue(0.2F)]
        [System.ComponentModel.Category("briderex")]
        public float GradientShare
        {
            get { return _GradientShare; }
            set { _GradientShare = value; }
        }

        #endregion

        #region FRAME_APPEARENCE

        [System.ComponentModel.DefaultValue(5)]
        [System.ComponentModel.Category("briderex")]
        public int CornerFeather
        {
            get { return _CornerFeather; }
            set { _CornerFeather = value; }
        }

        [System.ComponentModel.DefaultValue(typeof(Color), "141, 178, 227")]
        [System.ComponentModel.Category("briderex")]
        public Color BorderColor
        {
            get { return _BorderColor; }
            set { _BorderColor = value; }
        }

        [System.ComponentModel.DefaultValue(false)]
        [System.ComponentModel.Category("briderex")]
        public bool ShowButton
        {
            get { return _ShowButton; }
            set { _ShowButton = value; }
        }

        [System.ComponentModel.DefaultValue(10)]
        [System.ComponentModel.Category("briderex")]
        public float ButtonLeft
        {
            get { return _ButtonLeft; }
            set { _ButtonLeft = value; }
        }

        [System.ComponentModel.DefaultValue(20)]
        [System.ComponentModel.Category("briderex")]
        public float ButtonRight
        {
            get { return _ButtonRight; }
            set { _ButtonRight = value; }
        }
        #endregion

        #endregion 


        /// <summary>
        /// Only stored; nothing in this class reads it.
        /// </summary>
        public int ID
        {
            get { return id; }
            set { id = value; }
        }

        private void kPanel_MouseEnter(object sender, EventArgs e)
        {
            // Each entry restarts the fade-in from alpha 10.
            if (IsLightning)
            {
                mouseHover = true;
                timer1.Start();
                lightWith = 10; 
            }
        }

        private void kPanel_MouseLeave(object sender, EventArgs e)
        {
            if (IsLightning)
            {
                mouseHover = false;
                timer1.Start(); 
            }
        }


        /// <summary>
        /// Draws straight onto the screen rather than through OnPaint. While hovering, overlays of
        /// alpha 10, 20 and 30 stack over three ticks, and the timer stops once lightWith passes
        /// 30, leaving it at 40. After leaving, each tick lowers lightWith by 10 and clears older
        /// overlays through Refresh. It then draws one overlay at alpha 30, 20 and 10, after which
        /// lightWith stays at 10 and ticks draw nothing.
        /// </summary>
        private void timer1_Tick(object sender, EventArgs e)
        {
            using Graphics gr = this.CreateGraphics(); 
            if (mouseHover)
            {
                using SolidBrush backgroundLight = new SolidBrush(Color.FromArgb(lightWith, 255, 255, 255));
                gr.FillRectangle(backgroundLight, gr.ClipBounds); 
                lightWith += 10;

                if (lightWith > 30)
                    timer1.Stop();
            }
            else
            {
                if (lightWith >= 20)
                {
                    lightWith -= 10;
                    gr.Restore(graphicsState);
                    this.Refresh();
                    
                    using SolidBrush backgroundLight = new SolidBrush(Color.FromArgb(lightWith, 255, 255, 255));
                    gr.FillRectangle(backgroundLight, gr.ClipBounds);
                }
            }
        }

        bool mouseHover = false;
        /// <summary>
        /// Alpha of the white overlay, stepped by 10.
        /// </summary>
        int lightWith = 10; 

        public bool IsLightning
        {
            get { return isLightning; }
            set { isLightning = value;}
        }

        private void kPanel_Resize(object sender, EventArgs e)
        {
            // The gradient bounds and outline points come from Width and Height, so the whole
            // surface is repainted at the new size.
            this.Refresh(); 
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                // components owns timer1, so this also disposes the timer.
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Creates timer1 at a 70 ms interval under components and hooks the tick, mouse enter,
        /// mouse leave and resize handlers.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.timer1 = new System.Windows.Forms.Timer(this.components);
            this.SuspendLayout();
            // 
            // timer1
            // 
            this.timer1.Interval = 70;
            this.timer1.Tick += new System.EventHandler(this.timer1_Tick);
            // 
            // kPanel
            // 
            this.MouseLeave += new System.EventHandler(this.kPanel_MouseLeave);
            this.Resize += new System.EventHandler(this.kPanel_Resize);
            this.MouseEnter += new System.EventHandler(this.kPanel_MouseEnter);
            this.ResumeLayout(false);

        }
    }
}
