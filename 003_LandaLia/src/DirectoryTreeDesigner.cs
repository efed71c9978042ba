/*
 * Provides design-time editing for TabControlEx through two designer verbs, which add or remove a
 * pair made of a kTabButton and a docked kPanel that share an ID. Initialize caches the edited
 * control and the designer host, and the add verb depends on both, so the verbs work only after a
 * TabControlEx has been initialized. IDs are zero-based positions. They are counted from the
 * existing children when a pair is created and shifted down after a removal. Tabs are laid out
 * left to right in ID order, starting after label1, and the lookup helpers scan the child controls
 * linearly, returning the first match or null.
 */
using System;
using System.Windows.Forms.Design;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Windows.Forms;

namespace LandaLia
{
    public class DirectoryTreeDesigner : ParentControlDesigner
    {
        /// <summary>
        /// Set only when the edited control is a TabControlEx; onAddTabPage creates the new panel
        /// and tab through it, so they become named components of the design container.
        /// </summary>
        private IDesignerHost mDesignerHost = null;
        /// <summary>
        /// The same object as Control once Initialize has seen a TabControlEx; the layout helpers
        /// read its label1 and pictureBox.
        /// </summary>
        public TabControlEx tabEx;
        /// <summary>
        /// Holds the panel built by the most recent Add TabPage.
        /// </summary>
        private kPanel kPan;
        /// <summary>
        /// Holds the tab built by the most recent Add TabPage.
        /// </summary>
        private kTabButton kTab;
        /// <summary>
        /// Returned by Verbs, so the two entries added in the constructor appear on the designer's
        /// verb menu.
        /// </summary>
        DesignerVerbCollection myVerbs = new DesignerVerbCollection();

        public DirectoryTreeDesigner()
        {
            myVerbs.Add(new DesignerVerb("Add TabPage", new EventHandler(onAddTabPage)));
            myVerbs.Add(new DesignerVerb("Remove TabPage", new EventHandler(removeTab)));
        }

        public override void Initialize(IComponent component)
        {
            base.Initialize(component);

            // Only a TabControlEx gets the cached references that the verb handlers rely on.
            if (Control is TabControlEx)
            {
                tabEx = this.Component as TabControlEx;
                mDesignerHost = (IDesignerHost)GetService(typeof(IDesignerHost));

                // The header pieces are raised first and the kPanels after them, so existing
                // panels end up above the picture boxes and the label in z-order.
                tabEx.pictureBox.BringToFront();
                tabEx.label1.BringToFront();
                tabEx.pictureBox2.BringToFront();
                BringALLtoFront();


                // The default design size, applied each time the designer initializes.
                tabEx.Width = 300;
                tabEx.Height = 200;
            }
        }

        public override DesignerVerbCollection Verbs
        {
            get
            {
                return myVerbs;
            }
        }

        /// <summary>
        /// Appends 1, 2, 3 and so on to the prefix until the reference service knows no component
        /// by that name. With panel1 and panel2 taken the result is panel3, and a gap is reused: if
        /// only panel2 exists, panel1 is returned.
        /// </summary>
        protected string GenerateNewPaneName(string typeofCtrl)
        {
            int id = 1;
            bool needAgain;
            IReferenceService referenceService =
                GetService(typeof(IReferenceService)) as IReferenceService;
            string name;

            do
            {
                name = (typeofCtrl + id.ToString());
                needAgain = referenceService.GetReference(name) != null;
                id++;
            } while (needAgain);

            return name;
        }

        /// <summary>
        /// Counts the kTabButton children. It is called before the new tab is added, so the count
        /// is the new tab's zero-based ID: two existing tabs give ID 2.
        /// </summary>
        protected int generateIDtab()
        {
            int id = 0;
            kTabButton tab;

            for (int i = 0; i < Control.Controls.Count; i++)
            {
                tab = Control.Controls[i] as kTabButton;

                if (tab != null)
                {
                    id++;
                }
            }
            return id;
        }

        /// <summary>
        /// Counts the kPanel children before the new panel is added, giving its zero-based ID the
        /// same way the tab count does.
        /// </summary>
        protected int generateIDpanel()
        {
            int id = 0;
            kPanel pan;

            for (int i = 0; i < Control.Controls.Count; i++)
            {
                pan = Control.Controls[i] as kPanel;
                if (pan != null)
                {
                    id++;
                }
            }
            return id;
        }

