using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Text;
using System.ComponentModel;
using System.Windows.Forms;
using System.Windows.Forms.Design;


namespace LandaLia
{
	/// <summary>
	/// A tab button that selects itself and brings the panel with the same ID to the front when clicked.
	/// </summary>
	[System.ComponentModel.Designer(typeof(kTabButtonDesigner))]
	public class kTabButton : System.Windows.Forms.UserControl
	{
		private int id;
		/// <summary>
		/// A 10x10 placeholder keeps textLocation and OnPaint working before any Image is assigned.
		/// The caption is then offset by 10 + 5 pixels past ImageLocation.X.
		/// </summary>
		private Bitmap bmp = new Bitmap(10, 10);
		private Point imageLoc;
		private System.Resources.ResourceManager rm = new System.Resources.ResourceManager("briderex.Properties.Resources", System.Reflection.Assembly.GetExecutingAssembly());

		private string _Text = "kButton";
		private Color _HoverBorderColorStart = Color.FromArgb(196, 172, 145);
		private Color _HoverBorderColorEnd = Color.FromArgb(254, 209, 94);

		private Color _HoverOutsideColorStart1 = Color.FromArgb(200, 202, 170);
		private Color _HoverOutsideColorEnd1 = Color.FromArgb(199, 215, 110);

		private Color _HoverOutsideColorStart2 = Color.FromArgb(196, 217, 225);
		private Color _HoverOutsideColorEnd2 = Color.FromArgb(199, 215, 110);

		private Color _HoverInsideColorStart = Color.FromArgb(255, 255, 189);
		private Color _HoverInsideColorEnd = Color.FromArgb(255, 255, 189);
		private Color _HoverInsideColorTop = Color.FromArgb(249, 235, 197);

		private int _CornerFeather = 2;

		private Color _BorderColorInner = Color.AliceBlue;
		private Color _BorderColorOuter = Color.FromArgb(141, 178, 227);

		private Color _BackgroundColorStart = Color.FromArgb(235, 243, 254);
		private Color _BackgroundColorEnd = Color.FromArgb(224, 233, 246);

		private BackgroundStyles _BackgroundStyle;

		private bool selected;
		private bool mouseOver;

		
		/// <summary>
		/// Creates a tab button with double buffered, transparent-capable painting.
		/// </summary>
		public kTabButton()
		{
			// Double buffering with AllPaintingInWmPaint keeps the several layered fills and
			// strokes in OnPaint from flickering. SupportsTransparentBackColor must be on before
			// InitializeComponent sets BackColor to Transparent, or that assignment throws.
			SetStyle(ControlStyles.DoubleBuffer, true);
			SetStyle(ControlStyles.AllPaintingInWmPaint, true);
			SetStyle(ControlStyles.UserPaint, true);
			SetStyle(ControlStyles.SupportsTransparentBackColor, true);

			InitializeComponent();

		}

		#region Screen drawing code

