using System.Runtime.InteropServices;

namespace TM59Wizard.RunAsDll
{
    /// <summary>
    /// The COM source interface that TM59WizardApp names for its events; it raises none.
    /// </summary>
    [Guid("AA097AA6-5C90-4A9C-8FBA-B82B5539E49C")]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface TM59WizardAppEvents
    {
    }
}
