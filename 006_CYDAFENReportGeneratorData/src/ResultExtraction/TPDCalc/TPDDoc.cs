/*
 * Wraps a TPD.TPDDoc in a disposable object so callers can create, open, save, simulate and close
 * a document through it. The inner document is created lazily by Open, OpenReadOnly or Create.
 * Dispose, which Close also reaches, closes it, clears it and resets the field to null, so the
 * same wrapper can be opened again afterwards. Until a document exists, EnergyCentre throws, Save
 * returns false and Simulate returns a message string instead of running.
 */
using System;
using TPD;

using CYDAFEN.Controls;
using CYDAFEN.ReportGenerator.Data.HelperMethods;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc
{
    public class TPDDoc:
        IDisposable
    {
        #region Variables
        /// <summary>
        /// Null until Open, OpenReadOnly or Create runs, and null again after Dispose.
        /// </summary>
        TPD.TPDDoc _doc;
        #endregion

        public TPDDoc( )
        {
        }

        /// <summary>
        /// Lets a derived type wrap an existing document; passing null leaves the wrapper in the
        /// same state as the public constructor does.
        /// </summary>
        protected TPDDoc( TPD.TPDDoc doc )
        {
            _doc = doc;
        }

        #region Properties
        public EnergyCentre EnergyCentre
        {
            get
            {
                if( _doc == null )
                {
                    throw new Exception( "Create or Open a TPD file before accessing the Energy Centre" );
                }
                // Each read builds a new EnergyCentre wrapper around the document's energy centre,
                // so two reads never return the same object.
                return ( new EnergyCentre( _doc.EnergyCentre ) );
            }
        }
        #endregion

        #region Loaders and Savers
        public bool Open( string path )
        {
            // An inner document that is already held is reused, so a second Open calls Open on the
            // same object rather than on a fresh one.
            if( _doc == null )
            {
                _doc = new TPD.TPDDoc( );
            }
            return ( COMHelpers.ConvertVT_BOOLToBool( _doc.Open( path ) ) );
        }

        public bool OpenReadOnly( string path )
        {
            if( _doc == null )
            {
                _doc = new TPD.TPDDoc( );
            }
            return ( COMHelpers.ConvertVT_BOOLToBool( _doc.OpenReadOnly( path ) ) );
        }

        public bool Create( string path )
        {
            if( _doc == null )
            {
                _doc = new TPD.TPDDoc( );
            }
            return ( COMHelpers.ConvertVT_BOOLToBool( _doc.Create( path ) ) );
        }

        public bool Save( )
        {
            if( _doc == null )
            {
                return false;
            }
            return ( COMHelpers.ConvertVT_BOOLToBool( _doc.Save( ) ) );
        }

        public string Simulate( int start, int end, int hWnd )
        {
            if( _doc == null )
            {
                // With no document, this message comes back in place of a simulation result, so
                // callers receive a string in both cases.
                return "Open/Create a file before Simulating";
            }
            return ( _doc.Simulate( start, end, hWnd ) );
        }

        public void Close( )
        {
            Dispose( );
        }

        public void SetCancelSimulation( )
        {
            _doc.SetCancelSimulation( );
        }
        #endregion

        #region IDisposable Members
        public void Dispose( )
        {
            if( _doc == null )
            {
                return;
            }
            // The document is closed while the reference is still set, and only then cleared and
            // nulled; a second Dispose returns at the null check above.
            _doc.Close( );
            FileAccess.ClearCOMObject( _doc );
            _doc = null;
        }
        #endregion
    }
}
