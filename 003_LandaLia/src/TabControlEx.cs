/*
 * Draws a header band and hosts tab buttons and their panels, with DirectoryTreeDesigner attached
 * for design-time editing. The constructor adds three fixed children: a top picture box, a logo
 * picture box and a narrow label that marks where the row of tabs begins. rearrangeTabs places the
 * tabs in ID order. The row starts at the label's X plus its maximum width, and the tabs sit just
 * below the top picture box, or at Y 1 when it is hidden. Each property that changes the label
 * size, the picture box size or its visibility runs that layout again, and InitLayout also raises
 * panel 0 and marks tab 0 selected.
 */
using System.Windows.Forms;
using System.ComponentModel;
using System.Drawing;

namespace LandaLia
{
    [Designer(typeof(LandaLia.DirectoryTreeDesigner))]
    public class TabControlEx : Control
    {
        #region Declarations
        /// <summary>
        /// Read by OnPaint to decide on the black band, and by rearrangeTabs to choose the tabs' Y.
        /// </summary>
        private bool showPicture = true;
        private bool showLogo = true;
        /// <summary>
        /// DirectoryTreeDesigner reads and raises these three children directly.
        /// </summary>
        public PictureBox pictureBox = new PictureBox();
        public Label label1 = new Label();
        public PictureBox pictureBox2 = new PictureBox();
        #endregion

        #region Construtor

        public TabControlEx()
        {
            // Double buffering, with all painting done in WM_PAINT and user paint turned on, lets
            // OnPaint draw the band without flicker; transparent back colors are also allowed.
            SetStyle(ControlStyles.DoubleBuffer, true);
            SetStyle(ControlStyles.AllPaintingInWmPaint, true);
            SetStyle(ControlStyles.UserPaint, true);
            SetStyle(ControlStyles.SupportsTransparentBackColor, true);

            // AutoSize is off so the size set below holds; the 10-pixel maximum width is where the
            // tab row starts.
            label1.AutoSize = false;
            label1.BackColor = Color.Transparent;
            label1.Dock = DockStyle.Top;
            label1.MaximumSize = new System.Drawing.Size(10, 23);
            label1.Size = new System.Drawing.Size(10, 23);
            label1.Margin = new Padding(0, 0, 3, 0);
            label1.BackColor = Color.Transparent;

            this.pictureBox.Location = new System.Drawing.Point(0, 0);
            this.pictureBox.Name = "pictureBox";
            this.pictureBox.Size = new System.Drawing.Size(200, 30);
            this.pictureBox.SizeMode = PictureBoxSizeMode.AutoSize;
            this.pictureBox.TabIndex = 2;
            this.pictureBox.Dock = DockStyle.Top;
            this.pictureBox.BackColor = Color.Transparent;

            // The logo sits 2 pixels in from the top-left corner, over the top band.
            this.pictureBox2.Location = new System.Drawing.Point(2, 2);
            this.pictureBox2.Name = "pictureBox";
            this.pictureBox2.Size = new System.Drawing.Size(30, 30);
            this.pictureBox2.SizeMode = PictureBoxSizeMode.AutoSize;
            this.pictureBox2.BackColor = Color.Transparent;

            Controls.Add(this.pictureBox);
            Controls.Add(this.pictureBox2);
            Controls.Add(this.label1);
        }

        #endregion

        #region Overrides
        /// <summary>
        /// Raises the header controls, then the panels with panel 0 last, and lays the tabs out
        /// from label1's X plus its maximum width: a label at X 0 with maximum width 10 puts tab 0
        /// at X 10.
        /// </summary>
        protected override void InitLayout()
        {
            base.InitLayout();
            pictureBox.BringToFront();
            pictureBox2.BringToFront();
            label1.BringToFront();
            BringAllToFront();
            rearrangeTabs(this, -1, label1.Location.X + label1.MaximumSize.Width);
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            // The black fill covers the top picture box's rectangle from the origin; with
            // ShowPicture off, the band is neither filled nor reserved for the tabs.
            if (showPicture)
            {
                e.Graphics.FillRectangle(Brushes.Black, new Rectangle(new Point(0, 0), this.pictureBox.Size));
            }
            // The logo image is also drawn directly at pictureBox2's location.
            if (showLogo && pictureBox2.Image != null)
            {
                e.Graphics.DrawImage(pictureBox2.Image, this.LogoPictureboxLocation);
            }
        }
        #endregion

        #region Helper methods

        /// <summary>
        /// bringing the right group to front
        /// </summary>
        private void BringAllToFront()
        {
            // Raises every panel, then panel 0 last so it ends up on top; tab 0 is marked selected
            // and others cleared. A panel without a tab of the same ID is only raised.
            kPanel kpan;
            kPanel ktemp = null;

            for (int i = 0; i < this.Controls.Count; i++)
            {
                kpan = this.Controls[i] as kPanel;

                if (kpan != null)
                {
                    if (kpan.ID == 0)
                    {
                        ktemp = kpan;
                    }

                    kpan.BringToFront();

                    kTabButton ktab = getTabByID(kpan.ID);
                    if (ktab == null) continue;

                    if (ktab.ID == 0)
                    {
                        ktab.IsSelected = true;
                    }
                    else
                    {
                        ktab.IsSelected = false;
                    }
                }
            }

            if (ktemp != null)
            {
                ktemp.BringToFront();
            }
        }