		/// <summary>
		/// Creates the outline points of the tab border.
		/// </summary>
		/// <param name="aWidth">the width of the button in pixels</param>
		/// <param name="aHeight">the height of the button in pixels</param>
		/// <param name="aDistance">the inset of the outline from the edge in pixels</param>
		/// <param name="areFustitza">true to draw the outline flared out at the bottom, as for a selected tab</param>
		/// <returns>The outline points</returns>
		public PointF[] pointsBorderSelected(int aWidth, int aHeight,int aDistance,bool areFustitza)
		{
			PointF[] p;
			int i=0;


			bool useFeather = true;
			// Below 4 the half-feather bevel would be under 2 pixels, so only the plain corner
			// points are emitted.
			if(_CornerFeather < 4)
				useFeather = false;

				// This is only used when CornerFeather is 4 or more. For example, CornerFeather 6
				// with aDistance 1 gives feather = 6/2 - 1 = 2, so the outline gets an extra bevel
				// point 2 pixels in from each corner.
				int feather = _CornerFeather/2 - aDistance;



				// The array sizes must equal the number of points added below, or an index goes
				// out of range or a trailing (0,0) point is drawn. With the flared bottom and
				// feather the count is 3+1+1+2+1+1+3 = 12, and 8 without feather. Without the
				// flare it is 1+1+1+2+1+1+1 = 8 with feather, and 6 without.
				if(useFeather)
				{
					if(areFustitza)
						p = new PointF[12];
					else
						p = new PointF[8];
				}
				else
				{
					if(areFustitza)
						p = new PointF[8];
					else
						p = new PointF[6];
				}
                

				// The flared outline starts at the very bottom-left edge and steps inward to the
				// corner, so the selected tab visually joins the panel beneath it.
				if(areFustitza)
				{
					p[i] = new PointF(aDistance, aHeight );i++;
					if(useFeather)
					{
						p[i] = new PointF(feather + aDistance + 1, aHeight - feather);i++;
					}
					p[i] = new PointF(_CornerFeather + aDistance, aHeight - _CornerFeather);i++;
				}
				else
				{
					p[i] = new PointF(_CornerFeather + aDistance, aHeight ); i++;
				}

				p[i] = new PointF(_CornerFeather + aDistance, _CornerFeather ); i++;

				if(useFeather)
				{
					p[i] = new PointF(_CornerFeather + feather + aDistance, feather + aDistance );i++;
				}
				p[i] = new PointF(_CornerFeather + _CornerFeather, aDistance );i++;
				p[i] = new PointF(aWidth - _CornerFeather - _CornerFeather , aDistance );i++;
				if(useFeather)
				{
					p[i] = new PointF(aWidth - _CornerFeather - feather - aDistance , feather + aDistance );i++;
				}				
				p[i] = new PointF(aWidth - _CornerFeather - aDistance , _CornerFeather );i++;

				if(areFustitza)
				{
					p[i] = new PointF(aWidth - _CornerFeather - aDistance , aHeight-_CornerFeather );i++;
					if(useFeather)
					{
						p[i] = new PointF(aWidth - feather - aDistance - 1, aHeight - feather );i++;
					}
					p[i] = new PointF(aWidth - aDistance ,aHeight );i++;
				}
				else
				{
					p[i]= new PointF(aWidth - _CornerFeather - aDistance , aHeight);i++;
				}
			
			return p;
		}

        
		/// <summary>
		/// A method that tells you where to place the tabs text being based on where the picture is.
		/// </summary>
		/// <param name="sizeofString">The size of the tabs text</param>
		/// <returns>
		/// The location of the tabs text.
		/// </returns>
		public PointF textLocation(SizeF sizeofString)
		{
			float x;

			// The caption always starts 5 pixels to the right of the image's right edge, at a
			// fixed y of 4.
			x = pictureLocation().X + bmp.Width+5;
			float y = 4;

			return new PointF(x, y);

		}

		/// <summary>
		/// This methods returns the TabButton picture's location based on the location value provided by the user.
		/// </summary>
		/// <returns>
		/// The tabButton's picture location.
		/// </returns>
		public PointF pictureLocation()
		{
			return ImageLocation;
		}

		/// <summary>
		/// Creates the points of the left vertical hover border.
		/// </summary>
		/// <param name="aWidth">The width of the button in pixels.</param>
		/// <param name="aHeight">The height of the button in pixels.</param>
		/// <param name="aDistance">The inset of the border from the edge in pixels.</param>
		/// <returns>The border points.</returns>
		public PointF[] pointsVerticalLeftBorder(int aWidth, int aHeight,int aDistance)
		{
			
			PointF[] p = new PointF[4];

			int diff = 0;
			// A negative distance moves the strip outward from the edge and also starts it lower
			// by the same amount. For example, aDistance -2 gives x = CornerFeather - 2 and a top
			// y of CornerFeather + 2, so the outer strips are shorter at the top than the inner
			// ones.
			if(aDistance < 0)
				diff = -aDistance;

			p[0] = new PointF(_CornerFeather  +aDistance,_CornerFeather +diff);
			p[1] = new PointF(_CornerFeather + aDistance ,Height - _CornerFeather +diff);
			p[2] = new PointF(_CornerFeather + aDistance + 1,Height - _CornerFeather+diff);
			p[3] = new PointF(_CornerFeather + aDistance+1 ,_CornerFeather+diff);

			return p;
		}

