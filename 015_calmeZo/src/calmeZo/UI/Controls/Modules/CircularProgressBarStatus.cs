/*
 * Three states of a circular progress bar, each with a Description attribute that gives its
 * display text.
 */
using System.ComponentModel;

namespace calmeZo.UI.Controls.Modules
{
    public enum CircularProgressBarStatus
    {
        [Description("In Progress")]
        InProgress = 0,
        [Description("Success")]
        Success = 1,
        [Description("Fail")]
        Fail = 2
    }
}
