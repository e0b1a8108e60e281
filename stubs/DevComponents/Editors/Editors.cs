// Stand-in for the DevComponents library, written from its callers: the editors (combo items, numeric inputs).
// The numeric inputs are Windows Forms NumericUpDown controls holding an Integer or Double value.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevComponents.DotNetBar;

namespace DevComponents.Editors
{
    /// <summary>An item of a combo box, shown by its text.</summary>
    public class ComboItem : Component
    {
        public ComboItem() { }
        public ComboItem(string text) { Text = text; }
        public string Text { get; set; } = "";
        public object Value { get; set; }
        public Image Image { get; set; }
        public string Name { get; set; }
        public object Tag { get; set; }
        public override string ToString() => Text;
    }

    /// <summary>A numeric input: an up-down box with a minimum and maximum.</summary>
    public abstract class NumericInputBase : NumericUpDown
    {
        protected NumericInputBase()
        {
            Minimum = decimal.MinValue; Maximum = decimal.MaxValue;
        }
        public ElementStyle BackgroundStyle { get; } = new ElementStyle();
        public bool ShowUpDown { get; set; }
        public string DisplayFormat { get; set; }
        public bool AllowEmptyState { get; set; } = true;
        public bool IsEmpty => string.IsNullOrEmpty(Text);
        public InputButtonSettings ButtonClear { get; } = new InputButtonSettings();
        public InputButtonSettings ButtonFreeText { get; } = new InputButtonSettings();
        public InputButtonSettings ButtonCalculator { get; } = new InputButtonSettings();
        public InputButtonSettings ButtonCustom { get; } = new InputButtonSettings();
        public InputButtonSettings ButtonCustom2 { get; } = new InputButtonSettings();
        public InputButtonSettings ButtonDropDown { get; } = new InputButtonSettings();
        public bool FreeTextEntryMode { get; set; }
        public bool AutoResolveFreeTextEntries { get; set; } = true;
        public eInputFieldNavigation FieldNavigation { get; set; }
        public bool WatermarkEnabled { get; set; } = true;
    }

    /// <summary>An input of a whole number.</summary>
    public class IntegerInput : NumericInputBase
    {
        public IntegerInput() { Minimum = int.MinValue; Maximum = int.MaxValue; }
        public new int Value { get => (int)base.Value; set => base.Value = value; }
        public int MinValue { get => (int)Minimum; set => Minimum = value; }
        public int MaxValue { get => (int)Maximum; set => Maximum = value; }
        public new int Increment { get => (int)base.Increment; set => base.Increment = value; }
        public object ValueObject { get => IsEmpty ? null : (object)Value; set { if (value == null) Text = ""; else Value = Convert.ToInt32(value); } }
    }

    /// <summary>An input of a floating-point number.</summary>
    public class DoubleInput : NumericInputBase
    {
        public DoubleInput() { DecimalPlaces = 2; }
        /// <summary>A value past the range (such as Double.MaxValue for "no limit") shows as the range's end.</summary>
        public new double Value
        {
            get => (double)base.Value;
            set => base.Value = value >= (double)Maximum ? Maximum : value <= (double)Minimum ? Minimum : (decimal)value;
        }
        public double MinValue { get => (double)Minimum; set => Minimum = (decimal)value; }
        public double MaxValue { get => (double)Maximum; set => Maximum = (decimal)value; }
        public new double Increment { get => (double)base.Increment; set => base.Increment = (decimal)value; }
        public object ValueObject { get => IsEmpty ? null : (object)Value; set { if (value == null) Text = ""; else Value = Convert.ToDouble(value); } }
    }

    /// <summary>An input of an IP address, as text.</summary>
    public class IpAddressInput : TextBox, ISupportInitialize
    {
        public IpAddressInput() { TextChanged += (s, e) => ValueChanged?.Invoke(this, e); }
        /// <summary>Holds the layout while a designer sets the input up.</summary>
        public void BeginInit() { SuspendLayout(); }
        public void EndInit() { ResumeLayout(true); }
        public ElementStyle BackgroundStyle { get; } = new ElementStyle();
        public eDotNetBarStyle Style { get; set; }
        public eHorizontalAlignment InputHorizontalAlignment { get; set; }
        public bool AutoOverwrite { get; set; }
        public InputButtonSettings ButtonFreeText { get; } = new InputButtonSettings();
        public string Value { get => Text; set => Text = value ?? ""; }
        public event EventHandler ValueChanged;
    }

    /// <summary>Settings of a button of an input.</summary>
    public class InputButtonSettings
    {
        public bool Visible { get; set; }
        public bool Enabled { get; set; } = true;
        public string Text { get; set; }
        public Image Image { get; set; }
        public string Tooltip { get; set; }
        public bool Checked { get; set; }
        public int DisplayPosition { get; set; }
        public eShortcut Shortcut { get; set; }
    }

    public enum eButtonDisplay { Always, OnFocus, NotEmpty }
    public enum ePlacement { Left, Right }
    public enum eHorizontalAlignment { Left, Center, Right }
    public enum eInputFieldNavigation { Tab, Arrows, None }
}

namespace DevComponents.Editors.Data
{
    public enum eButtonDisplayPosition { Left, Right }
}