		/// <summary>
		/// Creates the points of the right vertical hover border.
		/// </summary>
		/// <param name="aWidth">The width of the button in pixels.</param>
		/// <param name="aHeight">The height of the button in pixels.</param>
		/// <param name="aDistance">The inset of the border from the edge in pixels.</param>
		/// <returns>The border points.</returns>
		public PointF[] pointsVerticalRightBorder(int aWidth, int aHeight,int aDistance)
		{
			
			PointF[] p = new PointF[4];
			// Unlike the left strip, only the top points are shifted down here. The bottom points
			// stay at Height - CornerFeather.
			int diff = 0;
			if(aDistance < 0)
				diff = -aDistance;
			p[0] = new PointF(aWidth - _CornerFeather - aDistance,_CornerFeather + diff);
			p[1] = new PointF(aWidth - _CornerFeather - aDistance ,Height - _CornerFeather );
			p[2] = new PointF(aWidth - _CornerFeather - aDistance - 1 ,Height - _CornerFeather );
			p[3] = new PointF(aWidth - _CornerFeather - aDistance - 1 ,_CornerFeather + diff );

			return p;
		}
		/// <summary>
		/// Creates the points of the top horizontal hover border.
		/// </summary>
		/// <param name="aWidth">The width of the button in pixels.</param>
		/// <param name="aHeight">The height of the button in pixels.</param>
		/// <param name="aDistance">The inset of the border from the edge in pixels.</param>
		/// <returns>The border points.</returns>
		public PointF[] pointsHorizontalBorder(int aWidth, int aHeight,int aDistance)
		{
			
			PointF[] p = new PointF[4];

			// These four points make a thin band roughly one pixel high just below the top edge at
			// the given inset.
			p[0] = new PointF(_CornerFeather + aDistance + 1,aDistance );
			p[1] = new PointF(_CornerFeather + aDistance -1,aDistance + 1 );
			p[2] = new PointF(Width - _CornerFeather - aDistance - 1,aDistance+1);
			p[3] = new PointF(Width - _CornerFeather - aDistance - 1,aDistance);

			return p;
		}

		#endregion

