using System;

namespace calmeZo.Aegis.UI.Controls.Licensing.ReadOnly.Events
{
    public class ReadOnlyModeRequestEventArgs : System.EventArgs
    {
        /// <summary>
        /// Set only from inside the class. The selector passes true for "this time only" and false
        /// for "automatically on startup".
        /// </summary>
        public bool ReadOnlyModeByDefault { get; private set; }

        public ReadOnlyModeRequestEventArgs(bool readOnlyModeByDefault)
        {
            ReadOnlyModeByDefault = readOnlyModeByDefault;
        }
    }
}