        /// <summary>
        /// returning the right kTabButton in GUI
        /// </summary>
        private kTabButton getTabByID(int ID)
        {
            kTabButton tab;

            // A linear scan in which the first tab with the ID wins; null means no tab has it, and
            // BringAllToFront then skips that panel's tab.
            for (int i = 0; i < Controls.Count; i++)
            {
                tab = Controls[i] as kTabButton;

                if (tab != null && tab.ID == ID)
                {
                    return tab;
                }
            }
            return null;
        }

        /// <summary>
        /// rearranging tabs according to their order of ID
        /// </summary>
        private void rearrangeTabs(TabControlEx tabEx, int ID, int StartFrom)
        {
            kTabButton tab;
            bool done = true;

            // Each pass places the tab with the next ID after the last one placed and moves
            // StartFrom past it. The loop stops after a pass finds none, so tabs after a gap in
            // the IDs are not moved. This version leaves IsSelected alone.
            do
            {
                done = true;
                for (int i = 0; i < tabEx.Controls.Count; i++)
                {
                    tab = tabEx.Controls[i] as kTabButton;
                    if (tab != null && tab.ID == ID + 1)
                    {
                        // With the band shown, tabs sit one pixel below it: a 30-pixel-high
                        // picture box gives Y 31.
                        if (showPicture)
                        {
                            tab.Location = new Point(StartFrom, this.pictureBox.Height + 1);
                        }
                        else
                        {
                            tab.Location = new Point(StartFrom, 1);
                        }
                        ID += 1;
                        StartFrom += tab.Width;
                        done = false;
                    }
                }
            } while (!done);
        }
        #endregion

        #region Properties
        /// <summary>
        /// choose a right picture for your pictureBox2
        /// </summary>
        public Image LogoPicturebox
        {
            get
            {
                return this.pictureBox2.Image;
            }
            set
            {
                // Raised so the logo stays above the other children after its image changes.
                this.pictureBox2.Image = value;
                this.pictureBox2.BringToFront();
            }
        }

        /// <summary>
        /// choose a right location for your pictureBox2
        /// </summary>
        public Point LogoPictureboxLocation
        {
            get
            {
                return this.pictureBox2.Location;
            }
            set
            {
                // OnPaint also draws the logo image at this location.
                this.pictureBox2.Location = value;
                this.pictureBox2.BringToFront();
            }
        }

        /// <summary>
        /// set the right size of the label
        /// </summary>
        public Size LabelWidth
        {
            get
            {
                return label1.MaximumSize;
            }
            set
            {
                // Only MaximumSize changes. The tabs move to start at the label's X plus the new
                // width, so Size(40, 23) with the label at X 0 starts tab 0 at X 40.
                label1.MaximumSize = value;
                rearrangeTabs(this, -1, label1.Location.X + label1.MaximumSize.Width);
            }
        }

        /// <summary>
        /// choose about hiding or showing pictureBox
        /// </summary>
        [Description("when set to true the pictureBox is displayed")]
        public bool ShowPicture
        {
            get
            {
                return showPicture;
            }
            set
            {
                showPicture = value;
                // Hides or shows the band, reflows the tabs to the matching Y, and repaints so the
                // black fill appears or disappears.
                if (showPicture == false)
                {
                    pictureBox.Hide();
                    rearrangeTabs(this, -1, label1.Location.X + label1.MaximumSize.Width);
                    Refresh();
                    return;
                }
                else
                {
                    pictureBox.Show();
                    rearrangeTabs(this, -1, label1.Location.X + label1.MaximumSize.Width);
                    Refresh();
                }
            }
        }

        /// <summary>
        /// choose your pictureBox size
        /// </summary>
        public Size TopPictureboxHeight
        {
            get
            {
                return pictureBox.Size;
            }
            set
            {
                // The tabs are reflowed because their Y depends on pictureBox.Height.
                pictureBox.Size = value;
                rearrangeTabs(this, -1, label1.Location.X + label1.MaximumSize.Width);
            }
        }

        /// <summary>
        /// choose showing or hiding pictureBox2
        /// </summary>
        public bool ShowLogo
        {
            get
            {
                return showLogo;
            }
            set
            {
                // The visibility of pictureBox2 follows the flag, and OnPaint also checks it
                // before drawing the logo directly.
                showLogo = value;
                if (showLogo == true)
                {
                    pictureBox2.Visible = true;
                }
                else
                {
                    pictureBox2.Visible = false;
                }
            }
        }
        #endregion
    }
}
