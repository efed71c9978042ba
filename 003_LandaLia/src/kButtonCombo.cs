/*
 * Joins two kButton children into one split button. kButtonLeft carries the text and image, and
 * kButtonRight carries the arrow and sits either at the right edge or along the bottom. Repaint
 * lays the pair out from ArrowStyle and the combo's four corner flags; it runs from the
 * constructor, from every Resize, and from the setters of those flags and of ArrowStyle. Gradient
 * and border properties are relays: their getters read kButtonLeft and their setters write both
 * children. Mouse enter and leave handlers on each half light up the other half.
 */
#region Using

using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using System.Drawing.Design;

#endregion //Using

namespace LandaLia
{
    public class kButtonCombo : System.Windows.Forms.UserControl
    {
  private System.ComponentModel.IContainer components;
  /// <summary>
  /// These are public fields, so callers can reach each half directly. Changes made that way skip
  /// the mirroring done by the combo's properties, and those properties' getters then report
  /// kButtonLeft's values only.
  /// </summary>
  public kButton kButtonLeft;
  public kButton kButtonRight;
  /// <summary>
  /// Read by Repaint: Bottom moves kButtonRight to the bottom edge, and every other value,
  /// including the default Right, docks it at the right.
  /// </summary>
  private ArrowDisplayStyle arrowStyle = ArrowDisplayStyle.Right;

    #region Variables

    /// <summary>
    /// The combo's own corner flags. Repaint hands each one to whichever child owns that outer
    /// corner and keeps the inner corners, where the halves meet, switched off.
    /// </summary>
    private bool showCornerFeatherTopLeft = true;
    private bool showCornerFeatherTopRight = true;
    private bool showCornerFeatherBottomLeft = true;
    private bool showCornerFeatherBottomRight = true;

    #endregion

    #region Constructor (1x)  --  kButtonCombo

    /// <summary>
    /// Constructor
    /// </summary>
    public kButtonCombo()
    {
      // InitializeComponent must run first, because Repaint dereferences the two child buttons it
      // creates; Repaint(true) then applies the layout for the default Right style.
      InitializeComponent();
      Repaint(true);
    }

    #endregion

