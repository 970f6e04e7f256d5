// Stand-in for DevComponents DotNetBar (commercial WinForms suite): ButtonX, LabelX, PanelEx, TextBoxX and
// ComboBoxEx as the plain Windows Forms controls they extend, with the style members the designers set.
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;

namespace DevComponents.DotNetBar
{
    /// <summary>Push button (a plain Button); like DotNetBar's, its image stands left of the text.</summary>
    public class ButtonX : Button
    {
        // Only where there is an image: Mono draws no mnemonic underline beside one.
        protected override void OnCreateControl()
        {
            if (Image != null) TextImageRelation = TextImageRelation.ImageBeforeText;
            base.OnCreateControl();
        }
        public eButtonColor ColorTable { get; set; }
        public eDotNetBarStyle Style { get; set; }
    }

    /// <summary>Label (a plain Label).</summary>
    public class LabelX : Label
    {
        public ElementStyle BackgroundStyle { get; } = new ElementStyle();
    }

    /// <summary>Panel painted with a two-colour gradient and an optional single-line border.</summary>
    public class PanelEx : Panel
    {
        public PanelEx() { DoubleBuffered = true; ResizeRedraw = true; }
        public Color CanvasColor { get; set; } = SystemColors.Control;
        public eDotNetBarStyle ColorSchemeStyle { get; set; }
        public DialogResult DialogResult { get; set; }
        public bool ShowFocusRectangle { get; set; }
        public ItemStyle Style { get; } = new ItemStyle();

        protected override void OnPaintBackground(PaintEventArgs e)
        {
            var r = ClientRectangle;
            if (r.Width <= 0 || r.Height <= 0) return;
            var c2 = Style.BackColor2.Color.IsEmpty || Style.BackColor2.Color.A == 0 ? BackColor : Style.BackColor2.Color;
            using (var b = new LinearGradientBrush(r, BackColor, c2, Style.GradientAngle))
                e.Graphics.FillRectangle(b, r);
            if (Style.Border == eBorderType.SingleLine && Style.BorderColor.Color.A != 0)
                using (var p = new Pen(Style.BorderColor.Color))
                    e.Graphics.DrawRectangle(p, 0, 0, r.Width - 1, r.Height - 1);
        }
    }
}

namespace DevComponents.DotNetBar.Controls
{
    /// <summary>Text box (a plain TextBox).</summary>
    public class TextBoxX : TextBox
    {
        public ElementStyle Border { get; } = new ElementStyle();
    }

    /// <summary>Combo box (a plain ComboBox).</summary>
    public class ComboBoxEx : ComboBox
    {
        public eDotNetBarStyle Style { get; set; }

        // DotNetBar draws its owner-drawn items itself; so does this stand-in (the item's text).
        protected override void OnDrawItem(DrawItemEventArgs e)
        {
            base.OnDrawItem(e);
            if (e.Index < 0 || e.Index >= Items.Count) return;
            e.DrawBackground();
            TextRenderer.DrawText(e.Graphics, GetItemText(Items[e.Index]), e.Font, e.Bounds, e.ForeColor,
                TextFormatFlags.Left | TextFormatFlags.VerticalCenter | TextFormatFlags.SingleLine);
            e.DrawFocusRectangle();
        }
    }
}
