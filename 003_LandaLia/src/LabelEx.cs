/*
 * Hosts a kButton inside a ToolStrip, and the designer attribute allows it in every kind of strip.
 * The constructor fixes the size and sets the hosted control's corner and arrow settings. Each
 * public property only reads or writes the matching property on the hosted control, so the host
 * keeps no state of its own.
 */
using System.Windows.Forms;
using System.Windows.Forms.Design;
using System.Drawing;

namespace LandaLia
{
    [ToolStripItemDesignerAvailability(ToolStripItemDesignerAvailability.All)]
    public class LabelEx : ToolStripControlHost
    {
        Bitmap bmp;
        public LabelEx()
            : base(new kButton())
        {
            // AutoSize is switched off first so that the fixed 190 by 60 size on the next line is
            // kept.
            this.AutoSize = false;
            this.Size = new System.Drawing.Size(190, 60);

            this.ComboBoxProperties.CornerFeather = 1;
            this.ComboBoxProperties.HasArrow = false;
        }

        /// <summary>
        /// Every other property goes through this cast, and the `as` cast gives null if the hosted
        /// control is not a kButton.
        /// </summary>
        public kButton ComboBoxProperties
        {
            get
            {
                return Control as kButton;
            }
        }

        public Bitmap image
        {
            get
            {
                return this.ComboBoxProperties.Image;
            }

            set
            { this.ComboBoxProperties.Image = value; }
        }

        public bool isArrow 
        {
            get
            {
                return this.ComboBoxProperties.HasArrow;
            }

            set
            { this.ComboBoxProperties.HasArrow = value; }
           
        }

        public ImageDisplayStyle ImageDisplayStyle
        {
            get
            {
                return this.ComboBoxProperties.ButtonStyle;
            }

            set
            { this.ComboBoxProperties.ButtonStyle = value; }
        }

        public TextAlignement textAlignement
        {
            get
            {
                return this.ComboBoxProperties.ButtonAlignement;
            }

            set
            { this.ComboBoxProperties.ButtonAlignement = value; }
        }
    }
}