    /// <summary>
    /// kButtonRight is docked, so only its fixed 22-pixel thickness is set. kButtonLeft is placed
    /// by hand at the origin and sized to the remaining space plus one pixel, so the halves overlap
    /// by one row or column and no gap shows between them.
    /// </summary>
    private void Repaint(bool ForceRefresh)
    {
      // In Bottom style the combo's top corners go to kButtonLeft and its bottom corners to
      // kButtonRight.
      if (ArrowStyle == ArrowDisplayStyle.Bottom)
      {
        // left button
        kButtonRight.Dock = DockStyle.Bottom;
        kButtonRight.ArrowStyle = ArrowDisplayStyle.Bottom;
        kButtonLeft.ShowCornerFeatherTopLeft = this.ShowCornerFeatherTopLeft;
        kButtonLeft.ShowCornerFeatherTopRight = this.ShowCornerFeatherTopRight;
        kButtonLeft.ShowCornerFeatherBottomLeft = false;
        kButtonLeft.ShowCornerFeatherBottomRight = false;
        // Each Repaint in Bottom style, including each one caused by a resize, sets the arrow
        // offset back to 8 and replaces any value set through ArrowDistance.
        kButtonRight.ArrowDistance = 8;
        // Height is set before kButtonLeft is sized because the next lines read it; in a combo 60
        // high, kButtonRight takes rows 38 to 59 and kButtonLeft gets 60 - 22 + 1 = 39 rows, 0 to
        // 38.
        kButtonRight.Height = 22;

        kButtonLeft.Location = new Point(0, 0);
        kButtonLeft.Size = new Size(this.Width, this.Height - kButtonRight.Height + 1);
        kButtonRight.ShowCornerFeatherBottomLeft = this.ShowCornerFeatherBottomLeft;
        kButtonRight.ShowCornerFeatherBottomRight = this.ShowCornerFeatherBottomRight;
        kButtonRight.ShowCornerFeatherTopLeft = false;
        kButtonRight.ShowCornerFeatherTopRight = false;
      }
      else
      {
        // In Right style the combo's right-hand corners go to kButtonRight and its left-hand
        // corners to kButtonLeft.
        kButtonRight.Dock = DockStyle.Right;
        kButtonRight.ArrowStyle = ArrowDisplayStyle.Right;
        // Back from bottom docking the arrow button still has the combo's full width.
        kButtonRight.Width = 22;
        kButtonRight.ShowCornerFeatherBottomRight = ShowCornerFeatherBottomRight;
        kButtonRight.ShowCornerFeatherBottomLeft = false;
        kButtonRight.ShowCornerFeatherTopRight = ShowCornerFeatherTopRight;
        kButtonRight.ShowCornerFeatherTopLeft = false;
        kButtonLeft.Location = new Point(0,0) ;
        // At the designer size of 136 by 51, kButtonRight is docked at x = 114 and kButtonLeft
        // gets 136 - 22 + 1 = 115 columns, 0 to 114, covering the arrow button's first column.
        kButtonLeft.Size = new Size(this.Width - kButtonRight.Width + 1, this.Height);
        kButtonLeft.ShowCornerFeatherBottomRight = false;
        kButtonLeft.ShowCornerFeatherBottomLeft = ShowCornerFeatherBottomLeft;
        kButtonLeft.ShowCornerFeatherTopRight = false;
        kButtonLeft.ShowCornerFeatherTopLeft = ShowCornerFeatherTopLeft;
      }
      // The resize handler passes false; the constructor and the property setters pass true, so a
      // changed setting shows at once.
      if(ForceRefresh) 
        this.Refresh();
    }

    /// <summary>
    /// kButtonLeft is not docked, so its size has to be recomputed here whenever the combo changes
    /// size; kButtonRight follows its edge through docking.
    /// </summary>
    private void kButtonCombo_Resize(object sender, System.EventArgs e)
    {
      Repaint(false);
    }

    /// <summary>
    /// Hovering either half highlights the other half too, so the pair lights up as one control.
    /// Each child lights itself up on its own OnMouseEnter.
    /// </summary>
    private void kButtonRight_MouseEnter(object sender, System.EventArgs e)
    {
      // Refresh repaints the partner at once, so its highlight matches the half under the pointer.
      kButtonLeft.LightColor = true;
      kButtonLeft.Refresh();
    }

    private void kButtonRight_MouseLeave(object sender, System.EventArgs e)
    {
      // This mirrors the enter handler: the partner loses its highlight as the pointer leaves this
      // half.
      kButtonLeft.LightColor = false;
      kButtonLeft.Refresh();
    }

    private void kButtonLeft_MouseEnter(object sender, System.EventArgs e)
    {
      // The same pairing in the other direction: hovering the main half lights the arrow half.
      kButtonRight.LightColor = true;
      kButtonRight.Refresh();
    }

    private void kButtonLeft_MouseLeave(object sender, System.EventArgs e)
    {
      kButtonRight.LightColor = false;
      kButtonRight.Refresh();
    }

        #region Properties

        #region Properties, Gradient

    /// <summary>
    /// GradientTopStart
    /// </summary>
    [
      Category("briderex"),
      DefaultValue(typeof(Color), "255, 241, 191")
    ]
    public Color GradientUpperColorStart
    {
      // Gradient getters read kButtonLeft only; the halves agree as long as every change goes
      // through these setters. DefaultValue only tells the designer which value counts as default
      // for serialization and Reset; it does not assign the colour.
      get { return kButtonLeft.GradientUpperColorStart; }
      set 
      { 
        kButtonLeft.GradientUpperColorStart = value;
        kButtonRight.GradientUpperColorStart = value;
      }
    }

