/*
 * xUnit tests for the LandaLia controls, a list sorter, a data-bound list and a tab control, run
 * with test parallelization turned off for the whole assembly. Most of the control tests render
 * with DrawToBitmap and check single pixels, so they need no visible window. Other tests set
 * layout properties and check the sizes, corner flags and locations that are expected to follow.
 * The rest call the sorter's Compare method directly or check designer serialization through
 * TypeDescriptor.
 */
using System;
using System.Linq;
using System.Drawing;
using System.Windows.Forms;
using LandaLia;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

public class kButtonTests
{
    /// <summary>
    /// Exposes the protected mouse handlers. Release raises Click itself, because calling OnMouseUp
    /// directly does not raise Click in WinForms.
    /// </summary>
    class ClickableButton : kButton
    {
        public void Press() { OnMouseDown(new MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)); }
        public void Release() { OnMouseUp(new MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)); OnClick(EventArgs.Empty); }
    }

    /// <summary>
    /// DrawToBitmap paints the control into a bitmap of the same size, so the tests can read its
    /// pixels.
    /// </summary>
    static Bitmap Paint(kButton button)
    {
        var bitmap = new Bitmap(button.Width, button.Height);
        button.DrawToBitmap(bitmap, new Rectangle(0, 0, button.Width, button.Height));
        return bitmap;
    }

    [Fact]
    public void PaintsItsTextAndRaisesClick()
    {
        // No image is set, so only the text is laid out whatever the style.
        var button = new ClickableButton { Size = new Size(120, 40), TextCtrl = "show users", ButtonStyle = ImageDisplayStyle.ImageLeftTextRight };
        int clicks = 0;
        button.Click += (s, e) => clicks++;
        Bitmap normal = Paint(button);
        // The gradient colours are light, so the pixels that count as dark here come from the
        // text, which is drawn in ForeColor.
        int dark = 0;
        for (int x = 0; x < normal.Width; x++)
            for (int y = 0; y < normal.Height; y++)
                if (normal.GetPixel(x, y).GetBrightness() < 0.3f) dark++;
        Assert.True(dark > 20, "the text paints in the button");
        button.Press();
        // With a height of 40, OnPaint uses h=39, so the upper part is (int)(39*0.4)=15 pixels and
        // row 30 lies in the lower gradient, which changes to the pressed colours.
        Assert.NotEqual(normal.GetPixel(60, 30), Paint(button).GetPixel(60, 30));
        button.Release();
        // After the release the pixel is back to its normal colour, and exactly one Click has been
        // raised.
        Assert.Equal(normal.GetPixel(60, 30), Paint(button).GetPixel(60, 30));
        Assert.Equal(1, clicks);
    }
}

public class kButtonComboTests
{
    [Fact]
    public void RightArrowOverlapsTheLeftButtonByOnePixel()
    {
        var combo = new kButtonCombo { Size = new Size(136, 51) };
        combo.ArrowStyle = ArrowDisplayStyle.Right;
        // The left half is expected to be one pixel wider than the space left of the arrow half,
        // so their borders overlap, and the corners where they meet lose their bevel.
        Assert.Equal(new Size(136 - combo.kButtonRight.Width + 1, 51), combo.kButtonLeft.Size);
        Assert.False(combo.kButtonLeft.ShowCornerFeatherTopRight);
        Assert.False(combo.kButtonRight.ShowCornerFeatherTopLeft);
        Assert.True(combo.kButtonRight.ShowCornerFeatherBottomRight);
    }

    [Fact]
    public void BottomArrowTakesAStripAndResetsItsDistance()
    {
        // The arrow distance starts at 3 so the test can show that switching to Bottom resets it
        // to 8.
        var combo = new kButtonCombo { Size = new Size(136, 51), ArrowDistance = 3 };
        combo.ArrowStyle = ArrowDisplayStyle.Bottom;
        Assert.Equal(22, combo.kButtonRight.Height);
        Assert.Equal(8, combo.ArrowDistance);
        Assert.Equal(new Size(136, 51 - 22 + 1), combo.kButtonLeft.Size);
        Assert.False(combo.kButtonLeft.ShowCornerFeatherBottomLeft);
        Assert.False(combo.kButtonRight.ShowCornerFeatherTopRight);
    }

    [Fact]
    public void BackFromBottomTheArrowIsAStripAgain()
    {
        // Going to Bottom and back is expected to give the arrow part its 22-pixel width again,
        // not keep the bottom layout.
        var combo = new kButtonCombo { Size = new Size(136, 51) };
        combo.ArrowStyle = ArrowDisplayStyle.Bottom;
        combo.ArrowStyle = ArrowDisplayStyle.Right;
        Assert.Equal(22, combo.kButtonRight.Width);
        Assert.Equal(new Size(136 - 22 + 1, 51), combo.kButtonLeft.Size);
    }

    [Fact]
    public void HoverOnOneHalfLightsTheOther()
    {
        var combo = new kButtonCombo();
        // Cleared first, so the assertion shows that hovering the left half set it and does not
        // depend on the starting state.
        combo.kButtonRight.LightColor = false;
        // OnMouseEnter is protected, so it is called through reflection on the left half.
        typeof(Control).GetMethod("OnMouseEnter", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance)
            .Invoke(combo.kButtonLeft, new object[] { EventArgs.Empty });
        Assert.True(combo.kButtonRight.LightColor);
    }
}

public class ListViewColumnSorterTests
{
    /// <summary>
    /// The first cell becomes the item text, and each further cell becomes a subitem.
    /// </summary>
    static ListViewItem Row(params string[] cells) { return new ListViewItem(cells); }

