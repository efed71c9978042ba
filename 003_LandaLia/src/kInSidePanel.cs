/*
 * Paints a panel with a border whose corners are cut by CornerFeather, a filled strip of TextSize
 * pixels along the bottom that carries centered PanelText, and an optional 14-pixel anchor button
 * in the bottom-right corner. All shapes are point arrays rebuilt from the current size on every
 * paint, and Resize, mouse enter and mouse leave each force a repaint. While the mouse is over the
 * panel, the inner border is drawn as a closed outline; otherwise only its left and top edges are
 * drawn. A click on the anchor button is passed on through the AnchorClick event, with the button
 * as sender.
 */
using System;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using System.Drawing;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Runtime.CompilerServices;

namespace LandaLia
{
    public class kInsidePanel : Panel
    {
        #region Declarations

        private System.ComponentModel.IContainer components;
        /// <summary>
        /// The hover flag is set by MouseEnter and cleared by MouseLeave, and OnPaint picks the
        /// border style from it.
        /// </summary>
        private bool MouseOver;
        /// <summary>
        /// The corner cut in pixels; below 4 the outlines have no bevel points.
        /// </summary>
        private int _CornerFeather = 2;
        private Color _BorderColor = Color.FromArgb(141, 178, 227);
        private Color _InnerBorderColor = Color.White;
        /// <summary>
        /// The height of the bottom text strip, also used to place the text.
        /// </summary>
        private int _TextSize = 16;
        private Color _TextPanelBackColor = Color.FromArgb(193, 217, 241);
        private string _Text = "";
        /// <summary>
        /// Read only in OnPaint, which sets the anchor button's Visible from it.
        /// </summary>
        private bool _ShowAnchor = false;
        /// <summary>
        /// A child kButton created in the constructor and positioned on each paint.
        /// </summary>
        private kButton kButtonAnchor;
        #endregion

        public kInsidePanel()
        {
            /// DoubleBuffer + AllPaintingInWmPaint - removes all flickering, applies to all derived controls

            SetStyle(ControlStyles.DoubleBuffer, true);
            SetStyle(ControlStyles.AllPaintingInWmPaint, true);

            /// UserPaint - The control paints itself rather than the operating system doing so.

            SetStyle(ControlStyles.UserPaint, true);

            /// SupportsTransparentBackColor - required for a transparent BackColor to work

            SetStyle(ControlStyles.SupportsTransparentBackColor, true);
            // InitializeComponent hooks the mouse and resize handlers before the anchor button is
            // added.
            InitializeComponent();

            kButtonAnchor = new kButton();
            kButtonAnchor.IsAnchor = true;
            kButtonAnchor.CornerFeather = 1;
            // The button is 14 pixels square. OnPaint places it 16 pixels in from the right and
            // bottom edges, which leaves a 2-pixel margin.
            kButtonAnchor.Size = new Size(14, 14);
            kButtonAnchor.Click += new EventHandler(kButtonAnchor_Click);
            Controls.Add(kButtonAnchor);
        }