		protected override void OnPaint(PaintEventArgs e)
		{
			SizeF sizeOfTheString = e.Graphics.MeasureString(_Text,Font);
			// Width is recomputed on every paint from image position, image width and caption
			// width. For example, ImageLocation.X 4, a 10 px image and a 40 px caption give 4 + 10
			// + 5 + 40 + 15 = 74. TextCtrl uses the same formula, so the two must be kept in step.
			Width = (int)(textLocation(sizeOfTheString).X + sizeOfTheString.Width + 15);
			// Height is fixed at 23 regardless of Font, so a tall font is clipped.
			Height = 23;

			if(selected == true)
			{

				using LinearGradientBrush br = new LinearGradientBrush(new Rectangle(0,0,Width,Height),
					_BackgroundColorStart,_BackgroundColorEnd,LinearGradientMode.Vertical);											
				// The order matters. The background is filled first, then the inner line at inset
				// 1, then the outer line at inset 0, so each stroke lies on top of the fill.
				e.Graphics.FillPolygon(br,pointsBorderSelected(Width-1,Height-1,1,true));
     			using (Pen pen = new Pen(_BorderColorInner)) e.Graphics.DrawLines(pen,pointsBorderSelected(Width-1,Height-1,1,true));
				using (Pen pen = new Pen(_BorderColorOuter)) e.Graphics.DrawLines(pen,pointsBorderSelected(Width-1,Height-1,0,true));

				if(mouseOver)
				{
					// On hover the outer outline is redrawn in the hover color, replacing the
					// normal outer border just drawn.
					using (Pen pen = new Pen(_HoverBorderColorStart)) e.Graphics.DrawLines(pen,pointsBorderSelected(Width-1,Height-1,0,true));

					// This is a one-pixel-wide gradient rectangle spanning the height between the
					// corners. All vertical hover strips share it, so their gradients line up top
					// to bottom.
					RectangleF rct = new RectangleF(_CornerFeather,_CornerFeather,1,Height - _CornerFeather - _CornerFeather);
					using LinearGradientBrush br3 = new LinearGradientBrush(rct,_HoverBorderColorStart,_HoverBorderColorEnd,LinearGradientMode.Vertical);																
					// The four strips at distances 0, 1, -1 and -2 are stacked side by side, each
					// one pixel wide, to form a graded hover edge.
					e.Graphics.FillPolygon(br3,pointsVerticalLeftBorder(Width,Height,0));


                    using LinearGradientBrush br3a = new LinearGradientBrush(rct,_HoverInsideColorStart,_HoverInsideColorEnd,LinearGradientMode.Vertical);																
					e.Graphics.FillPolygon(br3a,pointsVerticalLeftBorder(Width,Height,1));


					using LinearGradientBrush br4 = new LinearGradientBrush(rct,_HoverOutsideColorStart1,_HoverOutsideColorEnd1,LinearGradientMode.Vertical);																
					e.Graphics.FillPolygon(br4,pointsVerticalLeftBorder(Width,Height,-1));
                    using LinearGradientBrush br5 = new LinearGradientBrush(rct,_HoverOutsideColorStart2,_HoverOutsideColorEnd2,LinearGradientMode.Vertical);																
					e.Graphics.FillPolygon(br5,pointsVerticalLeftBorder(Width,Height,-2));
                    


					using LinearGradientBrush br3b = new LinearGradientBrush(rct,_HoverBorderColorStart,_HoverBorderColorEnd,LinearGradientMode.Vertical);																
					e.Graphics.FillPolygon(br3b,pointsVerticalRightBorder(Width,Height,0));

					using LinearGradientBrush br3c = new LinearGradientBrush(rct,_HoverInsideColorStart,_HoverInsideColorEnd,LinearGradientMode.Vertical);																
					e.Graphics.FillPolygon(br3c,pointsVerticalRightBorder(Width,Height,1));


					using LinearGradientBrush br4b = new LinearGradientBrush(rct,_HoverOutsideColorStart1,_HoverOutsideColorEnd1,LinearGradientMode.Vertical);																
					e.Graphics.FillPolygon(br4b,pointsVerticalRightBorder(Width,Height,-1));

					using LinearGradientBrush br5b = new LinearGradientBrush(rct,_HoverOutsideColorStart2,_HoverOutsideColorEnd2,LinearGradientMode.Vertical);																
					e.Graphics.FillPolygon(br5b,pointsVerticalRightBorder(Width,Height,-2));


                    // The top highlight is a single flat color, because start and end are both
                    // HoverInsideColorTop. It is painted as two one-pixel bands at insets 1 and 2.
                    RectangleF rct1 = new RectangleF(_CornerFeather,_CornerFeather,Width - _CornerFeather - _CornerFeather,1);
					using LinearGradientBrush br1 = new LinearGradientBrush(rct1,_HoverInsideColorTop, _HoverInsideColorTop, LinearGradientMode.Vertical);																


					e.Graphics.FillPolygon(br1,pointsHorizontalBorder(Width,Height,1));
					e.Graphics.FillPolygon(br1,pointsHorizontalBorder(Width,Height,2));
				}

				e.Graphics.DrawImage(bmp,pictureLocation());
				using (SolidBrush brush = new SolidBrush(ForeColor)) e.Graphics.DrawString(_Text , Font, brush,textLocation(sizeOfTheString));
			}
			else
			{
				if(mouseOver)
				{
					// Style1 paints four diagonal-gradient quadrants. Any other value falls back
					// to Style2.
					switch(_BackgroundStyle)
					{
						case  BackgroundStyles.Style1:
							PaintStyle1(e);
							break;
						default:
							PaintStyle2(e);
							break;
					}
					
   				    // The hover outline of an unselected tab uses the non-flared shape, so it
   				    // stays closed at the bottom corners.
   				    using (Pen pen = new Pen(_BorderColorInner)) e.Graphics.DrawLines(pen,pointsBorderSelected(Width-1,Height-1,1,false));
					using (Pen pen = new Pen(_BorderColorOuter)) e.Graphics.DrawLines(pen,pointsBorderSelected(Width-1,Height-1,0,false));
				}
				e.Graphics.DrawImage(bmp,pictureLocation());
				using (SolidBrush brush = new SolidBrush(ForeColor)) e.Graphics.DrawString(_Text , Font, brush,textLocation(sizeOfTheString));
			}

		}


