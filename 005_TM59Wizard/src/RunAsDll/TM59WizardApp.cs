/*
 * COM-visible class that lets a host process pass its TBD document and path to MainTBD through
 * SetPointer, then start the wizard in-process with RunTM59Wizard, which calls the same Main as
 * the standalone program.
 */
using System;
using System.Windows.Forms;

using CYDAFEN.Controls;
using System.Runtime.InteropServices;

using TBD;
using TM59Wizard.Data;

namespace TM59Wizard.RunAsDll
{
    [Guid("5412975C-7027-4866-8BA4-FB84BF6654D2")]
    [ClassInterface(ClassInterfaceType.None)]
    [ComSourceInterfaces(typeof(TM59WizardAppEvents))]
    public class TM59WizardApp : TM59WizardAppInterface
    {
        public void SetPointer(TBDDocument doc, string path)
        {
            MainTBD.setTBD(doc, path);
            return;
        }

        public void RunTM59Wizard()
        {
            TM59Wizard.Program.Main();
        }
    }
}
