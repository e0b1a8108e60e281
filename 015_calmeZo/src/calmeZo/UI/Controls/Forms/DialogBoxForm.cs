/*
 * A WinForms message box with an icon, a wrapping message label and a row of caller-defined
 * buttons, each carrying a Func<CustomActionResult> in its Tag. The constructor lays out the
 * controls, picks the icon, creates the buttons, then sizes the form around them. A button click
 * runs its function and closes the form unless the returned CloseDialog is false. A close started
 * any other way, such as the title-bar box, is checked against CloseButtonAction instead. Result
 * holds the most recent CustomActionResult for the caller to read after the form closes.
 */
using calmeZo.UI.Controls.Buttons;
using calmeZo.UI.Controls.Dialogs;
using calmeZo.UI.Controls.Modules;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using System.Drawing;
using calmeZo.UI.Controls.Properties;

namespace calmeZo.UI.Controls.Forms
{
    public class DialogBoxForm : Form
    {
        /// <summary>
        /// True only between a button-initiated Close() and the FormClosing it raises; the handler
        /// clears it every time.
        /// </summary>
        private bool _dontCheckForEvilUserMode;
        /// <summary>
        /// When null, closes from the title bar are never blocked and Result keeps its previous
        /// value.
        /// </summary>
        private readonly Func<CustomActionResult> _closeButtonAction;
        private System.ComponentModel.IContainer components = null;
        internal Panel contentPanel;
        internal PictureBox iconPictureBox;
        internal Label messageLabel;
        internal FlowLayoutPanel buttonPanel;

        public Func<CustomActionResult> CloseButtonAction
        {
            get { return _closeButtonAction; }
        }

        private CustomActionResult _result;
        public CustomActionResult Result
        {
            get { return _result; }
            set { _result = value; }
        }

        /// <summary>
        /// cancelButton and initialFocusButton are compared with == against entries of
        /// customButtons. InitializeComponent must run first because every later step writes to its
        /// controls, and AdjustSize must follow CreateCustomButtons because it measures the buttons
        /// already placed in buttonPanel.
        /// </summary>
        public DialogBoxForm(string dialogTitle, string dialogMessage,
            MessageType icon, IEnumerable<CustomButtonDefinition> customButtons = null,
            Func<CustomActionResult> closeButtonAction = null,
            CustomButtonDefinition cancelButton = null,
            CustomButtonDefinition initialFocusButton = null,
            bool alwaysOnTop = false)
        {
            InitializeComponent();
            this.FormClosing += FormClosingEventHandler;
            this.TopMost = alwaysOnTop;
            this.Text = dialogTitle;
            this.messageLabel.Text = dialogMessage;
            SetImage(icon);
            this._closeButtonAction = closeButtonAction;
            // The sequence is materialised once so button creation and sizing see the same items;
            // null stays null and produces no buttons.
            List<CustomButtonDefinition> buttons = customButtons != null ? customButtons.ToList() : null;
            CreateCustomButtons(buttons, initialFocusButton, cancelButton);
            AdjustSize(buttons);
            // Starts with CloseDialog false and the default ButtonPressed. A close through a
            // button without a function, or with no CloseButtonAction, leaves this value in place.
            Result = new CustomActionResult();
        }

        /// <summary>
        /// Attached to FormClosing by the constructor. A close started by a custom button skips
        /// the close action because the flag is set just before Close().
        /// </summary>
        public void FormClosingEventHandler(object sender, FormClosingEventArgs e)
        {
            if (!_dontCheckForEvilUserMode)
            {
                if (CloseButtonAction != null)
                {
                    Result = CloseButtonAction.Invoke();
                    // The close action's answer replaces any earlier Result; a false CloseDialog
                    // keeps the form open and beeps.
                    if (!Result.CloseDialog)
                    {
                        e.Cancel = true;
                        Console.Beep();
                    }
                }
            }
            // Cleared unconditionally so the next close not started by a button is checked again.
            _dontCheckForEvilUserMode = false;
        }

        private Button CreateButton(CustomButtonDefinition button, int buttonIndex)
        {
            // AutoSize lets a long caption widen the button beyond 84x23. The FlowLayoutPanel
            // decides the final position, so Location is not kept. Tag holds the action that
            // CustomButtonPressed runs.
            Button customButton = new Button
            {
                Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right,
                AutoSize = true,
                BackColor = System.Drawing.Color.LightGray,
                FlatAppearance =
                {
                    BorderColor = System.Drawing.Color.DarkGray
                },
                FlatStyle = System.Windows.Forms.FlatStyle.Flat,
                ImeMode = System.Windows.Forms.ImeMode.NoControl,
                Location = new System.Drawing.Point(227, 11),
                Name = $"customButton{buttonIndex}",
                Size = new System.Drawing.Size(84, 23),
                UseVisualStyleBackColor = false,
                Text = button.Text,
                Tag = button.Action
            };
            customButton.Click += this.CustomButtonPressed;
            return customButton;
        }

