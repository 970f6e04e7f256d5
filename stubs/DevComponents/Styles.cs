// Stand-in for DevComponents DotNetBar (commercial WinForms suite): the style enums and style objects
// that the project's designer files set. Plain values; controls in this stand-in paint with some of them.
using System.Drawing;

namespace DevComponents.DotNetBar
{
    public enum eDotNetBarStyle { Office2007, StyleManagerControlled }
    public enum eStyle { Metro }
    public enum eBarType { StatusBar }
    public enum eCircularProgressType { Donut }
    public enum eTextPosition { Right }
    public enum eCornerType { Square, Rounded }
    public enum eBorderType { None, SingleLine }
    public enum eColorSchemePart { None, ItemText }
    public enum eBubbleButtonAlignment { Top, Bottom }
    public enum eStyleBorderType { None, Solid }
    public enum eTabItemColor { Default, Blue }
    public enum eButtonColor { OrangeWithBackground, BlueWithBackground }

    /// <summary>Box style (background, border, padding) of a DotNetBar element.</summary>
    public class ElementStyle
    {
        public string Class { get; set; } = "";
        public eCornerType CornerType { get; set; }
        public Color BackColor { get; set; } = Color.Empty;
        public Color BorderColor { get; set; } = Color.Empty;
        public eStyleBorderType BorderTop { get; set; }
        public eStyleBorderType BorderBottom { get; set; }
        public eStyleBorderType BorderLeft { get; set; }
        public eStyleBorderType BorderRight { get; set; }
        public int BorderTopWidth { get; set; }
        public int BorderBottomWidth { get; set; }
        public int BorderLeftWidth { get; set; }
        public int BorderRightWidth { get; set; }
        public int PaddingTop { get; set; }
        public int PaddingBottom { get; set; }
        public int PaddingLeft { get; set; }
        public int PaddingRight { get; set; }
    }

    /// <summary>A colour of an ItemStyle, optionally taken from a colour-scheme part.</summary>
    public class ItemStyleColor
    {
        public Color Color { get; set; } = Color.Empty;
        public eColorSchemePart ColorSchemePart { get; set; }
    }

    /// <summary>Style of a PanelEx: gradient background, border, text colour and alignment.</summary>
    public class ItemStyle
    {
        public StringAlignment Alignment { get; set; }
        public ItemStyleColor BackColor2 { get; } = new ItemStyleColor();
        public eBorderType Border { get; set; }
        public ItemStyleColor BorderColor { get; } = new ItemStyleColor();
        public ItemStyleColor ForeColor { get; } = new ItemStyleColor();
        public int GradientAngle { get; set; }
    }
}

namespace DevComponents.DotNetBar.Metro.ColorTables
{
    /// <summary>Canvas and base colour from which the Metro colour table is generated.</summary>
    public class MetroColorGeneratorParameters
    {
        public MetroColorGeneratorParameters(Color canvasColor, Color baseColor)
        {
            CanvasColor = canvasColor;
            BaseColor = baseColor;
        }
        public Color CanvasColor { get; }
        public Color BaseColor { get; }
    }
}
