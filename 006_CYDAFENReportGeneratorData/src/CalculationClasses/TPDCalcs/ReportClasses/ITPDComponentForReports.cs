/*
 * Extends a plant component with text summaries of its properties and results, each as
 * name-to-value string pairs for reports.
 */
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components;
using System.Collections.Generic;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TPDCalcs.ReportClasses
{
    public interface ITPDComponentForReports : IComponent
    {
        Dictionary<string, string> GetPropertySummary();

        Dictionary<string, string> GetResultsSummary();
    }
}
