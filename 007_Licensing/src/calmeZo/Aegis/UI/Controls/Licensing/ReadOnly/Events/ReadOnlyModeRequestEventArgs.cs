using System;

namespace calmeZo.Aegis.UI.Controls.Licensing.ReadOnly.Events
{
    public class ReadOnlyModeRequestEventArgs : System.EventArgs
    {
        /// <summary>
        /// Set only from inside the class. The selector passes true for "automatically on startup" and
        /// false for "this time only".
        /// </summary>
        public bool ReadOnlyModeByDefault { get; private set; }

        public ReadOnlyModeRequestEventArgs(bool readOnlyModeByDefault)
        {
            ReadOnlyModeByDefault = readOnlyModeByDefault;
        }
    }
}
