using System;
using System.Drawing;
using System.Windows.Forms;
using LandaLia;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

public class kButtonTests
{
    class ClickableButton : kButton
    {
        public void Press() { OnMouseDown(new MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)); }
        public void Release() { OnMouseUp(new MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)); OnClick(EventArgs.Empty); }
    }

    static Bitmap Paint(kButton button)
    {
        var bitmap = new Bitmap(button.Width, button.Height);
        button.DrawToBitmap(bitmap, new Rectangle(0, 0, button.Width, button.Height));
        return bitmap;
    }

    [Fact]
    public void PaintsItsTextAndRaisesClick()
    {
        var button = new ClickableButton { Size = new Size(120, 40), TextCtrl = "show users", ButtonStyle = ImageDisplayStyle.ImageLeftTextRight };
        int clicks = 0;
        button.Click += (s, e) => clicks++;
        Bitmap normal = Paint(button);
        int dark = 0;
        for (int x = 0; x < normal.Width; x++)
            for (int y = 0; y < normal.Height; y++)
                if (normal.GetPixel(x, y).GetBrightness() < 0.3f) dark++;
        Assert.True(dark > 20, "the text paints in the button");
        button.Press();
        Assert.NotEqual(normal.GetPixel(60, 30), Paint(button).GetPixel(60, 30));
        button.Release();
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
        Assert.Equal(new Size(136 - combo.kButtonRight.Width + 1, 51), combo.kButtonLeft.Size);
        Assert.False(combo.kButtonLeft.ShowCornerFeatherTopRight);
        Assert.False(combo.kButtonRight.ShowCornerFeatherTopLeft);
        Assert.True(combo.kButtonRight.ShowCornerFeatherBottomRight);
    }

    [Fact]
    public void BottomArrowTakesAStripAndResetsItsDistance()
    {
        var combo = new kButtonCombo { Size = new Size(136, 51), ArrowDistance = 3 };
        combo.ArrowStyle = ArrowDisplayStyle.Bottom;
        Assert.Equal(22, combo.kButtonRight.Height);
        Assert.Equal(8, combo.ArrowDistance);
        Assert.Equal(new Size(136, 51 - 22 + 1), combo.kButtonLeft.Size);
        Assert.False(combo.kButtonLeft.ShowCornerFeatherBottomLeft);
        Assert.False(combo.kButtonRight.ShowCornerFeatherTopRight);
    }

    [Fact]
    public void HoverOnOneHalfLightsTheOther()
    {
        var combo = new kButtonCombo();
        combo.kButtonRight.LightColor = false;
        typeof(Control).GetMethod("OnMouseEnter", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance)
            .Invoke(combo.kButtonLeft, new object[] { EventArgs.Empty });
        Assert.True(combo.kButtonRight.LightColor);
    }
}

public class ListViewColumnSorterTests
{
    static ListViewItem Row(params string[] cells) { return new ListViewItem(cells); }

    [Fact]
    public void NumbersCompareByValueAndTextIgnoresCase()
    {
        var sorter = new ListViewColumnSorter { SortColumn = 1, Order = SortOrder.Ascending };
        Assert.True(sorter.Compare(Row("a", "10"), Row("b", "9")) > 0);
        Assert.Equal(0, sorter.Compare(Row("a", "Smith"), Row("b", "SMITH")));
        sorter.Order = SortOrder.Descending;
        Assert.True(sorter.Compare(Row("a", "10"), Row("b", "9")) < 0);
        sorter.Order = SortOrder.None;
        Assert.Equal(0, sorter.Compare(Row("a", "1"), Row("b", "2")));
    }

    [Fact]
    public void MissingColumnComparesEqual()
    {
        var sorter = new ListViewColumnSorter { SortColumn = 3, Order = SortOrder.Ascending };
        Assert.Equal(0, sorter.Compare(Row("a"), Row("b")));
    }
}

public class TabControlExTests
{
    [Fact]
    public void TabsLineUpInIdOrderAfterTheLabel()
    {
        var tabs = new TabControlEx { ShowPicture = false };
        var second = new kTabButton { ID = 1, TextCtrl = "second" };
        var first = new kTabButton { ID = 0, TextCtrl = "first" };
        tabs.Controls.Add(second);
        tabs.Controls.Add(first);
        tabs.Controls.Add(new kPanel { ID = 0 });
        tabs.Controls.Add(new kPanel { ID = 1 });
        tabs.LabelWidth = new Size(10, 23);
        Assert.Equal(new Point(10, 1), first.Location);
        Assert.Equal(new Point(10 + first.Width, 1), second.Location);
    }
}
