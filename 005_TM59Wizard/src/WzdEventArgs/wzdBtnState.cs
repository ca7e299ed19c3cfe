/*
 * Names the three button states: locked, unlocked, and the separate btn_lock_back.
 */
namespace TM59Wizard.WzdEventArgs
{
    public enum wzdBtnState
    {
        btn_lock,
        btn_unlock,
        btn_lock_back,
    }
}
