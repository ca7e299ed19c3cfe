/*
 * Defines a single entry point that runs an assessment, optionally across multiple threads.
 */
namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs
{
    public interface ITSDCalc
    {
        void RunAssessment(bool runMultiThreaded);
    }
}
