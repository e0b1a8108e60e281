/*
 * A panel of two buttons that both raise OnReadOnlyModeRequested and differ only in the flag they
 * pass: one asks for read-only mode this time, the other asks for it as the startup default. The
 * control keeps no record of the choice and leaves its handling to subscribers.
 */
using App.Resources2;
using Localizable = calmeZo.GlobalResources.Localizable;
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using calmeZo.Aegis.UI.Controls.Licensing.ReadOnly.Events;

namespace calmeZo.Aegis.UI.Controls.Licensing.ReadOnly
{
    public class ReadOnlyOptionSelector : UserControl
    {
        private IContainer components = null;
        private Button RadioButtonOption;
        private Button OptionButton;

        /// <summary>
        /// With no handler attached, both clicks do nothing, since each raise uses a
        /// null-conditional invoke.
        /// </summary>
        public event ReadOnlyModeRequestedHandler OnReadOnlyModeRequested;

        public delegate void ReadOnlyModeRequestedHandler(object sender, ReadOnlyModeRequestEventArgs e);

        public ReadOnlyOptionSelector()
        {
            // InitializeComponent must run first, because SetText writes to the button fields it
            // creates.
            InitializeComponent();

            SetText();
        }

        private void OptionButton_Click(object sender, EventArgs e)
        {
            // The "this time only" button asks for read-only mode without making it the default.
            OnReadOnlyModeRequested?.Invoke(this, new ReadOnlyModeRequestEventArgs(false));
        }

        private void RadioButtonOption_Click(object sender, EventArgs e)
        {
            // The "automatically on startup" button makes read-only mode the default.
            OnReadOnlyModeRequested?.Invoke(this, new ReadOnlyModeRequestEventArgs(true));
        }

        protected override void Dispose(bool disposing)
        {
            // InitializeComponent never assigns components, so it stays null and only the base
            // disposal runs.
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void SetText()
        {
            // This runs after ApplyResources, so these localized texts replace any text the
            // resources set.
            RadioButtonOption.Text = Localizable.Controls.Licensing.ReadOnly.ReadOnlyOptionSelector.str_EnterReadOnlyModeAutomaticallyOnStartup;
            OptionButton.Text = Localizable.Controls.Licensing.ReadOnly.ReadOnlyOptionSelector.str_EnterReadOnlyModeThisTimeOnly;
        }

        private void InitializeComponent()
        {
            ComponentResourceManager resources = new ComponentResourceManager(typeof(ReadOnlyOptionSelector));
            OptionButton = new Button();
            RadioButtonOption = new Button();
            SuspendLayout();
            // 
            // OptionButton
            // 
            resources.ApplyResources(OptionButton, EmbeddedStringLoader.LookupString(60));
            OptionButton.FlatAppearance.BorderSize = 0;
            OptionButton.Name = EmbeddedStringLoader.LookupString(60);
            OptionButton.UseVisualStyleBackColor = false;
            OptionButton.Click += OptionButton_Click;
            // 
            // RadioButtonOption
            // 
            resources.ApplyResources(RadioButtonOption, EmbeddedStringLoader.LookupString(64));
            RadioButtonOption.FlatAppearance.BorderSize = 0;
            RadioButtonOption.ForeColor = SystemColors.ControlText;
            RadioButtonOption.Name = EmbeddedStringLoader.LookupString(64);
            RadioButtonOption.UseVisualStyleBackColor = false;
            RadioButtonOption.Click += RadioButtonOption_Click;
            // 
            // ReadOnlyOptionSelector
            // 
            resources.ApplyResources(this, EmbeddedStringLoader.LookupString(68));
            AutoScaleMode = AutoScaleMode.Font;
            BackColor = Color.Transparent;
            Controls.Add(OptionButton);
            Controls.Add(RadioButtonOption);
            Name = EmbeddedStringLoader.LookupString(72);
            ResumeLayout(false);
            PerformLayout();
        }
    }
}