        /// <summary>
        /// A button whose Tag holds no function closes the form with Result unchanged. When the
        /// function returns CloseDialog false, the method returns early, leaving the form open and
        /// the flag untouched.
        /// </summary>
        private void CustomButtonPressed(object sender, EventArgs e)
        {
            Button customButton = sender as Button;
            if (customButton != null && customButton.Tag is Func<CustomActionResult> customActionFunction)
            {
                Result = customActionFunction();
                if (!Result.CloseDialog)
                {
                    return;
                }
            }
            // Close() raises FormClosing synchronously, so the flag must be set first for the
            // handler to skip CloseButtonAction.
            _dontCheckForEvilUserMode = true;
            Close();
        }

        private void SetImage(MessageType messageType)
        {
            // Any value not listed keeps the error icon that InitializeComponent set.
            switch (messageType)
            {
                case MessageType.Warning:
                    {
                        iconPictureBox.Image = Resources.warning_48x48;
                        return;
                    }
                case MessageType.Error:
                    {
                        iconPictureBox.Image = Resources.error_red_48x48;
                        return;
                    }
                case MessageType.Info:
                    {
                        iconPictureBox.Image = Resources.info_48x48;
                        return;
                    }
                case MessageType.Question:
                    {
                        iconPictureBox.Image = Resources.question_48x48;
                        return;
                    }
            }
        }

        /// <summary>
        /// Gives the focus button TabIndex 0, numbers the buttons after it upward, and wraps the
        /// ones before it to the end. With A,B,C,D and focus C, the start is 4-2=2, giving A=2,
        /// B=3, C=0, D=1. If the focus button is not in the list, IndexOf gives -1 and no button
        /// gets 0.
        /// </summary>
        private void CreateCustomButtons(IEnumerable<CustomButtonDefinition> customButtons,
            CustomButtonDefinition initialFocusButton, CustomButtonDefinition cancelButton)
        {
            List<Button> createdButtons;
            if (customButtons == null)
            {
                return;
            }
            customButtons = customButtons.ToList();
            if (!customButtons.Any())
            {
                return;
            }
            if (initialFocusButton == null)
            {
                initialFocusButton = customButtons.Last();
            }
            createdButtons = new List<Button>();
            int buttonTabbingOrder = customButtons.Count() - customButtons.ToList().IndexOf(initialFocusButton);
            int buttonAddedIndex = 0;
            foreach (CustomButtonDefinition button in customButtons)
            {
                Button createdButton = CreateButton(button, buttonAddedIndex);
                // The form clicks its CancelButton on Escape, so that key runs the button's own
                // action through CustomButtonPressed.
                if (button == cancelButton)
                {
                    CancelButton = createdButton;
                }
                if (button == initialFocusButton)
                {
                    buttonTabbingOrder = 0;
                }
                createdButton.TabIndex = buttonTabbingOrder;
                buttonTabbingOrder++;
                buttonAddedIndex++;
                createdButtons.Add(createdButton);
            }
            // buttonPanel flows right to left, so adding in reverse order puts D rightmost and
            // shows A B C D left to right, in definition order.
            createdButtons.Reverse();
            foreach (Button createdButton in createdButtons)
            {
                buttonPanel.Controls.Add(createdButton);
            }
        }

