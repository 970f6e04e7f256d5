using System;
using System.ComponentModel;
using System.Globalization;
using System.Linq;
using System.Windows.Forms;

namespace TWO.Shared {
    /// <summary>
    /// Conversions of config and file text, and small shared helpers.
    /// Text that is empty or does not parse converts to 0 / false.
    /// </summary>
    public static class Common {
        private static readonly CultureInfo EnUs = new CultureInfo("en-US");

        public static int ToInt(this string value) {
            int result;
            return int.TryParse((value ?? string.Empty).Trim(), NumberStyles.Integer, CultureInfo.InvariantCulture, out result) ? result : (int)ToNumeric(value);
        }

        public static short ToShort(this string value) {
            return (short)ToInt(value);
        }

        /// <summary>"1", "true", "yes" (any case) are true; anything else is false.</summary>
        public static bool ToBool(this string value) {
            var v = (value ?? string.Empty).Trim().ToLowerInvariant();
            int n;
            if (int.TryParse(v, out n)) return n != 0;
            return v == "true" || v == "yes" || v == "y";
        }

        /// <summary>Amount text as a decimal: thousands separators, currency sign and (negative) allowed.</summary>
        public static decimal ToNumeric(string value) {
            decimal result;
            if (string.IsNullOrWhiteSpace(value)) return 0m;
            if (decimal.TryParse(value.Trim(), NumberStyles.Currency, EnUs, out result)) return result;
            return decimal.TryParse(value.Trim(), NumberStyles.Any, CultureInfo.InvariantCulture, out result) ? result : 0m;
        }

        /// <summary>Parses a date in the given format, else as an en-US date; throws FormatException when neither fits.</summary>
        public static DateTime ToDate(string value, string format) {
            DateTime result;
            var text = (value ?? string.Empty).Trim();
            if (!string.IsNullOrEmpty(format) && DateTime.TryParseExact(text, format, EnUs, DateTimeStyles.AllowWhiteSpaces, out result))
                return result;
            if (DateTime.TryParse(text, EnUs, DateTimeStyles.AllowWhiteSpaces, out result))
                return result;
            throw new FormatException(string.Format("'{0}' is not a date in the format {1}.", value, format));
        }

        public static bool IsNullableType(Type type) {
            return type.IsGenericType && type.GetGenericTypeDefinition() == typeof(Nullable<>);
        }

        /// <summary>The value, or the default when it is null.</summary>
        public static T IsNull<T>(T value, T defaultValue) {
            return value == null ? defaultValue : value;
        }

        public static bool IsNumeric(object value) {
            decimal d;
            return value != null && decimal.TryParse(value.ToString().Trim(), NumberStyles.Any, CultureInfo.CurrentCulture, out d);
        }

        /// <summary>The enum member's Description attribute, else its name.</summary>
        public static string GetEnumDescription(Enum value) {
            var field = value.GetType().GetField(value.ToString());
            var attr = field == null ? null : (DescriptionAttribute)Attribute.GetCustomAttribute(field, typeof(DescriptionAttribute));
            return attr == null ? value.ToString() : attr.Description;
        }

        /// <summary>009's dravonixShared.incrementDecrementStringValue, giving the value back ("INV009" → "INV010").</summary>
        public static string IncrementDecrementStringValue(string value, bool increment) {
            obneVex.dravonixCom.dravonixShared.incrementDecrementStringValue(ref value, increment);
            return value;
        }

        /// <summary>
        /// A question with three buttons. The first answers OK, the second Cancel, the third Ignore;
        /// response gets the text of the button pressed.
        /// </summary>
        public static DialogResult DialogBox(string title, string message, ref string response, string button1, string button2, string button3) {
            using (var form = new Form { Text = title, FormBorderStyle = FormBorderStyle.FixedDialog, StartPosition = FormStartPosition.CenterScreen,
                                         MinimizeBox = false, MaximizeBox = false, ClientSize = new System.Drawing.Size(420, 150) }) {
                var label = new Label { Text = message, Dock = DockStyle.Top, Height = 100, Padding = new Padding(10) };
                var panel = new FlowLayoutPanel { Dock = DockStyle.Bottom, FlowDirection = FlowDirection.RightToLeft, Height = 40 };
                var results = new[] { DialogResult.OK, DialogResult.Cancel, DialogResult.Ignore };
                var texts = new[] { button1, button2, button3 };
                for (int i = texts.Length - 1; i >= 0; i--) {
                    if (string.IsNullOrEmpty(texts[i])) continue;
                    panel.Controls.Add(new Button { Text = texts[i], DialogResult = results[i] });
                }
                form.Controls.Add(panel);
                form.Controls.Add(label);
                form.CancelButton = panel.Controls.OfType<Button>().FirstOrDefault(b => b.DialogResult == DialogResult.Cancel);
                var result = form.ShowDialog();
                response = texts[Array.IndexOf(results, result) < 0 ? 1 : Array.IndexOf(results, result)];
                return result;
            }
        }
    }
}
