/*
 * Declares a COM-visible interface, with a fixed GUID and dispatch IDs, for passing a document and
 * path and running the wizard.
 */
using System.Runtime.InteropServices;

using TBD;

namespace TM59Wizard.RunAsDll
{
    [Guid("0D102CC8-729B-4b9f-9913-565CE24B8663")]
    public interface TM59WizardAppInterface
    {
        [DispId(1)]
        void SetPointer(TBDDocument doc, string path);

        [DispId(2)]
        void RunTM59Wizard();
    }
}