		/// <summary>
		/// Gets or sets the ID of the control
		/// </summary>
		public int ID
		{
			get 
			{
				return id;
			}
			set
			{
				id = value;
			}
		}

		/// <summary>
		/// Gets or sets the image to the control
		/// </summary>
		public System.Drawing.Bitmap Image
		{
			get 
			{
				return bmp;
			}
			set
			{
				bmp = value;

				// Changing the image changes this tab's width, set here with the formula of
				// OnPaint, so later tabs in a TabControlEx are shifted to stay adjacent.
				SizeF sizeOfTheString;
				using (Graphics g = CreateGraphics()) sizeOfTheString = g.MeasureString(_Text,Font);
				Width = (int)(textLocation(sizeOfTheString).X + sizeOfTheString.Width + 15);
				TabControlEx tabEx = Parent as TabControlEx;
				if(tabEx != null)
					rearrangeTabs(tabEx,id,Location.X,Width);

				Refresh();
			}
		}
	
		/// <summary>
		/// Gets or sets the picture's location
		/// </summary>
		public Point ImageLocation
		{
			get 
			{
				return imageLoc;
			}
			set
			{
				imageLoc = value;
				Refresh();
			}
		}
	
		private void PaintStyle1(PaintEventArgs e)
		{
			//stanga sus
			using LinearGradientBrush br1 =  new LinearGradientBrush(new RectangleF(0,0,Width/2,Height/2),
				_HoverInsideColorTop,_BackgroundColorEnd,LinearGradientMode.ForwardDiagonal);
			bool useFeather = true;
			if(_CornerFeather < 4)
				useFeather = false;

			PointF[] p;

			// There are five corner points, plus one bevel point only when CornerFeather is at
			// least 4. This must stay in step with the p[5] assignment below.
			if(useFeather)
				p = new PointF[6];
			else
				p = new PointF[5];

			p[0] = new PointF(_CornerFeather,_CornerFeather);
			p[1] = new PointF(_CornerFeather, Height/2);
			p[2] = new PointF(Width/2,Height/2);
			p[3] = new PointF(Width/2,0);
			p[4] = new PointF((_CornerFeather + _CornerFeather),0);
			if(useFeather)
			{
				p[5] = new PointF((_CornerFeather + _CornerFeather/2),_CornerFeather/2);
			}



			e.Graphics.FillPolygon(br1,p);


			//stanga jos
			using LinearGradientBrush br2 =  new LinearGradientBrush(new RectangleF(0,Height/2,Width/2,Height/2),
				_BackgroundColorEnd,_HoverInsideColorTop,LinearGradientMode.BackwardDiagonal);
			PointF[] pp = new PointF[4];
			pp[0] = new PointF(_CornerFeather,Height/2);
			pp[1] = new PointF(_CornerFeather,Height);
			pp[2] = new PointF(Width/2,Height);
			pp[3] = new PointF(Width/2,Height/2);

			e.Graphics.FillPolygon(br2,pp);

			//dreapta jos
			using LinearGradientBrush br3 =  new LinearGradientBrush(new RectangleF(Width/2,Height/2,Width/2,Height/2),
				_BackgroundColorEnd,_HoverInsideColorTop,LinearGradientMode.ForwardDiagonal);
			PointF[] ppp = new PointF[4];
			ppp[0] = new PointF(Width/2,Height/2);
			ppp[1] = new PointF(Width/2,Height);
			ppp[2] = new PointF(Width - _CornerFeather, Height);
			ppp[3] = new PointF(Width - _CornerFeather,Height/2);

			e.Graphics.FillPolygon(br3,ppp);

			//dreapta sus
			using LinearGradientBrush br4 =  new LinearGradientBrush(new RectangleF(Width/2,0,Width/2,Height/2),
				_HoverInsideColorTop,_BackgroundColorEnd,LinearGradientMode.BackwardDiagonal);
            PointF[] pppp;

			if(useFeather)
				pppp = new PointF[6];
			else
				pppp = new PointF[5];

			pppp[0] = new PointF((Width - _CornerFeather - _CornerFeather),0);
			pppp[1] = new PointF((Width/2),0);
			pppp[2] = new PointF((Width/2),Height/2);
			pppp[3] = new PointF((Width - _CornerFeather),Height/2);
			pppp[4] = new PointF((Width - _CornerFeather),_CornerFeather);

			if(useFeather)
			{
				pppp[5] = new PointF((Width - _CornerFeather - _CornerFeather/2),_CornerFeather/2);
			}

			e.Graphics.FillPolygon(br4,pppp);
		}

		

