using System;
using ChineseChessUI.Resources;
using System.Globalization;
using System.Threading;

namespace calmeZo.GlobalResources
{
    /// <summary>
    /// This class encapsulates the globally available localized resources for the Ludiits.
    /// </summary>
    public partial class NavigatorResources
    {
        #region Constructors

        /// <summary>
        /// Initializes a new instance of the <see cref="NavigatorResources"/> class.
        /// </summary>
        public NavigatorResources()
        {           
        }

        #endregion       
        

        /// <summary>
        /// Gets the 'btnCancel' string.
        /// </summary>
        public static string btnCancel
        {
            get
            {
                return btnCancelProperty.Text;
            }
        }

        /// <summary>
        /// Gets the btnCancel property.
        /// </summary>
        public static ResourceValue btnCancelProperty
        {
            get
            {
                return null;
            }
        }

        /// <summary>
        /// Gets the 'Untitled' string.
        /// </summary>
        public static string Untitled
        {
            get
            {
                return UntitledProperty.Text;
            }
        }

        /// <summary>
        /// Gets the Untitled property.
        /// </summary>
        public static ResourceValue UntitledProperty
        {
            get
            {
                return null;
            }
        }


        /// <summary>
        /// Gets the recently displayed culture.
        /// </summary>
        public static CultureInfo RecentlyDisplayedCulture
        {
            get
            {
                return recentCulture;
            }
        }
        #region CurrentCultureChanged support        
       
       /// <summary>
       /// Sets the current culture.
       /// </summary>
       /// <param name="ci">The ci.</param>
        public static void SetCurrentCulture(CultureInfo ci)
        {
            // The culture is stored before notifying because NotifyCultureChange reads it back and
            // calls no notifier while it is null.
            recentCulture = ci; //this will update caller that it can continue to retrieve resources
            NotifyCultureChange();
        }

        #region Notify CultureChange

        /// <summary>
        /// Notifies the culture change.
        /// </summary>
        private static void NotifyCultureChange()
        {
            // A null culture stops every notification, so passing null to SetCurrentCulture clears
            // the culture without refreshing anything.
            if (RecentlyDisplayedCulture != null)
            {

                // Notifiers are called in the order they were registered. A component registered
                // twice is notified twice.
                foreach (CultureChangeHelper cch in changeNotifiers)
                {
                    cch.NotifyCultureChange();
                }
            }
        }

        #endregion


        /// <summary>
        /// Cultures the change helper.
        /// </summary>
        /// <param name="component">The component.</param>
        public static void CultureChangeHelper(object component)
        {//use if no property grid or form is being used on the resources
            // Only Timer, ToolStripMenuItem and ToolStripButton are registered. Any other
            // component, including null, is ignored without an error.
            if (component is System.Windows.Forms.Timer)
            {
                changeNotifiers.Add(new CultureChangeHandler((System.Windows.Forms.Timer)component, component.GetType()));
            }
            else if (component is System.Windows.Forms.ToolStripMenuItem)
            {
                changeNotifiers.Add(new CultureChangeHandler((System.Windows.Forms.ToolStripMenuItem)component, component.GetType()));
            }
            else if (component is System.Windows.Forms.ToolStripButton)
            {
                changeNotifiers.Add(new CultureChangeHandler((System.Windows.Forms.ToolStripButton)component, component.GetType()));
            }
        }
        /// <summary>
        /// Cultures the removal helper.
        /// </summary>
        /// <param name="component">The component.</param>
        public static void CultureRemovalHelper(Object component)
        {
            Console.WriteLine(component.ToString() + " -> CultureRemovalHelper");
        }
        
        //signals to listeners that they should update themselves
        public static event EventHandler CurrentCultureChanged;

        ///cultures the change handler.
        public static void CultureChangeHandler(object sender, ResourceValueChangedEventArgs e)
        {
            // Raising the event with no subscribers does nothing because of this null check.
            if (null != NavigatorResources.CurrentCultureChanged)
            {
                NavigatorResources.CurrentCultureChanged(sender, e);
            }

        }
        #endregion
        
        #region fields
        //metadata for CultureChange
        private static CultureInfo recentCulture;
        public static Object s_objLock = new Object();
        #endregion        
       
    }
}
