namespace calmeZo.UI.Controls.UserControls
{
    /// <summary>
    /// The content of DialogFactory.CheckBoxInputDialog: the message at the left of a check box.
    /// </summary>
    public partial class CheckboxInputControl
    {
        public CheckboxInputControl(string messageText, string checkboxText, bool checkboxChecked)
        {
            InitializeComponent();
            layoutControlItem1.Text = messageText;
            checkEdit1.Text = checkboxText;
            checkEdit1.Checked = checkboxChecked;
        }
    }
}
