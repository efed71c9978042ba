/*
 * A WinForms user control that paints itself completely in OnPaint. It clips a two-part linear
 * gradient to a bevelled outline, draws an inner and an outer border, and then draws either an
 * anchor glyph or an optional arrow plus an image-and-text block. The mouse handlers set the hover
 * flag and the private pressed flag, and OnPaint reads them to pick between the normal, light and
 * pressed sets of colours. Every property setter that changes the look calls Invalidate, so a
 * change shows on the next paint.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;

namespace LandaLia
{
	/// <summary>
	/// A button painted as a two-part gradient (upper and lower part) inside an inner and an outer
	/// border with rounded corners. It shows an image and a text laid out by ButtonStyle and
	/// ButtonAlignement, optionally an arrow, and takes light colours while the mouse is over it and
	/// pressed colours while it is pressed.
	/// </summary>
	public class kButton : System.Windows.Forms.UserControl
	{
		/// <summary>
		/// Each field initializer matches the DefaultValue attribute on its property; change the
		/// two together, or the designer will save or reset the value wrongly.
		/// </summary>
		private Color _GradientUpperColorStart = Color.FromArgb(255, 241, 191);
		private Color _GradientUpperColorEnd = Color.FromArgb(255, 237, 176);
		private Color _GradientUpperColorStartPressed = Color.FromArgb(253, 209, 165);
		private Color _GradientUpperColorEndPressed = Color.FromArgb(250, 169, 93);
		private Color _GradientUpperColorStartLight = Color.FromArgb(254, 253, 242);
		private Color _GradientUpperColorEndLight = Color.FromArgb(255, 247, 220);
		private LinearGradientMode _GradientUpperAppearence = LinearGradientMode.Vertical;

		private Color _GradientLowerColorStart = Color.FromArgb(255, 223, 113);
		private Color _GradientLowerColorEnd = Color.FromArgb(255, 233, 166);
		private Color _GradientLowerColorStartPressed = Color.FromArgb(251, 159, 53);
		private Color _GradientLowerColorEndPressed = Color.FromArgb(251, 225, 151);
		private Color _GradientLowerColorStartLight = Color.FromArgb(255, 242, 204);
		private Color _GradientLowerColorEndLight = Color.FromArgb(254, 245, 218);
		private LinearGradientMode _GradientLowerAppearence = LinearGradientMode.Vertical;
		/// <summary>
		/// This value is not checked when it is set; OnPaint clamps the height it gives.
		/// </summary>
		private float _GradientShare = 0.4f;

		private Color _BorderColorInner = Color.LightYellow;
		private Color _BorderColorOuter = Color.FromArgb(219, 206, 153);
		/// <summary>
		/// Bevel length in pixels, used along both edges of each bevelled corner.
		/// </summary>
		private int _CornerFeather = 2;
		private bool _ShowCornerFeatherTopLeft = true;
		private bool _ShowCornerFeatherTopRight = true;
		private bool _ShowCornerFeatherBottomLeft = true;
		private bool _ShowCornerFeatherBottomRight = true;

		/// <summary>
		/// The control paints this field, set through TextCtrl, and never the inherited Text
		/// property.
		/// </summary>
		private string _Text = "kButton";
		private Bitmap _Image;
		private ImageDisplayStyle _ButtonStyle = ImageDisplayStyle.ImageAboveText;
		private Color _TextDisabled = Color.Gray;
		private TextAlignement _ButtonAlignement = TextAlignement.Center;

		private ArrowDisplayStyle _ArrowStyle = ArrowDisplayStyle.Right;
		private int _ArrowDistance = 8;
		private Size _ArrowSize = new Size(8, 4);
		private bool _HasArrow;

		/// <summary>
		/// Set by the mouse enter and leave handlers through the LightColor property, which
		/// repaints.
		/// </summary>
		private bool _LightColor;
		private bool _OnClickColor = true;
		private bool _IsAnchor;
		/// <summary>
		/// Set only by a left-button press and cleared by any button release.
		/// </summary>
		private bool pressed;

		/// <summary>
		/// Creates a double buffered button that may have a transparent background.
		/// </summary>
		public kButton()
		{
			// DoubleBuffer, AllPaintingInWmPaint and UserPaint together let OnPaint draw the whole
			// control off-screen in one pass, which avoids flicker; ResizeRedraw is needed because
			// every coordinate depends on the size.
			SetStyle(ControlStyles.DoubleBuffer, true);
			SetStyle(ControlStyles.AllPaintingInWmPaint, true);
			SetStyle(ControlStyles.UserPaint, true);
			SetStyle(ControlStyles.ResizeRedraw, true);
			SetStyle(ControlStyles.SupportsTransparentBackColor, true);
			Size = new Size(99, 51);
		}

		#region Screen drawing code

		/// <summary>
		/// The outline of the button, inset by aDistance, with a bevel of CornerFeather on each
		/// corner whose ShowCornerFeather flag is set and a square corner elsewhere.
		/// </summary>
		private PointF[] pointsBorder(int aWidth, int aHeight, int aDistance)
		{
			// Points run clockwise from the top-left. With the defaults, f=2, a size of 98x50 and
			// a distance of 0 give (0,2),(2,0),(96,0),(98,2),(98,48),(96,50),(2,50),(0,48). A
			// corner whose flag is off adds one square point, so the polygon has four to eight
			// points.
			int f = _CornerFeather;
			float l = aDistance, t = aDistance, r = aWidth - aDistance, b = aHeight - aDistance;
			System.Collections.Generic.List<PointF> p = new System.Collections.Generic.List<PointF>();
			if (_ShowCornerFeatherTopLeft) { p.Add(new PointF(l, t + f)); p.Add(new PointF(l + f, t)); } else p.Add(new PointF(l, t));
			if (_ShowCornerFeatherTopRight) { p.Add(new PointF(r - f, t)); p.Add(new PointF(r, t + f)); } else p.Add(new PointF(r, t));
			if (_ShowCornerFeatherBottomRight) { p.Add(new PointF(r, b - f)); p.Add(new PointF(r - f, b)); } else p.Add(new PointF(r, b));
			if (_ShowCornerFeatherBottomLeft) { p.Add(new PointF(l + f, b)); p.Add(new PointF(l, b - f)); } else p.Add(new PointF(l, b));
			return p.ToArray();
		}

		protected override void OnPaint(PaintEventArgs e)
		{
			Graphics g = e.Graphics;
			// The last pixel column and row are Width-1 and Height-1, and the polygons are drawn
			// on those coordinates, so the outline stays inside the control.
			int w = Width - 1, h = Height - 1;
			if (w < 2 || h < 2)
				return;

			// The pressed colours win over the light ones; OnClickColor false keeps a pressed button
			// in its light or normal colours.
			Color us = _GradientUpperColorStart, ue = _GradientUpperColorEnd, ls = _GradientLowerColorStart, le = _GradientLowerColorEnd;
			// Pressed is checked first, so a pressed button under the mouse shows the pressed
			// colours and not the light ones.
			if (pressed && _OnClickColor)
			{
				us = _GradientUpperColorStartPressed; ue = _GradientUpperColorEndPressed;
				ls = _GradientLowerColorStartPressed; le = _GradientLowerColorEndPressed;
			}
			else if (_LightColor)
			{
				us = _GradientUpperColorStartLight; ue = _GradientUpperColorEndLight;
				ls = _GradientLowerColorStartLight; le = _GradientLowerColorEndLight;
			}

			// The upper part takes GradientShare of the height, the lower part the rest.
			int upper = Math.Max(1, Math.Min(h - 1, (int)(h * _GradientShare)));
			Rectangle ru = new Rectangle(0, 0, w + 1, upper);
			Rectangle rl = new Rectangle(0, upper, w + 1, h + 1 - upper);
			using (GraphicsPath path = new GraphicsPath())
			{
				path.AddPolygon(pointsBorder(w, h, 0));
				// The clip is saved and put back after the fills, so the borders and the content
				// are not cut to the polygon.
				Region clip = g.Clip;
				g.SetClip(path, CombineMode.Intersect);
				using (LinearGradientBrush bu = new LinearGradientBrush(ru, us, ue, _GradientUpperAppearence))
					g.FillRectangle(bu, ru);
				using (LinearGradientBrush bl = new LinearGradientBrush(rl, ls, le, _GradientLowerAppearence))
					g.FillRectangle(bl, rl);
				g.Clip = clip;
			}
			// The inner border is inset by one pixel, and the outer border is drawn last on the
			// outline itself.
			using (Pen inner = new Pen(_BorderColorInner))
				g.DrawPolygon(inner, pointsBorder(w, h, 1));
			using (Pen outer = new Pen(_BorderColorOuter))
				g.DrawPolygon(outer, pointsBorder(w, h, 0));

			Color textColor = Enabled ? ForeColor : _TextDisabled;
			// In anchor mode only the glyph is drawn, and the method returns before the arrow, the
			// image and the text.
			if (_IsAnchor)
			{
				// The anchor is a small arrow pointing to the bottom-right corner.
				using (Pen pen = new Pen(textColor))
				{
					g.DrawLine(pen, 3, 3, w - 3, h - 3);
					g.DrawLine(pen, w - 3, h - 3, w - 3, h - 6);
					g.DrawLine(pen, w - 3, h - 3, w - 6, h - 3);
				}
				return;
			}

			// The content area starts inside the two border pixels on each side.
			Rectangle content = new Rectangle(2, 2, w - 3, h - 3);
			if (_HasArrow)
			{
				PointF[] arrow = pointsArrow(w, h);
				using (SolidBrush brush = new SolidBrush(textColor))
					g.FillPolygon(brush, arrow);
				// arrow[0] is the arrow's top-left point, and the content stops 2 pixels before
				// it. With the defaults and w=98, h=50, a Right arrow starts at x=82, so the width
				// becomes 78. A Bottom arrow starts at y=38, so the height becomes 34.
				if (_ArrowStyle == ArrowDisplayStyle.Right)
					content.Width = Math.Max(0, (int)arrow[0].X - content.X - 2);
				else
					content.Height = Math.Max(0, (int)arrow[0].Y - content.Y - 2);
			}

			// A null text is measured as empty, so the block size stays defined.
			SizeF textSize = g.MeasureString(_Text ?? "", Font);
			// PlainText hides the image even when one is set, and then the image takes no space in
			// the block.
			bool showImage = _Image != null && _ButtonStyle != ImageDisplayStyle.PlainText;
			Size img = showImage ? _Image.Size : Size.Empty;
			// The block of image and text is measured first, then placed by ButtonAlignement.
			float blockWidth, blockHeight;
			// Only ImageBeforeText puts the image and the text side by side with a 4-pixel gap;
			// every other style value stacks the image above the text.
			if (_ButtonStyle == ImageDisplayStyle.ImageBeforeText)
			{
				blockWidth = img.Width + (showImage ? 4 : 0) + textSize.Width;
				blockHeight = Math.Max(img.Height, textSize.Height);
			}
			else
			{
				blockWidth = Math.Max(img.Width, textSize.Width);
				blockHeight = img.Height + textSize.Height;
			}
			// The block is centred by default, and Left or Right keep a 2-pixel margin. With a
			// content width of 94 and a block of 60, the centred x is 2+17=19.
			float x = content.X + (content.Width - blockWidth) / 2;
			if (_ButtonAlignement == TextAlignement.Left)
				x = content.X + 2;
			else if (_ButtonAlignement == TextAlignement.Right)
				x = content.Right - blockWidth - 2;
			// ButtonAlignement moves the block only across; it is always centred vertically.
			float y = content.Y + (content.Height - blockHeight) / 2;

			using (SolidBrush brush = new SolidBrush(textColor))
			{
				if (_ButtonStyle == ImageDisplayStyle.ImageBeforeText)
				{
					if (showImage)
						g.DrawImage(_Image, x, y + (blockHeight - img.Height) / 2, img.Width, img.Height);
					// In a row, the image and the text are each centred vertically within the
					// height of the block.
					g.DrawString(_Text, Font, brush, x + img.Width + (showImage ? 4 : 0), y + (blockHeight - textSize.Height) / 2);
				}
				else
				{
					if (showImage)
						g.DrawImage(_Image, x + (blockWidth - img.Width) / 2, y, img.Width, img.Height);
					// In a stack, each part is centred across the block, and the text starts right
					// below the image.
					g.DrawString(_Text, Font, brush, x + (blockWidth - textSize.Width) / 2, y + img.Height);
				}
			}
		}

		/// <summary>
		/// The arrow points down. With ArrowStyle Right it sits ArrowDistance pixels from the right
		/// edge, centred in height; with Bottom it sits ArrowDistance pixels above the bottom edge,
		/// centred in width.
		/// </summary>
		private PointF[] pointsArrow(int aWidth, int aHeight)
		{
			// Any ArrowStyle other than Right takes the bottom branch. The triangle is the
			// top-left, the top-right and the bottom-centre point, so it points down. With the
			// defaults, Right and w=98, h=50 put the top-left point at (82, 23).
			float left, top;
			if (_ArrowStyle == ArrowDisplayStyle.Right)
			{
				left = aWidth - _ArrowDistance - _ArrowSize.Width;
				top = (aHeight - _ArrowSize.Height) / 2f;
			}
			else
			{
				left = (aWidth - _ArrowSize.Width) / 2f;
				top = aHeight - _ArrowDistance - _ArrowSize.Height;
			}
			return new PointF[] { new PointF(left, top), new PointF(left + _ArrowSize.Width, top), new PointF(left + _ArrowSize.Width / 2f, top + _ArrowSize.Height) };
		}

		#endregion

		#region Mouse

		protected override void OnMouseEnter(EventArgs e)
		{
			// Set through the property, so the setter repaints in the light colours.
			LightColor = true;
			base.OnMouseEnter(e);
		}

		protected override void OnMouseLeave(EventArgs e)
		{
			LightColor = false;
			base.OnMouseLeave(e);
		}

		protected override void OnMouseDown(MouseEventArgs e)
		{
			// Only the left button presses the button; other buttons leave its look unchanged.
			if (e.Button == MouseButtons.Left)
			{
				pressed = true;
				Invalidate();
			}
			base.OnMouseDown(e);
		}

		protected override void OnMouseUp(MouseEventArgs e)
		{
			// Any release clears the pressed state, even of a button that never pressed it.
			pressed = false;
			Invalidate();
			base.OnMouseUp(e);
		}

		#endregion

		#region Properties

		/// <summary>
		/// The DefaultValue text is converted with the type's converter, so the designer leaves the
		/// property out of the generated code while the value still equals the field initializer.
		/// </summary>
		[Category("briderex"), DefaultValue(typeof(Color), "255, 241, 191")]
		public Color GradientUpperColorStart { get { return _GradientUpperColorStart; } set { _GradientUpperColorStart = value; Invalidate(); } }

		[Category("briderex"), DefaultValue(typeof(Color), "255, 237, 176")]
		public Color GradientUpperColorEnd { get { return _GradientUpperColorEnd; } set { _GradientUpperColorEnd = value; Invalidate(); } }

		[Category("briderex"), DefaultValue(typeof(Color), "253, 209, 165")]
		public Color GradientUpperColorStartPressed { get { return _GradientUpperColorStartPressed; } set { _GradientUpperColorStartPressed = value; Invalidate(); } }

		[Category("briderex"), DefaultValue(typeof(Color), "250, 169, 93")]
		public Color GradientUpperColorEndPressed { get { return _GradientUpperColorEndPressed; } set { _GradientUpperColorEndPressed = value; Invalidate(); } }

		[Category("briderex"), DefaultValue(typeof(Color), "254, 253, 242")]
		public Color GradientUpperColorStartLight { get { return _GradientUpperColorStartLight; } set { _GradientUpperColorStartLight = value; Invalidate(); } }

		[Category("briderex"), DefaultValue(typeof(Color), "255, 247, 220")]
		public Color GradientUpperColorEndLight { get { return _GradientUpperColorEndLight; } set { _GradientUpperColorEndLight = value; Invalidate(); } }

		[Category("briderex"), DefaultValue(LinearGradientMode.Vertical)]
		public LinearGradientMode GradientUpperAppearence { get { return _GradientUpperAppearence; } set { _GradientUpperAppearence = value; Invalidate(); } }

		[Category("briderex"), DefaultValue(typeof(Color), "255, 223, 113")]
		public Color GradientLowerColorStart { get { return _GradientLowerColorStart; } set { _GradientLowerColorStart = value; Invalidate(); } }

		[Category("briderex"), DefaultValue(typeof(Color), "255, 233, 166")]
		public Color GradientLowerColorEnd { get { return _GradientLowerColorEnd; } set { _GradientLowerColorEnd = value; Invalidate(); } }

		[Category("briderex"), DefaultValue(typeof(Color), "251, 159, 53")]
		public Color GradientLowerColorStartPressed { get { return _GradientLowerColorStartPressed; } set { _GradientLowerColorStartPressed = value; Invalidate(); } }

		[Category("briderex"), DefaultValue(typeof(Color), "251, 225, 151")]
		public Color GradientLowerColorEndPressed { get { return _GradientLowerColorEndPressed; } set { _GradientLowerColorEndPressed = value; Invalidate(); } }

		[Category("briderex"), DefaultValue(typeof(Color), "255, 242, 204")]
		public Color GradientLowerColorStartLight { get { return _GradientLowerColorStartLight; } set { _GradientLowerColorStartLight = value; Invalidate(); } }

		[Category("briderex"), DefaultValue(typeof(Color), "254, 245, 218")]
		public Color GradientLowerColorEndLight { get { return _GradientLowerColorEndLight; } set { _GradientLowerColorEndLight = value; Invalidate(); } }

		[Category("briderex"), DefaultValue(LinearGradientMode.Vertical)]
		public LinearGradientMode GradientLowerAppearence { get { return _GradientLowerAppearence; } set { _GradientLowerAppearence = value; Invalidate(); } }

		/// <summary>
		/// The share of the height that the upper gradient takes, from 0 to 1.
		/// </summary>
		[Category("briderex"), DefaultValue(0.4f)]
		public float GradientShare { get { return _GradientShare; } set { _GradientShare = value; Invalidate(); } }

		[Category("briderex"), DefaultValue(typeof(Color), "LightYellow")]
		public Color BorderColorInner { get { return _BorderColorInner; } set { _BorderColorInner = value; Invalidate(); } }

		[Category("briderex"), DefaultValue(typeof(Color), "219, 206, 153")]
		public Color BorderColorOuter { get { return _BorderColorOuter; } set { _BorderColorOuter = value; Invalidate(); } }

		/// <summary>
		/// Other name of BorderColorInner.
		/// </summary>
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Color BorderColorInnerNormal { get { return BorderColorInner; } set { BorderColorInner = value; } }

		/// <summary>
		/// Other name of BorderColorOuter.
		/// </summary>
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Color BorderColorOuterNormal { get { return BorderColorOuter; } set { BorderColorOuter = value; } }

		/// <summary>
		/// No range is enforced; the value is used as it stands for each bevelled corner.
		/// </summary>
		[Category("briderex"), DefaultValue(2)]
		public int CornerFeather { get { return _CornerFeather; } set { _CornerFeather = value; Invalidate(); } }

		[Category("briderex"), DefaultValue(true)]
		public bool ShowCornerFeatherTopLeft { get { return _ShowCornerFeatherTopLeft; } set { _ShowCornerFeatherTopLeft = value; Invalidate(); } }

		[Category("briderex"), DefaultValue(true)]
		public bool ShowCornerFeatherTopRight { get { return _ShowCornerFeatherTopRight; } set { _ShowCornerFeatherTopRight = value; Invalidate(); } }

		[Category("briderex"), DefaultValue(true)]
		public bool ShowCornerFeatherBottomLeft { get { return _ShowCornerFeatherBottomLeft; } set { _ShowCornerFeatherBottomLeft = value; Invalidate(); } }

		[Category("briderex"), DefaultValue(true)]
		public bool ShowCornerFeatherBottomRight { get { return _ShowCornerFeatherBottomRight; } set { _ShowCornerFeatherBottomRight = value; Invalidate(); } }

		/// <summary>
		/// Button-Text
		/// </summary>
		[Category("briderex"), DefaultValue("kButton")]
		public string TextCtrl { get { return _Text; } set { _Text = value; Invalidate(); } }

		/// <summary>
		/// Image for Button
		/// </summary>
		[Category("briderex")]
		public Bitmap Image { get { return _Image; } set { _Image = value; Invalidate(); } }

		/// <summary>
		/// Only ImageBeforeText and PlainText change the layout in OnPaint; every other value gives
		/// the stacked layout.
		/// </summary>
		[Category("briderex"), DefaultValue(ImageDisplayStyle.ImageAboveText)]
		public ImageDisplayStyle ButtonStyle { get { return _ButtonStyle; } set { _ButtonStyle = value; Invalidate(); } }

		/// <summary>
		/// Text colour while the button is not Enabled.
		/// </summary>
		[Category("briderex"), DefaultValue(typeof(Color), "Gray")]
		public Color TextDisabled { get { return _TextDisabled; } set { _TextDisabled = value; Invalidate(); } }

		[Category("briderex"), DefaultValue(TextAlignement.Center)]
		public TextAlignement ButtonAlignement { get { return _ButtonAlignement; } set { _ButtonAlignement = value; Invalidate(); } }

		/// <summary>
		/// OnPaint and pointsArrow test only for Right, so every other value places the arrow at
		/// the bottom.
		/// </summary>
		[Category("briderex"), DefaultValue(ArrowDisplayStyle.Right)]
		public ArrowDisplayStyle ArrowStyle { get { return _ArrowStyle; } set { _ArrowStyle = value; Invalidate(); } }

		/// <summary>
		/// Distance of the arrow from the edge it sits at, in pixels.
		/// </summary>
		[Category("briderex"), DefaultValue(8)]
		public int ArrowDistance { get { return _ArrowDistance; } set { _ArrowDistance = value; Invalidate(); } }

		/// <summary>
		/// Width and Height are the triangle's base and depth in pixels.
		/// </summary>
		[Category("briderex"), DefaultValue(typeof(Size), "8, 4")]
		public Size ArrowSize { get { return _ArrowSize; } set { _ArrowSize = value; Invalidate(); } }

		/// <summary>
		/// When false, no arrow is drawn and the content area is not shrunk.
		/// </summary>
		[Category("briderex"), DefaultValue(false)]
		public bool HasArrow { get { return _HasArrow; } set { _HasArrow = value; Invalidate(); } }

		/// <summary>
		/// True while the light (mouse over) colours are shown.
		/// </summary>
		[Browsable(false), DefaultValue(false)]
		public bool LightColor { get { return _LightColor; } set { _LightColor = value; Invalidate(); } }

		/// <summary>
		/// Whether the pressed colours show while the button is pressed.
		/// </summary>
		[Category("briderex"), DefaultValue(true)]
		public bool OnClickColor { get { return _OnClickColor; } set { _OnClickColor = value; } }

		/// <summary>
		/// Paints the button as an anchor glyph instead of its image and text.
		/// </summary>
		[Category("briderex"), DefaultValue(false)]
		public bool IsAnchor { get { return _IsAnchor; } set { _IsAnchor = value; Invalidate(); } }

		#endregion
	}
}
