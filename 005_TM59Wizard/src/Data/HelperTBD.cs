using CYDAFEN.Controls;

namespace TM59Wizard.Data
{
    /// <summary>
    /// One created model copy and the results file of its simulation.
    /// </summary>
    public class HelperTBD
    {
        private TBD.TBDDocument tbdDocument;

        /// <summary>
        /// The results file the copy is simulated to.
        /// </summary>
        public string TSDFilepath { get; }

        public HelperTBD(TBD.TBDDocument document, string tsdFilepath)
        {
            tbdDocument = document;
            TSDFilepath = tsdFilepath;
        }

        /// <summary>
        /// Closes the copy's document and releases it.
        /// </summary>
        public void Close()
        {
            tbdDocument.close();
            FileAccess.ClearCOMObject(tbdDocument);
        }
    }
}
