using System;
using calmeZo.UI.Controls.Dialogs;

namespace calmeZo.UI.Controls.Buttons
{
    /// <summary>
    /// One button of a DialogBoxForm: its caption and the action it runs when pressed. A null
    /// action closes the dialog and leaves its result unchanged.
    /// </summary>
    public class CustomButtonDefinition
    {
        public CustomButtonDefinition(string text, Func<CustomActionResult> action)
        {
            Text = text;
            Action = action;
        }

        public string Text { get; }

        public Func<CustomActionResult> Action { get; }
    }
}