		private void PaintStyle2(PaintEventArgs e)
		{
			//stanga sus
			
			Color c = _BackgroundColorEnd;
			Color c2 = _HoverInsideColorTop;
			// The fields are overwritten for the duration of this method so the brushes below use
			// a fully transparent version of the top color. They are restored at the end, so
			// nothing between here and the restore may return early or throw without leaving the
			// fields changed.
			_BackgroundColorEnd = Color.FromArgb(0,_HoverInsideColorTop);

			using LinearGradientBrush br1 =  new LinearGradientBrush(new RectangleF(0,0,Width/2,Height/2),
				Color.Transparent,_BackgroundColorEnd,LinearGradientMode.Vertical);
			bool useFeather = true;
			if(_CornerFeather < 4)
				useFeather = false;

			PointF[] p;

			int i =0;

			// The count is 4 base points plus the top-left and top-right corner points, plus 2
			// bevel points when feathering. That gives 8 with feather and 6 without.
			if(useFeather)
				p = new PointF[8];
			else
				p = new PointF[6];

			p[i] = new PointF(_CornerFeather,_CornerFeather);i++;
			p[i] = new PointF(_CornerFeather, Height/2);i++;
			p[i] = new PointF(Width - _CornerFeather, Height/2);i++;
			p[i] = new PointF(Width - _CornerFeather,_CornerFeather);i++;

            


			if(useFeather)
			{
				p[i] = new PointF(Width - _CornerFeather - _CornerFeather/2,_CornerFeather/2);i++;
			}

			p[i] = new PointF(Width - _CornerFeather - _CornerFeather,0);i++;
			p[i] = new PointF(_CornerFeather + _CornerFeather,0);i++;
			if(useFeather)
			{
				p[i] = new PointF((_CornerFeather + _CornerFeather/2),_CornerFeather/2);i++;
			}



			e.Graphics.FillPolygon(br1,p);


			//stanga jos
			using LinearGradientBrush br2 =  new LinearGradientBrush(new RectangleF(0,Height/2,Width/2,Height/2),
				_BackgroundColorEnd,_HoverInsideColorTop,LinearGradientMode.ForwardDiagonal);
			PointF[] pp = new PointF[4];
			pp[0] = new PointF(_CornerFeather,Height/2);
			pp[1] = new PointF(_CornerFeather,Height);
			pp[2] = new PointF(Width/2,Height);
			pp[3] = new PointF(Width/2,Height/2);

			e.Graphics.FillPolygon(br2,pp);

			//dreapta jos
			using LinearGradientBrush br3 =  new LinearGradientBrush(new RectangleF(Width/2,Height/2,Width/2,Height/2),
				_BackgroundColorEnd,_HoverInsideColorTop,LinearGradientMode.BackwardDiagonal);
			PointF[] ppp = new PointF[4];
			ppp[0] = new PointF(Width/2,Height/2);
			ppp[1] = new PointF(Width/2,Height);
			ppp[2] = new PointF(Width - _CornerFeather, Height);
			ppp[3] = new PointF(Width - _CornerFeather,Height/2);

			e.Graphics.FillPolygon(br3,ppp);

			// This restores the colors saved above so the next paint and the property getters see
			// the user's values.
			_BackgroundColorEnd = c;
			_HoverInsideColorTop = c2; 
		}

		
		private void TabButton_MouseEnter(object sender, System.EventArgs e)
		{
			Cursor = Cursors.Hand;
			mouseOver = true;
			Refresh();
		}

