/*
 * Four message kinds, numbered 0 to 3: warning, error, info and question.
 */
namespace calmeZo.UI.Controls.Modules
{
    public enum MessageType
    {
        Warning = 0,
        Error = 1,
        Info = 2,
        Question = 3
    }
}