        /// <summary>
        /// X starts at label1's current width and grows by the width of each existing tab, and Y
        /// follows the last tab found. With a label 10 wide and tabs 60 and 50 wide, the new tab
        /// goes at X 120; with no tabs it sits right of the label, one pixel below the label's top.
        /// </summary>
        protected System.Drawing.Point generateLocation()
        {
            int id = Control.Controls.Count;

            System.Drawing.Point loc = new System.Drawing.Point(
                tabEx.label1.Width, tabEx.label1.Location.Y + 1);

            kTabButton tab;
            if (id != 0)
            {
                for (int i = 0; i < id; i++)
                {
                    tab = Control.Controls[i] as kTabButton;
                    if (tab != null)
                    {
                        loc.X += tab.Width;
                        loc.Y = tab.Location.Y;
                    }
                }
            }
            return loc;
        }

        /// <summary>
        /// Raises the kPanel children in the order they are found; Initialize uses this to keep
        /// panels above the header controls.
        /// </summary>
        protected void BringALLtoFront()
        {
            kPanel pan;

            for (int i = 0; i < Control.Controls.Count; i++)
            {
                pan = Control.Controls[i] as kPanel;
                if (pan != null)
                {
                    pan.BringToFront();
                }
            }
        }

        /// <summary>
        /// Raises the kPanel whose ID matches. onAddTabPage passes 0, so the first panel stays on
        /// top after each addition.
        /// </summary>
        protected void BringToFront(int ID)
        {
            kPanel pan;

            for (int i = 0; i < tabEx.Controls.Count; i++)
            {


                pan = tabEx.Controls[i] as kPanel;

                if (pan != null && pan.ID == ID)
                {

                    pan.BringToFront();
                }
            }
        }

        /// <summary>
        /// Returns the first tab with IsSelected set, or null when no tab is selected; removeTab
        /// does nothing in that case.
        /// </summary>
        private kTabButton getSelectedTab()
        {
            kTabButton tab;

            for (int i = 0; i < Control.Controls.Count; i++)
            {
                tab = Control.Controls[i] as kTabButton;

                if (tab != null && tab.IsSelected)
                {
                    return tab;
                }
            }
            return null;
        }

        /// <summary>
        /// Returns the first tab with the given ID, or null; removeTab uses it while renumbering.
        /// </summary>
        private kTabButton getTabByID(int ID)
        {
            kTabButton tab;

            for (int i = 0; i < Control.Controls.Count; i++)
            {
                tab = Control.Controls[i] as kTabButton;

                if (tab != null && tab.ID == ID)
                {
                    return tab;
                }
            }
            return null;
        }

        /// <summary>
        /// Returns the first panel with the given ID, or null; a tab and its panel are paired only
        /// by this shared ID.
        /// </summary>
        private kPanel getPanelById(int ID)
        {
            kPanel pan;

            for (int i = 0; i < Control.Controls.Count; i++)
            {
                pan = Control.Controls[i] as kPanel;

                if (pan != null && pan.ID == ID)
                {
                    return pan;
                }
            }
            return null;
        }

        /// <summary>
        /// Chains tabs by ID. Each pass looks for the tab whose ID is one above the last one
        /// placed, puts it at StartFrom just under pictureBox, and advances StartFrom by its width.
        /// Passing -1 starts with tab 0, and the loop ends after a pass that places nothing, so a
        /// gap in the IDs leaves later tabs where they are. With StartFrom 10 and tabs 0 (60 wide)
        /// and 1 (50 wide), the tabs land at X 10 and 70.
        /// </summary>
        private void rearrangeTabs(TabControlEx tabEx, int ID, int StartFrom)
        {
            kTabButton tab;
            bool done = true;

            do
            {
                done = true;
                for (int i = 0; i < tabEx.Controls.Count; i++)
                {
                    tab = tabEx.Controls[i] as kTabButton;
                    if (tab != null && tab.ID == ID + 1)
                    {
                        // Tab 0 is marked selected here; the flags of the other tabs are left as
                        // they were.
                        if (tab.ID == 0)
                        {
                            tab.IsSelected = true;
                        }
                        tab.Location = new System.Drawing.Point(StartFrom,
                        tabEx.pictureBox.Height + 1);

                        ID += 1;
                        StartFrom += tab.Width;
                        done = false;
                    }
                }
            } while (!done);
        }