    /// <summary>
    /// GradientTopEnd
    /// </summary>
    [
      Category("briderex"),
      DefaultValue(typeof(Color), "255, 237, 176")
    ]
    public Color GradientUpperColorEnd
    {
      get { return kButtonLeft.GradientUpperColorEnd; }
      set 
      { 
        kButtonLeft.GradientUpperColorEnd = value;
        kButtonRight.GradientUpperColorEnd = value;
      }
    }

    /// <summary>
    /// GradientUpperColorStartPressed
    /// </summary>
    [
      Category("briderex"),
      DefaultValue(typeof(Color), "253, 209, 165"),
    ]
    public Color GradientUpperColorStartPressed
    {
      get { return kButtonLeft.GradientUpperColorStartPressed; }
      set
      {
        kButtonLeft.GradientUpperColorStartPressed = value;
        kButtonRight.GradientUpperColorStartPressed = value;
      }
    }

    /// <summary>
    /// GradientUpperColorEndPressed
    /// </summary>
    [
      Category("briderex"),
      DefaultValue(typeof(Color), "250, 169, 93"),
    ]
    public Color GradientUpperColorEndPressed
    {
      get { return kButtonLeft.GradientUpperColorEndPressed; }
      set
      {
        kButtonLeft.GradientUpperColorEndPressed = value;
        kButtonRight.GradientUpperColorEndPressed = value;
      }
    }


    /// <summary>
    /// GradientUpperColorHoverStart
    /// </summary>
    [
      Category("briderex"),
      DefaultValue(typeof(Color), "254, 253, 242"),
    ]
    public Color GradientUpperColorStartLight
    {
      get { return kButtonLeft.GradientUpperColorStartLight; }
      set
      {
        kButtonLeft.GradientUpperColorStartLight = value;
        kButtonRight.GradientUpperColorStartLight = value;
      }
    }

    /// <summary>
    /// GradientUpperColorHoverEnd
    /// </summary>
    [
      Category("briderex"),
      DefaultValue(typeof(Color), "255, 247, 220"),
    ]
    public Color GradientUpperColorEndLight
    {
      get { return kButtonLeft.GradientUpperColorEndLight; }
      set
      {
        kButtonLeft.GradientUpperColorEndLight = value;
        kButtonRight.GradientUpperColorEndLight = value;
      }
    }

    /// <summary>
    /// GradientUpperAppearence
    /// </summary>
    [
      Category("briderex"),
      DefaultValue(LinearGradientMode.Vertical)
    ]
    public LinearGradientMode GradientUpperAppearence
    {
      get { return kButtonLeft.GradientUpperAppearence; }
      set 
      { 
        kButtonLeft.GradientUpperAppearence = value;
        kButtonRight.GradientUpperAppearence = value;
      }
    }

    /// <summary>
    /// GradientBottomStart
    /// </summary>
    [
      Category("briderex"),
      DefaultValue(typeof(Color), "255, 223, 113")
    ]
    public Color GradientLowerColorStart
    {
      get { return kButtonLeft.GradientLowerColorStart; }
      set 
      { 
        kButtonLeft.GradientLowerColorStart = value;
        kButtonRight.GradientLowerColorStart = value;
      }
    }

    /// <summary>
    /// GradientBottomEnd
    /// </summary>
    [
      Category("briderex"),
      DefaultValue(typeof(Color), "255, 233, 166")
    ]
    public Color GradientLowerColorEnd
    {
      get { return kButtonLeft.GradientLowerColorEnd; }
      set 
      { 
        kButtonLeft.GradientLowerColorEnd = value;
        kButtonRight.GradientLowerColorEnd = value;
      }
    }


