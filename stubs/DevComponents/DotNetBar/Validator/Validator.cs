// Stand-in for the DevComponents library, written from its callers: validation of controls. A validator runs
// its validators on the controls they are set on when the form closes (or on demand) and highlights the
// controls whose value is not valid.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace DevComponents.DotNetBar.Validator
{
    public enum eValidationType { Manual, ValidatingEventPerControl, OnFormClosing }
    public enum eHighlightColor { None, Red, Blue, Green, Orange, Custom }

    public class ValidateValueEventArgs : EventArgs
    {
        public ValidateValueEventArgs(Control controlToValidate) { ControlToValidate = controlToValidate; }
        public Control ControlToValidate { get; }
        public bool IsValid { get; set; } = true;
    }

    public delegate void ValidateValueEventHandler(object sender, ValidateValueEventArgs e);

    /// <summary>A validator of one control.</summary>
    public abstract class ValidatorBase : Component
    {
        public eHighlightColor HighlightColor { get; set; } = eHighlightColor.Red;
        /// <summary>
        /// ErrorMessage is only stored in this stub, because SuperValidator.Validate never shows
        /// it. The library's SuperValidator can show it through an error provider.
        /// </summary>
        public string ErrorMessage { get; set; }
        public abstract bool Validate(Control control);
    }

    /// <summary>A validator whose handlers say whether the value is valid.</summary>
    public class CustomValidator : ValidatorBase
    {
        public event ValidateValueEventHandler ValidateValue;

        public override bool Validate(Control control)
        {
            var e = new ValidateValueEventArgs(control);
            ValidateValue?.Invoke(this, e);
            return e.IsValid;
        }
    }

    /// <summary>Highlights controls by their back colour.</summary>
    public class Highlighter : Component
    {
        private readonly Dictionary<Control, Color> original = new Dictionary<Control, Color>();
        public Control ContainerControl { get; set; }
        public string LicenseKey { get; set; }

        public void SetHighlightColor(Control c, eHighlightColor color)
        {
            if (color == eHighlightColor.None)
            {
                if (original.TryGetValue(c, out var back)) { c.BackColor = back; original.Remove(c); }
                return;
            }
            if (!original.ContainsKey(c)) original[c] = c.BackColor;
            // This stub marks an invalid control by replacing its BackColor with a pale tint, and
            // on None it restores the saved colour. The library's Highlighter leaves the back
            // colour alone and draws a coloured border around the control.
            c.BackColor = color == eHighlightColor.Red ? Color.MistyRose : color == eHighlightColor.Green ? Color.Honeydew
                : color == eHighlightColor.Blue ? Color.AliceBlue : Color.PapayaWhip;
        }
    }

    /// <summary>Runs the validators set on controls.</summary>
    public class SuperValidator : Component
    {
        private readonly List<KeyValuePair<Control, ValidatorBase>> validators = new List<KeyValuePair<Control, ValidatorBase>>();
        private Control container;

        public Highlighter Highlighter { get; set; }
        public string LicenseKey { get; set; }
        public bool CancelValidatingOnControl { get; set; } = true;
        public eValidationType ValidationType { get; set; }

        public Control ContainerControl
        {
            get => container;
            set
            {
                if (container is Form old) old.FormClosing -= OnFormClosing;
                container = value;
                if (container is Form f) f.FormClosing += OnFormClosing;
            }
        }

        public void SetValidator1(Control c, ValidatorBase v) { Set(c, v); }
        public void SetValidator2(Control c, ValidatorBase v) { Set(c, v); }

        private void Set(Control c, ValidatorBase v)
        {
            validators.Add(new KeyValuePair<Control, ValidatorBase>(c, v));
            c.Validating += (s, e) =>
            {
                if (ValidationType == eValidationType.ValidatingEventPerControl && !Validate(c) && CancelValidatingOnControl) e.Cancel = true;
            };
        }

        /// <summary>Validates every control; true when all are valid.</summary>
        public bool Validate()
        {
            bool ok = true;
            var seen = new HashSet<Control>();
            foreach (var kv in validators) if (seen.Add(kv.Key)) ok &= Validate(kv.Key);
            return ok;
        }

        public bool Validate(Control c)
        {
            bool ok = true;
            eHighlightColor color = eHighlightColor.None;
            foreach (var kv in validators)
                if (kv.Key == c && !kv.Value.Validate(c)) { ok = false; color = kv.Value.HighlightColor; }
            Highlighter?.SetHighlightColor(c, ok ? eHighlightColor.None : color);
            return ok;
        }

        private void OnFormClosing(object sender, FormClosingEventArgs e)
        {
            if (ValidationType == eValidationType.OnFormClosing && ((Form)sender).DialogResult != DialogResult.Cancel && !Validate()) e.Cancel = true;
        }
    }
}
