/*
 * Opens TBD and TSD documents through their COM document classes and ties each one to IDisposable.
 * Open creates the document, opens it read-only or writable, throws when the open reports failure,
 * and returns a wrapper that holds the document in Instance. Dispose closes the document, releases
 * the COM object and clears Instance, so a second Dispose does nothing.
 */
using System;
using TBD;
using TSD;

namespace CYDAFEN.ReportGenerator.Data.TasDocWrappers
{
    public class TBDDoc : IDisposable
    {
        public TBDDocument Instance { get; private set; }
        private TBDDoc(string path) {

        }

        public static TBDDoc Open(string path, bool readOnly = false)
        {
            TBDDocument doc = new TBDDocumentClass();
            if (readOnly)
            {

                // The TBD open calls report failure as 0.
                if(doc.openReadOnly(path) == 0)
                    throw new Exception("Failed to open the tbd: " + path);

            }
            else
            {
                if (doc.open(path) == 0)
                    throw new Exception("Failed to open the tbd: " + path);
            }
            // The private constructor takes the path but does not keep it; Instance is set through
            // the initializer.
            return new TBDDoc(path)
            {
                Instance = doc
            };
        }

        public void Dispose()
        {
            if (Instance != null)
            {
                Instance.close();
                // ReleaseComObject throws for objects that are not COM objects, so it runs only
                // after IsComObject confirms one.
                if (System.Runtime.InteropServices.Marshal.IsComObject(Instance))
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(Instance);
                Instance = null;
            }
        }
    }
    public class TSDDoc : IDisposable
    {
        public TSDDocument Instance { get; private set; }
        private TSDDoc(string path){

        }

        public static TSDDoc Open(string path, bool readOnly = false)
        {
            TSDDocument doc = new TSDDocumentClass();
            if (readOnly)
            {

                // The TSD open calls return a bool, which is false on failure.
                if (!doc.openReadOnly(path))
                    throw new Exception("Failed to open the tsd: " + path);

            }
            else
            {
                if (!doc.open(path))
                    throw new Exception("Failed to open the tsd: " + path);
            }
            return new TSDDoc(path)
            {
                Instance = doc
            };
        }

        public void Dispose()
        {
            if (Instance != null)
            {
                Instance.close();
                if (System.Runtime.InteropServices.Marshal.IsComObject(Instance))
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(Instance);
                Instance = null;
            }
        }
    }
}