    [Fact]
    public void NumbersCompareByValueAndTextIgnoresCase()
    {
        var sorter = new ListViewColumnSorter { SortColumn = 1, Order = SortOrder.Ascending };
        // Text comparison would put "10" before "9", so a positive result shows that numeric cells
        // are compared by value.
        Assert.True(sorter.Compare(Row("a", "10"), Row("b", "9")) > 0);
        Assert.Equal(0, sorter.Compare(Row("a", "Smith"), Row("b", "SMITH")));
        sorter.Order = SortOrder.Descending;
        Assert.True(sorter.Compare(Row("a", "10"), Row("b", "9")) < 0);
        // With SortOrder.None every pair compares equal.
        sorter.Order = SortOrder.None;
        Assert.Equal(0, sorter.Compare(Row("a", "1"), Row("b", "2")));
    }

    [Fact]
    public void MissingColumnComparesEqual()
    {
        // No row has a fourth column, and the comparison is expected to give 0 and not throw.
        var sorter = new ListViewColumnSorter { SortColumn = 3, Order = SortOrder.Ascending };
        Assert.Equal(0, sorter.Compare(Row("a"), Row("b")));
    }
}

public class ListViewSortingExTests
{
    [Fact]
    public void ATableOfOneColumnGivesItsValuesAsItems()
    {
        var set = new System.Data.DataSet();
        var table = set.Tables.Add();
        table.Columns.Add("name");
        table.Rows.Add("alice");
        table.Rows.Add("bob");
        // A one-column table is expected to fill the list with one item per row, in row order.
        var list = new ListViewSortingEx { DataSource_DataSet = set };
        Assert.Equal(new[] { "alice", "bob" }, list.Items.Cast<ListViewItem>().Select(item => item.Text).ToArray());
    }
}

public class PanelTests
{
    [Fact]
    public void APanelWithoutAGradientShareStillPaints()
    {
        // A share of 0 must still paint; the centre pixel is expected to be non-transparent.
        var panel = new kPanel { Size = new Size(100, 60), GradientShare = 0f };
        var bitmap = new Bitmap(100, 60);
        panel.DrawToBitmap(bitmap, new Rectangle(0, 0, 100, 60));
        Assert.NotEqual(0, bitmap.GetPixel(50, 30).A);
    }

    [Fact]
    public void ACornerFeatherOtherThanTheDefaultIsSaved()
    {
        var panel = new kInsidePanel();
        // ShouldSerializeValue tells whether the designer would save the property, false at its
        // default and true once it differs.
        var feather = System.ComponentModel.TypeDescriptor.GetProperties(panel)["CornerFeather"];
        Assert.False(feather.ShouldSerializeValue(panel));
        panel.CornerFeather = 5;
        Assert.True(feather.ShouldSerializeValue(panel));
    }
}

public class TabControlExTests
{
    [Fact]
    public void TabsLineUpInIdOrderAfterTheLabel()
    {
        // The tabs are added out of ID order to show that the layout sorts them by ID.
        var tabs = new TabControlEx { ShowPicture = false };
        var second = new kTabButton { ID = 1, TextCtrl = "second" };
        var first = new kTabButton { ID = 0, TextCtrl = "first" };
        tabs.Controls.Add(second);
        tabs.Controls.Add(first);
        tabs.Controls.Add(new kPanel { ID = 0 });
        tabs.Controls.Add(new kPanel { ID = 1 });
        // The label is 10 wide, so the first tab is expected at x=10 and each following tab right
        // after the one before it.
        tabs.LabelWidth = new Size(10, 23);
        Assert.Equal(new Point(10, 1), first.Location);
        Assert.Equal(new Point(10 + first.Width, 1), second.Location);
        // A new image widens its tab at once, and the following tab moves by the new width.
        int narrow = first.Width;
        // A 40-pixel-wide image is expected to widen the tab by 30 at once.
        first.Image = new Bitmap(40, 10);
        Assert.Equal(narrow + 30, first.Width);
        Assert.Equal(new Point(10 + first.Width, 1), second.Location);
    }

    [Fact]
    public void LabelWidthReadsBackWhatWasSet()
    {
        var tabs = new TabControlEx { LabelWidth = new Size(40, 23) };
        Assert.Equal(new Size(40, 23), tabs.LabelWidth);
    }

    [Fact]
    public void APanelWithoutItsTabIsLaidOut()
    {
        var tabs = new TabControlEx();
        var panel = new kPanel { ID = 3 };
        tabs.Controls.Add(panel);
        // Adding the tab control to a form forces layout; a panel whose ID has no tab is expected
        // to stay in place without an exception.
        new Form().Controls.Add(tabs);
        Assert.Same(panel, tabs.Controls[0]);
    }

    [Fact]
    public void AHiddenLogoIsNotPainted()
    {
        var logo = new Bitmap(20, 20);
        using (var g = Graphics.FromImage(logo)) g.Clear(Color.Red);
        // The red logo would cover (100,50) to (119,69), so (110,60) lies inside it and must not
        // be red once ShowLogo is false.
        var tabs = new TabControlEx { Size = new Size(200, 100), ShowPicture = false, LogoPicturebox = logo, LogoPictureboxLocation = new Point(100, 50) };
        tabs.ShowLogo = false;
        var bitmap = new Bitmap(200, 100);
        tabs.DrawToBitmap(bitmap, new Rectangle(0, 0, 200, 100));
        Assert.NotEqual(Color.Red.ToArgb(), bitmap.GetPixel(110, 60).ToArgb());
    }
}
