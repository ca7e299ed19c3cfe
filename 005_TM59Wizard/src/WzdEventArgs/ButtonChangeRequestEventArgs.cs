/*
 * Event data that a wizard panel raises to ask the host to change the wizard's buttons. Each
 * constructor fills one kind of request: a button set, with IsLockUnlock false, or a lock state,
 * with IsLockUnlock true. The other field keeps its default value, so readers must check
 * IsLockUnlock before using Buttons or ButtonState.
 */
using CYDAFEN.Controls.Wizard;
using System;
using System.Windows.Forms;

namespace TM59Wizard.WzdEventArgs
{
    public class ButtonChangeRequestEventArgs : EventArgs
    {
        #region PROPERTIES
        public WizardForm.TWizardsButtons Buttons
        {
            get
            {
                return buttonsField;
            }
        }

        public wzdBtnState ButtonState
        {
            get
            {
                return btnState;
            }
        }

        public bool IsLockUnlock
        {
            get
            {
                return isLockUnlock;
            }
        }
        #endregion

        Boolean isLockUnlock;
        WizardForm.TWizardsButtons buttonsField;
        wzdBtnState btnState;

        #region CONSTRUCTOR
        public ButtonChangeRequestEventArgs(WizardForm.TWizardsButtons buttons)
        {
            this.buttonsField = buttons;
            isLockUnlock = false;
        }

        public ButtonChangeRequestEventArgs(wzdBtnState state)
        {
            this.btnState = state;
            isLockUnlock = true;
        }
        #endregion
    }
}
