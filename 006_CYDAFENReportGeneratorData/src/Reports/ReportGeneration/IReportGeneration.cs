/*
 * Declares the export formats and a contract for building report data, exporting it to a file, and
 * loading it into a WinForms ReportViewer.
 */
using Microsoft.Reporting.WinForms;
using System;
using System.Collections.Generic;


namespace CYDAFEN.ReportGenerator.Data.Reports.ReportGeneration
{
    public enum ExportFileFormat
    {
        PDF,
        Excel,
        Word
    };

    public interface IReportGeneration
    {
        List<ReportParameter> ParametersList { get; }

        List<ReportDataSource> DataSourceList { get; }

        String ReportName { get; }

        String ReportEmbeddedResource { get; }

        void GenerateReportData(IProgress<int> progress);

        /// <summary>
        /// The overwriteExistingDoc flag says whether an existing file at filepath may be replaced.
        /// </summary>
        void ProduceReportFile(ExportFileFormat export, String filepath, Boolean overwriteExistingDoc);

        void LoadReportIntoViewer(ReportViewer viewer);
    }
}