        protected override void Dispose(Boolean disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Component Designer generated code

        /// <summary>
        /// Resize is hooked because the outlines depend on Width and Height and must be redrawn.
        /// </summary>
        private void InitializeComponent()
        {
            SuspendLayout();
            // 
            // kInsidePanel
            // 
            MouseLeave += new EventHandler(kInsidePanel_MouseLeave);
            Resize += new EventHandler(kInsidePanel_Resize);
            MouseEnter += new EventHandler(kInsidePanel_MouseEnter);
            ResumeLayout(false);
        }

        #endregion

        #region Properties

        /// <summary>
        /// Corner Feather - Distance of the bevel at the corners of the panel
        /// </summary>

        [DefaultValue(2)]
        [Description("briderex specific attributes"),
         Category("briderex")]
        public int CornerFeather
        {
            get
            {
                return _CornerFeather;
            }
            set
            {
                // Refresh repaints at once so the new corner cut shows; values under 4 switch the
                // bevel points off.
                _CornerFeather = value;
                Refresh();
            }
        }

        [Category("briderex"),
        DefaultValue(16)]
        public int TextSize
        {
            get { return _TextSize; }
            set
            {
                // Changes the strip height and the text's Y together.
                _TextSize = value;
                Refresh();
            }
        }
        [DefaultValue(typeof(System.Drawing.Color), "141, 178, 227"),
         Category("briderex")]
        public Color BorderColor
        {
            get { return _BorderColor; }
            set
            {
                // No repaint is requested here or in InnerBorderColor and TextPanelBackColor, so
                // the new color appears at the next paint.
                _BorderColor = value;
            }
        }

        [DefaultValue(typeof(System.Drawing.Color), "White"),
          Category("briderex")]
        public Color InnerBorderColor
        {
            get { return _InnerBorderColor; }
            set
            {
                _InnerBorderColor = value;
            }
        }

        [DefaultValue(typeof(System.Drawing.Color), "193, 217, 241"),
         Category("briderex")]
        public Color TextPanelBackColor
        {
            get { return _TextPanelBackColor; }
            set
            {
                _TextPanelBackColor = value;
            }
        }

        [Category("briderex"),
        DefaultValue("")]
        public string PanelText
        {
            get { return _Text; }
            set
            {
                _Text = value;
                Refresh();
            }
        }

        [DefaultValue(false),
        Category("briderex")]
        public bool ShowAnchor
        {
            get { return _ShowAnchor; }
            set
            {
                // Refresh is needed because the button's visibility and position are applied only
                // inside OnPaint.
                _ShowAnchor = value;
                Refresh();
            }
        }

        #endregion

        #region Events

        /// <summary>
        /// The backing delegate, which is null while nothing is subscribed.
        /// </summary>
        private EventHandler _AnchorClick;

        public event EventHandler AnchorClick
        {
            // Synchronized makes add and remove lock on this instance, so concurrent subscriptions
            // do not lose handlers.
            [MethodImpl(MethodImplOptions.Synchronized)]
            add { _AnchorClick += value; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove { _AnchorClick -= value; }
        }

        /// <summary>
        /// The draw order matters: the strip fill goes first so the text and borders are painted
        /// over it. Each shape is computed from Width - 1 and Height - 1, so the right and bottom
        /// edges fall on the last pixel inside the control.
        /// </summary>
        protected override void OnPaint(PaintEventArgs e)
        {
            //fill the textPanel

            using (SolidBrush brush = new SolidBrush(_TextPanelBackColor)) e.Graphics.FillPolygon(brush, pointsTextBox(this.Width - 1, this.Height - 1));

            //Make the Text

            using (SolidBrush brush = new SolidBrush(this.ForeColor)) e.Graphics.DrawString(_Text, this.Font, brush, textLocation(e.Graphics.MeasureString(_Text, this.Font)));

            // Hovering draws the inner outline as a closed polygon one pixel inside the outer one;
            // otherwise only an open line along the left and top is drawn in InnerBorderColor.
            if (MouseOver)
            {
                using (Pen pen = new Pen(_InnerBorderColor)) e.Graphics.DrawPolygon(pen, pointsBorder(this.Width - 1, this.Height - 1, 1));
                using (Pen pen = new Pen(_BorderColor)) e.Graphics.DrawPolygon(pen, pointsBorder(this.Width - 1, this.Height - 1, 0));
            }
            else
            {
                using (Pen pen = new Pen(_InnerBorderColor)) e.Graphics.DrawLines(pen, pointsInnerBorder(this.Width - 1, this.Height - 1));
                using (Pen pen = new Pen(_BorderColor)) e.Graphics.DrawPolygon(pen, pointsBorder(this.Width - 1, this.Height - 1, 0));
            }

            if (_ShowAnchor)
            {
                kButtonAnchor.Visible = true;
                // For a 100 by 60 panel the button goes to (84, 44).
                kButtonAnchor.Location = new Point(this.Width - 16, this.Height - 16);
            }
            else
            {
                kButtonAnchor.Visible = false;

            }
        }

        private void kInsidePanel_Resize(object sender, EventArgs e)
        {
            // Repaints immediately because every outline depends on the current size.
            Refresh();
        }

        void kButtonAnchor_Click(object sender, EventArgs e)
        {
            // With no AnchorClick subscriber the delegate is null and nothing is called.
            if (_AnchorClick != null) _AnchorClick(sender, e);
        }

        /// <summary>
        /// Centers the measured string horizontally and puts its top at the top of the text strip.
        /// Width 101 and a string 40 wide give X 30; Height 100 with TextSize 16 gives Y 83.
        /// </summary>
        public PointF textLocation(SizeF sizeofString)
        {
            float posX = (this.Width - sizeofString.Width - 1) / 2;
            return new PointF(posX, this.Height - _TextSize - 1);
        }

        /// <summary>
        /// Builds the outline inset by aDistance pixels. It goes down the left edge, along the
        /// bottom, up the right edge and along the top, with a pair of corner points at the ends of
        /// every edge. With CornerFeather 4 or more, a fifth point per corner is inserted between
        /// each pair, giving 12 points instead of 8. With aWidth 99, aHeight 99, aDistance 0 and
        /// CornerFeather 6, helper is 3 and the bottom-left corner runs (0, 93), (3, 96), (6, 99).
        /// </summary>
        public PointF[] pointsBorder(int aWidth, int aHeight, int aDistance)
        {
            int i = 0;

            bool _bevel = true;

            if (_CornerFeather < 4)
            {
                _bevel = false;
            }

            // Integer division applies: CornerFeather 5 gives helper 2 at distance 0 and 1 at
            // distance 1.
            int helper = _CornerFeather / 2 - aDistance;

            PointF[] _borderPoints;

            if (_bevel)
            {
                //four more points for bevels

                _borderPoints = new PointF[12];
            }
            else
            {
                _borderPoints = new PointF[8];
            }

            //left bottom
            _borderPoints[i] = new PointF(aDistance, _CornerFeather);
            i++;

            _borderPoints[i] = new PointF(aDistance, aHeight - _CornerFeather);
            i++;

            if (_bevel)
            {
                _borderPoints[i] = new PointF(helper + aDistance, aHeight - helper - aDistance);
                i++;
            }

            _borderPoints[i] = new PointF(_CornerFeather, aHeight - aDistance);
            i++;

            //right bottom
            _borderPoints[i] = new PointF(aWidth - _CornerFeather, aHeight - aDistance);
            i++;

            if (_bevel)
            {
                _borderPoints[i] = new PointF(aWidth - helper - aDistance, aHeight - helper - aDistance);
                i++;
            }

            _borderPoints[i] = new PointF(aWidth - aDistance, aHeight - _CornerFeather);
            i++;

            // right top

            _borderPoints[i] = new PointF(aWidth - aDistance, _CornerFeather);
            i++;

            if (_bevel)
            {
                _borderPoints[i] = new PointF(aWidth - helper - aDistance, helper + aDistance);
                i++;
            }

            _borderPoints[i] = new PointF(aWidth - _CornerFeather, aDistance);
            i++;

            //left top
            _borderPoints[i] = new PointF(_CornerFeather, aDistance);
            i++;

            // This fills the last slot, so no increment is needed; DrawPolygon closes back to the
            // first point.
            if (_bevel)
            {
                _borderPoints[i] = new PointF(helper + aDistance, helper + aDistance);
            }

            return _borderPoints;
        }

        /// <summary>
        /// An open polyline from just above the text strip, up the left side, round the top-left
        /// corner and along the top to CornerFeather short of the right edge. It has 5 points with
        /// a bevel and 4 without; Height 99 with TextSize 16 starts it at (1, 82).
        /// </summary>
        public PointF[] pointsInnerBorder(int aWidth, int aHeight)
        {
            int i = 0;

            bool _bevel = true;

            if (_CornerFeather < 4)
            {
                _bevel = false;
            }

            int helper = _CornerFeather / 2;

            PointF[] _borderPoints;

            if (_bevel)
            {
                //one more point for the bevel

                _borderPoints = new PointF[5];
            }
            else
            {
                _borderPoints = new PointF[4];
            }

            //left bottom
            _borderPoints[i] = new PointF(1, aHeight - _TextSize - 1);
            i++;

            _borderPoints[i] = new PointF(1, _CornerFeather);
            i++;

            if (_bevel)
            {
                _borderPoints[i] = new PointF(helper + 1, helper + 1);
                i++;
            }

            _borderPoints[i] = new PointF(_CornerFeather, 1);
            i++;

            //right top

            _borderPoints[i] = new PointF(aWidth - _CornerFeather, 1);
            i++;

            return _borderPoints;
        }

        /// <summary>
        /// Outlines the bottom strip. It starts at the strip's top on the left, goes down and round
        /// both bottom corners, and comes back up to the strip's top on the right, and FillPolygon
        /// closes the top edge. Height 99, TextSize 16 and CornerFeather 2 give (0, 83), (0, 97),
        /// (2, 99), (w-2, 99), (w, 97), (w, 83).
        /// </summary>
        public PointF[] pointsTextBox(int aWidth, int aHeight)
        {
            int i = 0;

            bool _bevel = true;

            if (_CornerFeather < 4)
            {
                _bevel = false;
            }

            // One less than in pointsBorder at distance 0, so the fill's bevel points sit one
            // pixel nearer the corner than the outer border's.
            int helper = _CornerFeather / 2 - 1;

            PointF[] _textBoxPoints;

            if (_bevel)
            {
                //two more points for bevels

                _textBoxPoints = new PointF[8];
            }
            else
            {
                _textBoxPoints = new PointF[6];
            }

            //left bottom
            _textBoxPoints[i] = new PointF(0, aHeight - _TextSize);
            i++;

            _textBoxPoints[i] = new PointF(0, aHeight - _CornerFeather);
            i++;

            if (_bevel)
            {
                _textBoxPoints[i] = new PointF(helper, aHeight - helper);
                i++;
            }

            _textBoxPoints[i] = new PointF(_CornerFeather, aHeight);
            i++;

            //right bottom
            _textBoxPoints[i] = new PointF(aWidth - _CornerFeather, aHeight);
            i++;

            if (_bevel)
            {
                _textBoxPoints[i] = new PointF(aWidth - helper, aHeight - helper);
                i++;
            }

            _textBoxPoints[i] = new PointF(aWidth, aHeight - _CornerFeather);
            i++;

            // right top

            _textBoxPoints[i] = new PointF(aWidth, aHeight - _TextSize);
            i++;

            return _textBoxPoints;
        }

        private void kInsidePanel_MouseEnter(object sender, EventArgs e)
        {
            // The flag only changes the border style; Refresh applies it.
            MouseOver = true;
            Refresh();
        }

        private void kInsidePanel_MouseLeave(object sender, EventArgs e)
        {
            MouseOver = false;
            Refresh();
        }
        #endregion
    }
}
