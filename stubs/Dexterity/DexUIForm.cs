// Stand-in for the ERP's Dexterity add-in shell (Microsoft.Dexterity.Shell): the base form of an
// add-in window and its button-type provider, as plain Windows Forms. Only what AccountLookup uses.
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;

namespace Microsoft.Dexterity.Shell
{
    /// <summary>How the ERP draws a button on an add-in window.</summary>
    public enum DexButtonType
    {
        ToolbarWithSeparator
    }

    /// <summary>Keeps the button type of each button of a form.</summary>
    public class DexButtonProvider : Component
    {
        private readonly Dictionary<Button, DexButtonType> types = new Dictionary<Button, DexButtonType>();

        public void SetButtonType(Button button, DexButtonType type) { types[button] = type; }
    }

    /// <summary>An add-in window: an ordinary form with the button-type provider.</summary>
    public class DexUIForm : Form
    {
        protected DexButtonProvider DexButtonProvider { get; } = new DexButtonProvider();
    }
}
