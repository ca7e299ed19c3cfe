using System.Windows.Forms;
using TM59Wizard.WzdEventArgs;

namespace TM59Wizard.Panels
{
    /// <summary>
    /// Base of the panels that frmHost docks into the wizard pages. A plain pnlBase stands for the
    /// welcome page, so its Initialise and Validate let the wizard move on.
    /// </summary>
    public class pnlBase : UserControl
    {
        /// <summary>
        /// Handles a panel's request for another button set or a lock state of the wizard.
        /// </summary>
        public delegate void ButtonRequestChangeEventHandler(object sender, ButtonChangeRequestEventArgs e);

        /// <summary>
        /// frmHost subscribes to this for every panel.
        /// </summary>
        public event ButtonRequestChangeEventHandler ButtonChangeRequestEvent;

        /// <summary>
        /// Asks frmHost for another button set or lock state; lock requests must come from the UI
        /// thread.
        /// </summary>
        protected void RequestButtonChange(ButtonChangeRequestEventArgs e)
        {
            ButtonChangeRequestEvent?.Invoke(this, e);
        }

        /// <summary>
        /// Prepares the panel when frmHost shows its page.
        /// </summary>
        public virtual bool Initialise()
        {
            return true;
        }

        /// <summary>
        /// Checks and stores the panel's input when Next is pressed; false keeps the wizard on the
        /// page.
        /// </summary>
        public new virtual bool Validate()
        {
            return true;
        }
    }
}