    /// <summary>
    /// Like the other gradient colours, this one is read from kButtonLeft and written to both
    /// halves.
    /// </summary>
    [
    Category("briderex"),
    DefaultValue(typeof(Color), "251, 159, 53"),
    ]
    public Color GradientLowerColorStartPressed
    {
      get { return kButtonLeft.GradientLowerColorStartPressed; }
      set
      {
        kButtonLeft.GradientLowerColorStartPressed = value;
        kButtonRight.GradientLowerColorStartPressed = value;
      }
    }

    /// <summary>
    /// GradientLowerColorEndPressed
    /// </summary>
    [
      Category("briderex"),
      DefaultValue(typeof(Color), "251, 225, 151"),
    ]
    public Color GradientLowerColorEndPressed
    {
      get { return kButtonLeft.GradientLowerColorEndPressed; }
      set
      {
        kButtonLeft.GradientLowerColorEndPressed = value;
        kButtonRight.GradientLowerColorEndPressed = value;
      }
    }


    /// <summary>
    /// GradientLowerColorHoverStart
    /// </summary>
    [
      Category("briderex"),
      DefaultValue(typeof(Color), "255, 242, 204"),
    ]
    public Color GradientLowerColorStartLight
    {
      get { return kButtonLeft.GradientLowerColorStartLight; }
      set
      {
        kButtonLeft.GradientLowerColorStartLight = value;
        kButtonRight.GradientLowerColorStartLight = value;
      }
    }

    /// <summary>
    /// GradientLowerColorHoverEnd
    /// </summary>
    [
      Category("briderex"),
      DefaultValue(typeof(Color), "254, 245, 218"),
    ]
    public Color GradientLowerColorEndLight
    {
      get { return kButtonLeft.GradientLowerColorEndLight; }
      set
      {
        kButtonLeft.GradientLowerColorEndLight = value;
        kButtonRight.GradientLowerColorEndLight = value;
      }
    }

    /// <summary>
    /// GradientLowerAppearence
    /// </summary>
    [
      Category("briderex"),
      DefaultValue(LinearGradientMode.Vertical)
    ]
    public LinearGradientMode GradientLowerAppearence
    {
      get { return kButtonLeft.GradientLowerAppearence; }
      set 
      { 
        kButtonLeft.GradientLowerAppearence = value;
        kButtonRight.GradientLowerAppearence = value;
      }
    }

    /// <summary>
    /// GradientShare
    /// </summary>
    [
      Category("briderex"),
      DefaultValue(0.4f)
    ]
    public float GradientShare
    {
      get { return kButtonLeft.GradientShare; }
      set 
      { 
        kButtonLeft.GradientShare = value;
        kButtonRight.GradientShare = value;
      }
    }

        #endregion //Properties, Gradient

        #region Properties, Boarder

    /// <summary>
    /// BorderColorInner
    /// </summary>
    [
      Category("briderex"),
      DefaultValue(typeof(Color), "LightYellow")
    ]
    public Color BorderColorInner
    {
      get { return kButtonLeft.BorderColorInner; }
      set 
      { 
        kButtonLeft.BorderColorInner = value;
        kButtonRight.BorderColorInner = value;
      }
    }

    /// <summary>
    /// BorderColorOuter
    /// </summary>
    [
      Category("briderex"),
      DefaultValue(typeof(Color), "219, 206, 153")
    ]
    public Color BorderColorOuter
    {
      get { return kButtonLeft.BorderColorOuter; }
      set 
      { 
        kButtonLeft.BorderColorOuter = value;
        kButtonRight.BorderColorOuter = value;
      }
    }

    /// <summary>
    /// CornerFeather
    /// </summary>
    [
      Category("briderex"),
      DefaultValue(2)
    ]
    public int CornerFeather
    {
      // The feather amount goes to both children, while whether each corner shows it is decided
      // per child by Repaint from the four flags below.
      get { return kButtonLeft.CornerFeather; }
      set 
      { 
        kButtonLeft.CornerFeather = value;
        kButtonRight.CornerFeather = value;
      }
    }

