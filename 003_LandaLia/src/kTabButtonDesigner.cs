/*
 * Gives kTabButton its design-time behavior. Pressing a tab in the designer selects it and shows
 * its panel, and the Delete key is swallowed while the tab has focus.
 */
using System.Windows.Forms;
using System.Windows.Forms.Design;
using System.ComponentModel;
using System.Drawing.Design;
using System.ComponentModel.Design;


namespace LandaLia
{
    public class kTabButtonDesigner : ControlDesigner
    {
        #region Declarations

        private kTabButton ktab;
        #endregion

        public kTabButtonDesigner() : base()
        { }

        public override void Initialize(System.ComponentModel.IComponent component)
        {
            base.Initialize(component);
        }

        /// <summary>
        /// A press raises the kPanel that shares this tab's ID, clears IsSelected on all sibling
        /// tabs, selects this one and repaints the parent. base.OnMouseDragBegin is not called, so
        /// the base handling for a drag start is not run.
        /// </summary>
        protected override void OnMouseDragBegin(int x, int y)
        {
            ktab = (kTabButton)Control;
            kPanel pan;

            // The tab must have a parent; a panel and its tab are matched only by ID.
            for (int i = 0; i < ktab.Parent.Controls.Count; i++)
            {
                pan = ktab.Parent.Controls[i] as kPanel;

                if (pan != null && pan.ID == ktab.ID)
                {
                    pan.BringToFront();
                }
            }

            kTabButton tab;

            for (int i = 0; i < ktab.Parent.Controls.Count; i++)
            {
                tab = ktab.Parent.Controls[i] as kTabButton;

                if (tab != null)
                {
                    tab.IsSelected = false;
                }
            }

            ktab.IsSelected = true;
            ktab.Parent.Refresh();

        }

        protected override void WndProc(ref System.Windows.Forms.Message m)
        {
            const int WM_KEYDOWN = 0x100;
            // The Delete key is dropped so that key press never reaches the designer while this
            // tab has focus.
            if (m.Msg == WM_KEYDOWN)
            {
                if ((int)m.WParam == (int)Keys.Delete)
                {
                    return;
                }
            }
            base.WndProc(ref m);

        }

    }
}
