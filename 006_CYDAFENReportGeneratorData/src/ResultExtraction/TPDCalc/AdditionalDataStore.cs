/*
 * Wraps a TPD additional data store so callers can get and set named integer, double and string
 * values by key string. Each method forwards straight to the wrapped store, which the constructor
 * requires to be non-null, and COMStore exposes that store for code that needs the raw object.
 */
using System;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc
{
    public class AdditionalDataStore
    {
        public TPD.AdditionalDataStore COMStore { get; }

        public Int32 GetInt(String str)
        {
            return COMStore.GetInt(str);
        }
        public Double GetDbl(String str)
        {
            return COMStore.GetDbl(str);
        }
        public String GetString(String str)
        {
            return COMStore.GetString(str);
        }
        public void SetInt(String str, Int32 val)
        {
            COMStore.SetInt(str, val);
        }
        public void SetDbl(String str, Double val)
        {
            COMStore.SetDbl(str, val);
        }
        public void SetString(String str, String val)
        {
            COMStore.SetString(str, val);
        }

        public AdditionalDataStore(TPD.AdditionalDataStore store)
        {
            COMStore = store ?? throw new ArgumentNullException(nameof(store));
        }
    }
}