    /// <summary>
    /// ShowCornerFeatherTopLeft
    /// </summary>
    [
      Category("briderex"),
      DefaultValue(true)
    ]
    public bool ShowCornerFeatherTopLeft
    {
      get { return showCornerFeatherTopLeft; }
      set
      {
        showCornerFeatherTopLeft = value;
        // These flags are stored on the combo and reach the children only through Repaint, which
        // decides which child owns each corner, so the setter reruns Repaint instead of writing a
        // child.
        Repaint(true);
      }
    }

    /// <summary>
    /// ShowCornerFeatherTopRight
    /// </summary>
    [
      Category("briderex"),
      DefaultValue(true)
    ]
    public bool ShowCornerFeatherTopRight
    {
      get { return showCornerFeatherTopRight; }
      set
      {
        showCornerFeatherTopRight = value;
        Repaint(true);
      }
    }

    /// <summary>
    /// ShowCornerFeatherBottomLeft
    /// </summary>
    [
      Category("briderex"),
      DefaultValue(true)
    ]
    public bool ShowCornerFeatherBottomLeft
    {
      get { return showCornerFeatherBottomLeft; }
      set
      {
        showCornerFeatherBottomLeft = value;
        Repaint(true);
      }
    }

    /// <summary>
    /// ShowCornerFeatherBottomRight
    /// </summary>
    [
      Category("briderex"),
      DefaultValue(true)
    ]
    public bool ShowCornerFeatherBottomRight
    {
      get { return showCornerFeatherBottomRight; }
      set
      {
        showCornerFeatherBottomRight = value;
        Repaint(true);
      }
    }

        #endregion //Properties, Boarder

        #region Properties, Texts

    /// <summary>
    /// Button-Text
    /// </summary>
    [
      Category("briderex"),
      DefaultValue("kButton")
    ]
    public string TextCtrl
    {
      // Text, image, style, disabled colour and alignment go to kButtonLeft only;
      // InitializeComponent gives kButtonRight empty text.
      get { return kButtonLeft.TextCtrl; }
      set { kButtonLeft.TextCtrl = value; }
    }

    /// <summary>
    /// Image for Button, Size = 16x16
    /// </summary>
    [Category("briderex")] 
    public Bitmap Image
    {
      get { return kButtonLeft.Image; }
      set { kButtonLeft.Image = value; }
    }


    /// <summary>
    /// ImageDisplayStyle
    /// </summary>
    [
      Category("briderex"),
      DefaultValue(ImageDisplayStyle.ImageAboveText)
    ]
    public ImageDisplayStyle ButtonStyle
    {
      get { return kButtonLeft.ButtonStyle; }
      set
      {
        kButtonLeft.ButtonStyle = value;
        // Refresh on the combo repaints it together with both children after the style change.
        this.Refresh();
      }
    }

    /// <summary>
    /// Text for Button, if Button is NOT Enabled
    /// </summary>
    [
      Category("briderex"),
      DefaultValue(typeof(Color), "Gray")
    ]
    public Color TextDisabled
    {
      get { return kButtonLeft.TextDisabled; }
      set { kButtonLeft.TextDisabled = value; }
    }

        /// <summary>
        /// Alignement for Button-Text
        /// </summary>
        /// 
    [
      Category("briderex"),
      DefaultValue(TextAlignement.Center)
    ]
    public TextAlignement ButtonAlignement
    {
      get { return kButtonLeft.ButtonAlignement; }
            set { kButtonLeft.ButtonAlignement = value; }
    }

    #endregion //Properties, Texts

        #region Properties, Arrow

    /// <summary>
    /// ArrowStyle
    /// </summary>
    [
      Category("briderex"),
      DefaultValue(ArrowDisplayStyle.Right)
    ]
    public ArrowDisplayStyle ArrowStyle
    {
      get { return arrowStyle; }
      set
      {
        // Repaint re-docks kButtonRight and resizes kButtonLeft for the new style.
        arrowStyle = value;
        Repaint(true);
      }
    }

