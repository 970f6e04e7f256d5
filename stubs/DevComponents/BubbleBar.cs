// Stand-in for DevComponents DotNetBar (commercial WinForms suite): BubbleBar, a row of image buttons
// (the selected tab's BubbleButtons) that enlarges the one under the mouse, shows its tooltip and raises
// its Click with a ClickEventArgs.
using System;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;

namespace DevComponents.DotNetBar
{
    /// <summary>Arguments of a BubbleButton click.</summary>
    public class ClickEventArgs : EventArgs
    {
        public ClickEventArgs(MouseButtons button) { Button = button; }
        public MouseButtons Button { get; }
    }

    public delegate void ClickEventHandler(object sender, ClickEventArgs e);

    /// <summary>One image button of a BubbleBarTab.</summary>
    public class BubbleButton : Component
    {
        public string Name { get; set; }
        public Image Image { get; set; }
        public Image ImageLarge { get; set; }
        public string TooltipText { get; set; }
        public event ClickEventHandler Click;
        internal void RaiseClick(ClickEventArgs e) { Click?.Invoke(this, e); }
    }

    public class BubbleButtonCollection : Collection<BubbleButton>
    {
        public void AddRange(BubbleButton[] buttons) { foreach (var b in buttons) Add(b); }
    }

    /// <summary>A tab of a BubbleBar, holding its buttons.</summary>
    public class BubbleBarTab : Component
    {
        public BubbleBarTab(IContainer container) { container?.Add(this); }
        public string Name { get; set; }
        public string Text { get; set; }
        public Color BackColor { get; set; }
        public Color BackColor2 { get; set; }
        public Color DarkBorderColor { get; set; }
        public Color LightBorderColor { get; set; }
        public Color TextColor { get; set; }
        public eTabItemColor PredefinedColor { get; set; }
        public BubbleButtonCollection Buttons { get; } = new BubbleButtonCollection();
    }

    public class BubbleBarTabCollection : Collection<BubbleBarTab> { }

    /// <summary>Border colour of the tab under the mouse or of the selected tab.</summary>
    public class BubbleBarColors
    {
        public Color BorderColor { get; set; }
    }

    public class BubbleBar : Control, ISupportInitialize
    {
        private readonly ToolTip _tip = new ToolTip();
        private BubbleButton _hot;

        public BubbleBar() { DoubleBuffered = true; ResizeRedraw = true; }

        public eBubbleButtonAlignment Alignment { get; set; }
        public bool AntiAlias { get; set; }
        public ElementStyle BackgroundStyle { get; } = new ElementStyle();
        public ElementStyle ButtonBackAreaStyle { get; } = new ElementStyle();
        public Size ImageSizeNormal { get; set; } = new Size(24, 24);
        public string LicenseKey { get; set; }
        public BubbleBarColors MouseOverTabColors { get; } = new BubbleBarColors();
        public BubbleBarColors SelectedTabColors { get; } = new BubbleBarColors();
        public BubbleBarTab SelectedTab { get; set; }
        public BubbleBarTabCollection Tabs { get; } = new BubbleBarTabCollection();
        /// <summary>
        /// The tooltip font and the two tooltip colours are only stored. The tooltip shows in the
        /// plain system ToolTip style, unlike DotNetBar, which draws its tooltip with these
        /// settings.
        /// </summary>
        public Font TooltipFont { get; set; }
        public Color TooltipOutlineColor { get; set; }
        public Color TooltipTextColor { get; set; }
        public void BeginInit() { }
        public void EndInit() { Invalidate(); }

        private BubbleBarTab CurrentTab => SelectedTab ?? (Tabs.Count > 0 ? Tabs[0] : null);