        protected void onAddTabPage(Object sender, System.EventArgs e)
        {
            // Names are chosen before creation, so each new component gets a name not yet used in
            // the design container.
            string tmpname = GenerateNewPaneName("panel");
            kPan = mDesignerHost.CreateComponent(typeof(kPanel), tmpname) as kPanel;

            tmpname = GenerateNewPaneName("tab");
            kTab = mDesignerHost.CreateComponent(typeof(kTabButton), tmpname) as kTabButton;

            // From here on label1 may grow to 30 pixels wide; generateLocation reads the label's
            // current Width.
            tabEx.label1.MaximumSize = new System.Drawing.Size(30, 23);
            kTab.Location = generateLocation();

            // The tab shows its own generated name, such as tab1.
            kTab.TextCtrl = tmpname;
            kTab.ID = generateIDtab();
            // The first tab added gets ID 0 and starts selected.
            if (kTab.ID == 0)
            {
                kTab.IsSelected = true;
            }

            this.Control.Controls.Add(kTab);

            // The panel records the horizontal span of its tab: a tab at X 120 that is 60 wide
            // gives ButtonLeft 120 and ButtonRight 180.
            kPan.ShowButton = true;
            kPan.ButtonLeft = kTab.Location.X;
            kPan.ButtonRight = kTab.Width + kTab.Location.X;
            // The ID is counted before the panel is added, so it matches the tab's ID as long as
            // tabs and panels have been kept in pairs.
            kPan.ID = generateIDpanel();
            kPan.Dock = DockStyle.Fill;
            this.Control.Controls.Add(kPan);

            // The new panel is raised and then panel 0 is raised over it, so after every addition
            // panel 0 is the one on top.
            kPan.BringToFront();
            BringToFront(0);
        }

        /// <summary>
        /// Removes the selected tab together with the panel that shares its ID, then closes the gap
        /// by lowering every higher ID by one: IDs 0, 1, 2, 3 with 1 removed become 0, 1, 2. If no
        /// panel has that ID, neither control is disposed and only the layout is redone.
        /// </summary>
        protected void removeTab(Object sender, System.EventArgs e)
        {

            kTabButton tabtoRemove = getSelectedTab();
            if (tabtoRemove != null)
            {
                int rID = tabtoRemove.ID;

                kPanel panel = getPanelById(tabtoRemove.ID);
                if (panel != null)
                {
                    panel.Dispose();

                    tabtoRemove.Dispose();

                    // The child count bounds the loop and stays above the highest ID, because the
                    // header controls and both tabs and panels are counted. The loop only moves
                    // upward, so a control that has already been renumbered is never matched a
                    // second time.
                    for (int i = rID + 1; i < this.Control.Controls.Count; i++)
                    {
                        panel = getPanelById(i);
                        if (panel != null)
                        {
                            panel.ID -= 1;
                        }

                        tabtoRemove = getTabByID(i);
                        if (tabtoRemove != null)
                        {
                            tabtoRemove.ID -= 1;
                        }
                    }

                }
                // Runs even when no panel was found; starting from label1.Width, it packs the
                // remaining tabs and marks tab 0 selected.
                rearrangeTabs(tabEx, -1, tabEx.label1.Width);
            }
        }
    }

    #region Enumerations

    /// <summary>
    /// ImageLeftTextRight is a second name for ImageBeforeText with the same value, so PlainText
    /// takes the next value, 2.
    /// </summary>
    public enum ImageDisplayStyle
    {
        ImageAboveText,
        ImageBeforeText,
        ImageLeftTextRight = ImageBeforeText,
        PlainText
    }

    /// <summary>
    /// FarCenter shares the value of Right, so the two compare equal.
    /// </summary>
    public enum TextAlignement
    {
        Left,
        Center,
        Right,
        FarCenter = Right
    }

    public enum ArrowDisplayStyle
    {
        Bottom,
        Right
    }

    #endregion
}