    /// <summary>
    /// Arrow - DistanceUponButton in pixels
    /// </summary>
    [
      Category("briderex"),
      DefaultValue(8)
    ]
    public int ArrowDistance
    {
      // Arrow geometry lives on kButtonRight, the only child created with HasArrow set.
      get { return kButtonRight.ArrowDistance; }
      set { kButtonRight.ArrowDistance = value; }
    }

    /// <summary>
    /// ArrowSize
    /// </summary>
    [
      Category("briderex"),
      DefaultValue(typeof(Size), "8, 4")
    ]
    public Size ArrowSize
    {
      get { return kButtonRight.ArrowSize; }
      set { kButtonRight.ArrowSize = value; }
    }


        #endregion //Properties, Arrow

        #endregion //Properties

        /// <summary>
        /// Dispose.
        /// </summary>
        /// <param name="disposing">Put this to True.</param>
        protected override void Dispose(bool disposing)
        {
            // Disposes the components container; the two child buttons are in Controls, and the
            // base Control.Dispose disposes child controls.
            if(disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }


        #region Designer
        /// <summary>
        /// Creates and configures both children, adds them, and hooks Resize last, so setting the
        /// starting Size here does not call Repaint before the constructor does. kButtonLeft is
        /// added first, which gives it the front of the z-order and puts it on top in the one-pixel
        /// overlap that Repaint leaves.
        /// </summary>
        private void InitializeComponent()
        {
            this.kButtonLeft = new LandaLia.kButton();
            this.kButtonRight = new LandaLia.kButton();
            this.SuspendLayout();
            // 
            // kButtonLeft
            // 
            this.kButtonLeft.BackColor = System.Drawing.Color.Transparent;
            this.kButtonLeft.ButtonStyle = LandaLia.ImageDisplayStyle.PlainText;
            this.kButtonLeft.CornerFeather = 1;
            this.kButtonLeft.Image = global::LandaLia.Properties.Resources.image_na;
            this.kButtonLeft.Location = new System.Drawing.Point(0, 0);
            this.kButtonLeft.Name = "kButtonLeft";
            this.kButtonLeft.Size = new System.Drawing.Size(99, 51);
            this.kButtonLeft.TabIndex = 0;
            this.kButtonLeft.MouseEnter += new System.EventHandler(this.kButtonLeft_MouseEnter);
            this.kButtonLeft.MouseLeave += new System.EventHandler(this.kButtonLeft_MouseLeave);
            // 
            // kButtonRight
            // 
            this.kButtonRight.BackColor = System.Drawing.Color.Transparent;
            this.kButtonRight.ButtonStyle = LandaLia.ImageDisplayStyle.PlainText;
            this.kButtonRight.CornerFeather = 1;
            this.kButtonRight.Dock = System.Windows.Forms.DockStyle.Right;
            this.kButtonRight.HasArrow = true;
            this.kButtonRight.Image = global::LandaLia.Properties.Resources.image_na;
            this.kButtonRight.Location = new System.Drawing.Point(114, 0);
            this.kButtonRight.Name = "kButtonRight";
            this.kButtonRight.OnClickColor = false;
            this.kButtonRight.Size = new System.Drawing.Size(22, 51);
            this.kButtonRight.TabIndex = 1;
            this.kButtonRight.TextCtrl = "";
            this.kButtonRight.MouseEnter += new System.EventHandler(this.kButtonRight_MouseEnter);
            this.kButtonRight.MouseLeave += new System.EventHandler(this.kButtonRight_MouseLeave);
            // 
            // kButtonCombo
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.kButtonLeft);
            this.Controls.Add(this.kButtonRight);
            this.Name = "kButtonCombo";
            this.Size = new System.Drawing.Size(136, 51);
            this.Resize += new System.EventHandler(this.kButtonCombo_Resize);
            this.ResumeLayout(false);

		}
		#endregion
	}
}