        // Buttons sit side by side, centred, in the button area at the top or bottom of the bar.
        private Rectangle ButtonBounds(int index, int count)
        {
            var s = ImageSizeNormal;
            int gap = 6, total = count * s.Width + (count - 1) * gap;
            int x = (Width - total) / 2 + index * (s.Width + gap);
            int y = Alignment == eBubbleButtonAlignment.Bottom ? Height - s.Height - ButtonBackAreaStyle.PaddingBottom - 4 : ButtonBackAreaStyle.PaddingTop + 4;
            return new Rectangle(x, y, s.Width, s.Height);
        }

        private BubbleButton HitTest(Point p)
        {
            var tab = CurrentTab;
            if (tab == null) return null;
            for (int i = 0; i < tab.Buttons.Count; i++)
            {
                var r = ButtonBounds(i, tab.Buttons.Count);
                r.Inflate(3, 3);
                if (r.Contains(p)) return tab.Buttons[i];
            }
            return null;
        }

        /// <summary>
        /// Only the current tab's buttons and their back area are painted. DotNetBar's BubbleBar
        /// also draws the tab strip with each tab's text, so here no tab can be clicked to switch
        /// tabs. BackgroundStyle, MouseOverTabColors and SelectedTabColors are not used in
        /// painting, and neither is any tab colour other than BackColor and TextColor.
        /// </summary>
        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            var g = e.Graphics;
            if (AntiAlias) g.SmoothingMode = SmoothingMode.AntiAlias;
            var tab = CurrentTab;
            if (tab == null || tab.Buttons.Count == 0) return;
            var first = ButtonBounds(0, tab.Buttons.Count);
            var last = ButtonBounds(tab.Buttons.Count - 1, tab.Buttons.Count);
            var area = Rectangle.FromLTRB(first.Left - ButtonBackAreaStyle.PaddingLeft - 3, first.Top - ButtonBackAreaStyle.PaddingTop - 3,
                                          last.Right + ButtonBackAreaStyle.PaddingRight + 3, last.Bottom + ButtonBackAreaStyle.PaddingBottom + 3);
            if (!ButtonBackAreaStyle.BackColor.IsEmpty)
                using (var b = new SolidBrush(ButtonBackAreaStyle.BackColor)) g.FillRectangle(b, area);
            if (!ButtonBackAreaStyle.BorderColor.IsEmpty)
                using (var p = new Pen(ButtonBackAreaStyle.BorderColor)) g.DrawRectangle(p, area);
            for (int i = 0; i < tab.Buttons.Count; i++)
            {
                var btn = tab.Buttons[i];
                var r = ButtonBounds(i, tab.Buttons.Count);
                if (btn == _hot) r.Inflate(3, 3);
                var img = btn == _hot && btn.ImageLarge != null ? btn.ImageLarge : btn.Image;
                if (img != null) g.DrawImage(img, r);
                else
                {
                    // No image given: a small tile with the button's initial stands for it.
                    using (var b = new SolidBrush(tab.BackColor.IsEmpty ? SystemColors.ControlLight : tab.BackColor)) g.FillRectangle(b, r);
                    g.DrawRectangle(SystemPens.ControlDark, r);
                    var t = string.IsNullOrEmpty(btn.TooltipText) ? "?" : btn.TooltipText.Substring(0, 1);
                    TextRenderer.DrawText(g, t, Font, r, tab.TextColor.IsEmpty ? ForeColor : tab.TextColor,
                                          TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter);
                }
            }
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            var hot = HitTest(e.Location);
            if (hot == _hot) return;
            _hot = hot;
            _tip.SetToolTip(this, hot?.TooltipText);
            Invalidate();
        }

        protected override void OnMouseLeave(EventArgs e)
        {
            base.OnMouseLeave(e);
            _hot = null;
            Invalidate();
        }

        protected override void OnMouseClick(MouseEventArgs e)
        {
            base.OnMouseClick(e);
            HitTest(e.Location)?.RaiseClick(new ClickEventArgs(e.Button));
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing) _tip.Dispose();
            base.Dispose(disposing);
        }
    }
}
