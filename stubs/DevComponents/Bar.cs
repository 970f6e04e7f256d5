// Stand-in for DevComponents DotNetBar (commercial WinForms suite): the Bar container (here used as a
// status bar) and its CircularProgressItem, a spinning "donut" with a text beside it.
using System;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;

namespace DevComponents.DotNetBar
{
    /// <summary>An item that a Bar lays out and paints.</summary>
    public abstract class BaseItem : Component
    {
        public string Name { get; set; }
        public string Text { get; set; }
        internal Bar Owner { get; set; }
        internal abstract int Measure(Graphics g, Font font, int height);
        internal abstract void Paint(Graphics g, Font font, Rectangle bounds);
        internal virtual void Tick() { }
        protected void Refresh() { var o = Owner; if (o != null && o.IsHandleCreated) o.Invalidate(); }
    }

    /// <summary>Items of a Bar; adding one makes the bar its owner.</summary>
    public class SubItemsCollection : Collection<BaseItem>
    {
        private readonly Bar _owner;
        internal SubItemsCollection(Bar owner) { _owner = owner; }
        public void AddRange(BaseItem[] items) { foreach (var i in items) Add(i); }
        protected override void InsertItem(int index, BaseItem item)
        {
            item.Owner = _owner;
            base.InsertItem(index, item);
            _owner.Invalidate();
        }
    }

    /// <summary>A strip that paints its items left to right and animates running progress items.</summary>
    public class Bar : Control, ISupportInitialize
    {
        private Timer _timer;

        public Bar()
        {
            Items = new SubItemsCollection(this);
            DoubleBuffered = true;
            ResizeRedraw = true;
        }
        public SubItemsCollection Items { get; }
        public bool AntiAlias { get; set; }
        public eBarType BarType { get; set; }
        public bool Stretch { get; set; }
        public eDotNetBarStyle Style { get; set; }
        public void BeginInit() { }
        public void EndInit() { }

        protected override void OnHandleCreated(EventArgs e)
        {
            base.OnHandleCreated(e);
            // The timer lives on the thread that shows the bar, so it ticks in that thread's message loop.
            _timer = new Timer { Interval = 80 };
            _timer.Tick += (s, a) => { foreach (var i in Items) i.Tick(); };
            _timer.Start();
        }
        protected override void OnHandleDestroyed(EventArgs e)
        {
            if (_timer != null) { _timer.Stop(); _timer.Dispose(); _timer = null; }
            base.OnHandleDestroyed(e);
        }
        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            if (AntiAlias) e.Graphics.SmoothingMode = SmoothingMode.AntiAlias;
            int x = 2;
            foreach (var item in Items)
            {
                int w = item.Measure(e.Graphics, Font, Height - 4);
                item.Paint(e.Graphics, Font, new Rectangle(x, 2, w, Height - 4));
                x += w + 4;
            }
        }
    }

    /// <summary>Circular progress indicator: while running, a donut of spokes turns; Text stands at its right.</summary>
    public class CircularProgressItem : BaseItem
    {
        private int _step;
        private const int Spokes = 12;

        public bool IsRunning { get; set; }
        public eCircularProgressType ProgressBarType { get; set; }
        public Color ProgressColor { get; set; } = Color.DarkGray;
        public eTextPosition TextPosition { get; set; }

        public void Start() { IsRunning = true; Refresh(); }
        public void Stop() { IsRunning = false; Refresh(); }

        internal override void Tick()
        {
            if (!IsRunning) return;
            _step = (_step + 1) % Spokes;
            Refresh();
        }
        internal override int Measure(Graphics g, Font font, int height)
        {
            return height + 4 + (string.IsNullOrEmpty(Text) ? 0 : TextRenderer.MeasureText(g, Text, font).Width + 4);
        }
        internal override void Paint(Graphics g, Font font, Rectangle bounds)
        {
            int d = bounds.Height;
            var box = new RectangleF(bounds.X + 2, bounds.Y + 2, d - 4, d - 4);
            float cx = box.X + box.Width / 2, cy = box.Y + box.Height / 2, outer = box.Width / 2, inner = outer * 0.5f;
            for (int i = 0; i < Spokes; i++)
            {
                // The spoke at the current step is the darkest; the ones behind it fade out.
                int age = ((_step - i) % Spokes + Spokes) % Spokes;
                int alpha = IsRunning ? Math.Max(40, 255 - age * 20) : 60;
                double a = i * 2 * Math.PI / Spokes;
                using (var p = new Pen(Color.FromArgb(alpha, ProgressColor), Math.Max(2f, d / 8f)))
                    g.DrawLine(p, cx + (float)(inner * Math.Cos(a)), cy + (float)(inner * Math.Sin(a)),
                                  cx + (float)(outer * Math.Cos(a)), cy + (float)(outer * Math.Sin(a)));
            }
            if (!string.IsNullOrEmpty(Text))
                TextRenderer.DrawText(g, Text, font, new Rectangle(bounds.X + d + 4, bounds.Y, bounds.Width - d - 4, bounds.Height),
                                      SystemColors.ControlText, TextFormatFlags.VerticalCenter | TextFormatFlags.Left | TextFormatFlags.SingleLine);
        }
    }
}