		private void TabButton_MouseLeave(object sender, System.EventArgs e)
		{
			Cursor = Cursors.Default;
			mouseOver = false;
			Refresh();
		}

		private void kTabButton_Click(object sender, System.EventArgs e)
		{
			// Every kPanel among the siblings whose ID matches this tab's ID is brought to the
			// front. If several match, the last one enumerated ends on top.
			foreach(Control c in Parent.Controls)
			{
				if(c as kPanel != null)
				{
					if(((kPanel)c).ID == ID)
					{
						c.BringToFront();
					}
				}
			}

			// All sibling tabs, including this one, are deselected and repainted before this tab
			// is selected, so exactly one tab ends up selected.
			foreach(Control c in Parent.Controls)
			{
				if(c as kTabButton != null)
				{
					((kTabButton)c).IsSelected = false;
					c.Refresh();
				}
			}
			IsSelected = true;
			Refresh();

		}

		#region Properties

		#region Style

		/// <summary>
		/// Gets or sets the color of the border
		/// </summary>
		[System.ComponentModel.DefaultValue(typeof(Color), "196, 172, 145")]
		[System.ComponentModel.Category("briderex")]
		public Color HoverBorderColorStart
		{
			get 
			{
				return _HoverBorderColorStart;
			}
			set
			{
				_HoverBorderColorStart = value;
			}
		}

		/// <summary>
		/// Gets or sets the color of the border
		/// </summary>
		[System.ComponentModel.Category("briderex")]
		[System.ComponentModel.DefaultValue(typeof(Color), "254, 209, 94")]
		public Color HoverBorderColorEnd
		{
			get 
			{
				return _HoverBorderColorEnd;
			}
			set
			{
				_HoverBorderColorEnd = value;
			}
		}
		/// <summary>
		/// Gets or sets the feather of the corner
		/// </summary>
		[System.ComponentModel.Category("briderex")]
		[System.ComponentModel.DefaultValue(2)]
		public int CornerFeather
		{
			get 
			{
				return _CornerFeather;
			}
			set
			{
				_CornerFeather = value;
			}
		}


		/// <summary>
		/// Gets or sets the color of the border
		/// </summary>
		[System.ComponentModel.DefaultValue(typeof(Color), "AliceBlue")]
		[System.ComponentModel.Category("briderex")]
		public Color BorderColorInner
		{
			get 
			{
				return _BorderColorInner;
			}
			set
			{
				_BorderColorInner = value;
			}
		}

		/// <summary>
		/// Gets or sets the color of the border
		/// </summary>
		[System.ComponentModel.Category("briderex")]
		[System.ComponentModel.DefaultValue(typeof(Color), "141, 178, 227")]
		public Color BorderColorOuter
		{
			get 
			{
				return _BorderColorOuter;
			}
			set
			{
				_BorderColorOuter = value;
			}
		}


		/// <summary>
		/// Gets or sets the color of the background
		/// </summary>
		[System.ComponentModel.DefaultValue(typeof(Color), "235, 243, 254")]
		[System.ComponentModel.Category("briderex")]
		public Color BackgroundColorStart
		{
			get 
			{
				return _BackgroundColorStart;
			}
			set
			{
				_BackgroundColorStart = value;
			}
		}