        /// <summary>
        /// Widens the form when the button row needs more room. Five 100-wide buttons need
        /// 50+5*108=590; with Width 430 the adjustment is 160, so the minimum width becomes 590 and
        /// the label's limits grow from 325 to 485.
        /// </summary>
        private void AdjustSize(IEnumerable<CustomButtonDefinition> buttons)
        {
            double customButtonsWidth = 50; // arbitrary
            foreach (var butto in this.buttonPanel.Controls)
            {
                if (butto is Control)
                {
                    customButtonsWidth += (butto as Control).Width + 8;
                }
            }
            double widthAdjustment = Math.Max(customButtonsWidth, this.Width) - this.Width;
            this.MinimumSize = new System.Drawing.Size((int)Math.Round(this.Width + widthAdjustment), 50);
            this.messageLabel.MinimumSize = new Size((int)Math.Round(this.messageLabel.MinimumSize.Width + widthAdjustment), this.messageLabel.MinimumSize.Height);
            this.messageLabel.MaximumSize = new Size((int)Math.Round(this.messageLabel.MaximumSize.Width + widthAdjustment), this.messageLabel.MaximumSize.Height);

            int buttonHeight = this.buttonPanel.Height;
            // With no buttons the row is hidden and adds no height.
            if (this.buttonPanel.Controls.Count == 0)
            {
                this.buttonPanel.Visible = false;
                buttonHeight = 0;
            }
            // Height is the taller of label and icon plus the button row plus 49; a 68-high label
            // beside the 80-high icon uses 80.
            int panelsHeight = this.messageLabel.Height;
            if (this.messageLabel.Height < this.iconPictureBox.Height)
            {
                panelsHeight = this.iconPictureBox.Height;
            }
            int height = panelsHeight + buttonHeight + 49;
            this.Size = new Size(this.Size.Width, height);
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// contentPanel fills the form above buttonPanel, which is docked to the bottom and flows
        /// right to left without wrapping. The label is held at 325 wide so long text wraps and
        /// grows downward, up to 1000 high.
        /// </summary>
        private void InitializeComponent()
        {
            this.contentPanel = new System.Windows.Forms.Panel();
            this.messageLabel = new System.Windows.Forms.Label();
            this.iconPictureBox = new System.Windows.Forms.PictureBox();
            this.buttonPanel = new System.Windows.Forms.FlowLayoutPanel();
            this.contentPanel.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.iconPictureBox)).BeginInit();
            this.SuspendLayout();
            // 
            // contentPanel
            // 
            this.contentPanel.AutoSize = true;
            this.contentPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.contentPanel.BackColor = System.Drawing.Color.White;
            this.contentPanel.Controls.Add(this.iconPictureBox);
            this.contentPanel.Controls.Add(this.messageLabel);
            this.contentPanel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.contentPanel.Location = new System.Drawing.Point(0, 0);
            this.contentPanel.Name = "contentPanel";
            this.contentPanel.Size = new System.Drawing.Size(414, 130);
            this.contentPanel.TabIndex = 31;
            // 
            // messageLabel
            // 
            this.messageLabel.AutoSize = true;
            this.messageLabel.Location = new System.Drawing.Point(86, 10);
            this.messageLabel.MaximumSize = new System.Drawing.Size(325, 1000);
            this.messageLabel.MinimumSize = new System.Drawing.Size(325, 68);
            this.messageLabel.Name = "messageLabel";
            this.messageLabel.Padding = new System.Windows.Forms.Padding(12);
            this.messageLabel.Size = new System.Drawing.Size(325, 68);
            this.messageLabel.TabIndex = 0;
            this.messageLabel.Text = "Message";
            this.messageLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // iconPictureBox
            // 
            this.iconPictureBox.Image = Resources.error_red_48x48;
            this.iconPictureBox.Location = new System.Drawing.Point(3, 4);
            this.iconPictureBox.Name = "iconPictureBox";
            this.iconPictureBox.Padding = new System.Windows.Forms.Padding(16);
            this.iconPictureBox.Size = new System.Drawing.Size(80, 80);
            this.iconPictureBox.TabIndex = 11;
            this.iconPictureBox.TabStop = false;
            // 
            // buttonPanel
            // 
            this.buttonPanel.AutoSize = true;
            this.buttonPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.buttonPanel.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.buttonPanel.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft;
            this.buttonPanel.Location = new System.Drawing.Point(0, 130);
            this.buttonPanel.Name = "buttonPanel";
            this.buttonPanel.Padding = new System.Windows.Forms.Padding(8);
            this.buttonPanel.Size = new System.Drawing.Size(414, 16);
            this.buttonPanel.TabIndex = 12;
            this.buttonPanel.WrapContents = false;
            // 
            // DialogBoxForm
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.ClientSize = new System.Drawing.Size(414, 146);
            this.Controls.Add(this.contentPanel);
            this.Controls.Add(this.buttonPanel);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MaximumSize = new System.Drawing.Size(830, 500);
            this.MinimizeBox = false;
            this.MinimumSize = new System.Drawing.Size(130, 120);
            this.Name = "DialogBoxForm";
            this.ShowInTaskbar = false;
            this.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide;
            this.Text = "Dialog";
            this.contentPanel.ResumeLayout(false);
            this.contentPanel.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.iconPictureBox)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
