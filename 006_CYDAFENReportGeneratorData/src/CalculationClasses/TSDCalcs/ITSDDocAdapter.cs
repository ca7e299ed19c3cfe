namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs
{

    /// <summary>
    /// an abstraction for a TSD document to allow for dummy data and interrogation of the document through the
    /// interop interface it may be using.
    /// </summary>
    public interface ITSDDocAdapter
    {
         string TBDPath { get; }

        double[] GetBuildingArray(int param);
    }
}