		/// <summary>
		/// Gets or sets the color of the background
		/// </summary>
		[System.ComponentModel.DefaultValue(typeof(Color), "224, 233, 246")]
		[System.ComponentModel.Category("briderex")]
		public Color BackgroundColorEnd
		{
			get 
			{
				return _BackgroundColorEnd;
			}
			set
			{
				_BackgroundColorEnd = value;
			}
		}


		/// <summary>
		/// Gets or sets whether the tab is selected
		/// </summary>
		[System.ComponentModel.Category("briderex")]
		[System.ComponentModel.Description("Specifies the image that will be drawn for each font")]
		public bool IsSelected
		{
			get {return selected;}
			// Setting this does not repaint. Callers refresh the control themselves, as the click
			// handler does.
			set {selected = value;}
		}
		#endregion


		/// <summary>
		/// Gets or sets the text of the control
		/// </summary>
		[System.ComponentModel.Category("briderex")]
		public string TextCtrl
		{
			get 
			{
				return _Text; 
			}
			set 
			{ 
				_Text = value;
				// The size is recalculated immediately, using the same formula as OnPaint, so
				// rearrangeTabs below sees the new Width when it moves the following tabs.
				SizeF sizeOfTheString;
				using (Graphics g = CreateGraphics()) sizeOfTheString = g.MeasureString(_Text,Font);
				Width = (int)(textLocation(sizeOfTheString).X + sizeOfTheString.Width + 15);
				Height = 23;
				Refresh();

				TabControlEx tabEx = Parent as TabControlEx;
				if(tabEx != null)
					rearrangeTabs(tabEx,id,Location.X,Width);
			}
		}
		#endregion

		protected override void WndProc(ref Message m)
		{
			const int WM_KEYDOWN = 0x100;
			// A key-down message of the Delete key is consumed here and never reaches the base
			// control.
			if (m.Msg == WM_KEYDOWN && (int)m.WParam == (int)Keys.Delete)
			{
                Console.WriteLine("ffs");
				return;
			}
			base.WndProc(ref m);
		}

		public void rearrangeTabs(TabControlEx tabEx, int ID, int X, int Width)
		{
			kTabButton tab;
			bool exited;
			// Each pass looks for the tab whose id is one more than the last placed tab and puts
			// it flush to that tab's right edge. Passes repeat until no such tab is found, so a
			// run of consecutive ids is laid out left to right. A gap in the ids stops the chain.
			do
			{
				exited =true;
				foreach(System.Windows.Forms.Control c in tabEx.Controls)
				{
					if(c as kTabButton != null)
					{
						tab = (kTabButton) c;
						if(tab.id == ID+1)
						{
							// Only X changes. Each tab keeps its own Y.
							tab.Location = new Point(X + Width,tab.Location.Y);
							ID ++;
							X = tab.Location.X;
							Width = tab.Width;
							exited = false;
						}

					}
				}
			}while(exited != true);
		}


		[System.ComponentModel.Category("briderex")]
		[System.ComponentModel.DefaultValue(BackgroundStyles.Style1)]
		public BackgroundStyles BackgroundStyle
		{
			get 
			{ 
				return _BackgroundStyle;
			}
			set
			{
				_BackgroundStyle = value;
				Refresh();
			}
		}

		#region Component Designer generated code
		/// <summary> 
		/// Clean up any resources being used.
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
		#endregion

        #region Designer generated code
        private System.ComponentModel.IContainer components;

		/// <summary> 
		/// Required method for Designer support - do not modify 
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.SuspendLayout();
			// 
			// kTabButton
			// 
			this.BackColor = System.Drawing.Color.Transparent;
			this.Name = "kTabButton";
			this.Size = new System.Drawing.Size(11, 16);
			this.MouseEnter += new System.EventHandler(this.TabButton_MouseEnter);
			this.MouseLeave += new System.EventHandler(this.TabButton_MouseLeave);
			this.Click += new System.EventHandler(this.kTabButton_Click);
			this.ResumeLayout(false);
		}

        #endregion

        #region Enumerations

        public enum BackgroundStyles
		{
			Style1,
			Style2
		}
        #endregion

    }
}
