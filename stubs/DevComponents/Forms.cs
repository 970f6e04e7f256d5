// Stand-in for DevComponents DotNetBar (commercial WinForms suite): its styled form base classes and the
// StyleManager component, as plain Windows Forms forms.
using System.ComponentModel;
using System.Windows.Forms;

namespace DevComponents.DotNetBar
{
    /// <summary>Office 2007 styled form: here a plain form.</summary>
    public class Office2007Form : Form { }

    /// <summary>Office 2007 ribbon-styled form: here a plain form.</summary>
    public class Office2007RibbonForm : Form { }

    /// <summary>Ribbon form: here a plain form.</summary>
    public class RibbonForm : Office2007RibbonForm { }

    /// <summary>Holds the application-wide style; the stand-in keeps the settings only.</summary>
    public class StyleManager : Component
    {
        public StyleManager() { }
        public StyleManager(IContainer container) { container?.Add(this); }
        public eStyle ManagerStyle { get; set; }
        public Metro.ColorTables.MetroColorGeneratorParameters MetroColorParameters { get; set; }
    }
}
