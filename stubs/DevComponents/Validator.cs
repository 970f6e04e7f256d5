// Stand-in for DevComponents DotNetBar's SuperValidator (commercial WinForms suite): checks the controls
// given validators and marks each failing one with its message.
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;

namespace DevComponents.DotNetBar.Validator
{
    public abstract class ValidatorBase
    {
        public string ErrorMessage { get; set; }
        public abstract bool Validate(Control input);
    }

    /// <summary>Fails when the control's text is empty or blank.</summary>
    public class RequiredFieldValidator : ValidatorBase
    {
        public RequiredFieldValidator(string errorMessage) { ErrorMessage = errorMessage; }
        public override bool Validate(Control input) { return !string.IsNullOrWhiteSpace(input.Text); }
    }

    public class SuperValidator : Component
    {
        private readonly List<KeyValuePair<Control, ValidatorBase>> _checks = new List<KeyValuePair<Control, ValidatorBase>>();
        private readonly ErrorProvider _errors = new ErrorProvider();

        public SuperValidator() { }
        public SuperValidator(IContainer container) { container?.Add(this); }
        public bool Enabled { get; set; } = true;

        public void SetValidator1(Control control, ValidatorBase validator)
        {
            _checks.Add(new KeyValuePair<Control, ValidatorBase>(control, validator));
        }

        /// <summary>True when disabled or every control passes; failing controls show their message.</summary>
        public bool Validate()
        {
            if (!Enabled) return true;
            bool ok = true;
            foreach (var c in _checks)
            {
                bool pass = c.Value.Validate(c.Key);
                _errors.SetError(c.Key, pass ? "" : c.Value.ErrorMessage);
                ok &= pass;
            }
            return ok;
        }
    }
}
