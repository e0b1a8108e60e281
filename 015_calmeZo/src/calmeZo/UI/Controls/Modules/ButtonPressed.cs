namespace calmeZo.UI.Controls.Modules
{
    /// <summary>
    /// Explicit values keep results stable if stored or compared as integers; None means no button
    /// was pressed.
    /// </summary>
    public enum ButtonPressed
    {
        None = 0,
        Discard = 1,
        Save = 2,
        SaveAs = 3,
        DoNotSave = 4,
        Ok = 5,
        Cancel = 6,
        Close = 7,
        Retry = 8,
        Yes = 9,
        No = 10,
        /// <summary>A dialog's own third button (its action's result), e.g. an Email button.</summary>
        Button3 = 11
    }
}
