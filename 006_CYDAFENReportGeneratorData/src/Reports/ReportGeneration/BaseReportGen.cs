using System;
using System.Collections.Generic;
using File = System.IO.File;
using Action = System.Action;
using IProgress = System.IProgress<int>;
using Warning = Microsoft.Reporting.WinForms.Warning;
using FileMode = System.IO.FileMode;
using FileStream = System.IO.FileStream;
using LocalReport = Microsoft.Reporting.WinForms.LocalReport;
using ProcessingMode = Microsoft.Reporting.WinForms.ProcessingMode;
using ReportDataSource = Microsoft.Reporting.WinForms.ReportDataSource;
using ReportParameter = Microsoft.Reporting.WinForms.ReportParameter;
using ReportViewer = Microsoft.Reporting.WinForms.ReportViewer;
using CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs;
using CYDAFEN.ReportGenerator.Data.HelperMethods;

namespace CYDAFEN.ReportGenerator.Data.Reports.ReportGeneration
{
    /// <summary>
    /// Base for report generators that fill ParametersList and DataSourceList and hand them to an
    /// RDLC report, either rendered to a file or shown in a ReportViewer. The lists stay null until
    /// SetupReportLists runs, and the render and preview paths check for that.
    /// </summary>
    public abstract class BaseReportGen : IReportGeneration
    {
        public abstract string ReportEmbeddedResource { get; }

        public abstract string ReportName { get; }

        /// <summary>
        /// Generates data used to produce report. Uses the given argument expressing how the data
        /// is to be reported, along with the optional progress tracker, which allows for data inputs,
        /// as well as setting up the report's Parameter and DataSource Lists.
        /// </summary>
        /// <param name="progress">Optional progress tracker.</param>
        public abstract void GenerateReportData(IProgress progress);

        /// <summary>
        /// Generates a report output file, which can be specified as a PDF, Excel or Word file.
        /// </summary>
        /// <param name="export">Specifies one of 3 output file types.</param>
        /// <param name="filepath">The path in which the file is to be saved to.</param>
        /// <param name="overwriteExistingDoc">Whether the file can overwrite an existing file at the filepath.</param>
        public abstract void ProduceReportFile(ExportFileFormat export, string filepath, bool overwriteExistingDoc);

        #region Properties
        /// <summary>
        /// The list of report parameters used when generating the report.
        /// </summary>
        public List<ReportParameter> ParametersList { get; protected set; }

        /// <summary>
        /// The list of data sources used when generating the report.
        /// </summary>
        public List<ReportDataSource> DataSourceList { get; protected set; }
        #endregion

        #region Protected Methods

        /// <summary>
        /// Produces a string defining the dimensions of a report ready for serialisation so that it can be inputted into a final
        /// report so it gets created in the specified dimensions. Used when creating a report using the
        /// <see cref="LocalReport.Render(string, string, out string, out string, out string, out string[], out Warning[])"/> method.
        /// </summary>
        /// <param name="isPortrait">A bool describing whether the report will be Portrait or Landscape orientation.</param>
        /// <returns>A string which defines the dimensions of the final report document.</returns>
        protected static string SetDeviceInfo(bool isPortrait)
        {
            // Both layouts are A4 with equal 11.94mm margins, and only width and height swap.
            // OutputFormat says PDF in both, but GenerateReportDoc passes the same string for
            // Word, and passes null for Excel.
            return isPortrait ?
                #region PORTRAIT
                "<DeviceInfo>" +
                "  <OutputFormat>PDF</OutputFormat>" +
                "  <PageWidth>210mm</PageWidth>" +
                "  <PageHeight>297mm</PageHeight>" +
                "  <MarginTop>11.94mm</MarginTop>" +
                "  <MarginLeft>11.94mm</MarginLeft>" +
                "  <MarginRight>11.94mm</MarginRight>" +
                "  <MarginBottom>11.94mm</MarginBottom>" +
                "</DeviceInfo>"
                #endregion
                :
                #region LANDSCAPE
                "<DeviceInfo>" +
                "  <OutputFormat>PDF</OutputFormat>" +
                "  <PageWidth>297mm</PageWidth>" +
                "  <PageHeight>210mm</PageHeight>" +
                "  <MarginTop>11.94mm</MarginTop>" +
                "  <MarginLeft>11.94mm</MarginLeft>" +
                "  <MarginRight>11.94mm</MarginRight>" +
                "  <MarginBottom>11.94mm</MarginBottom>" +
                "</DeviceInfo>";
            #endregion
        }
        #endregion

        #region Protected List Setup and Management Methods
        /// <summary>
        /// Adds the given string name and value into the report parameter list used when generating the report.
        /// </summary>
        protected void AddParameterToList(string name, string value)
        {
            // Throws if ParametersList is still null, so SetupReportLists or
            // SetupAndRunCalculation must run before any parameter is added.
            ParametersList.Add(new ReportParameter(name, value));
        }

        /// <summary>
        /// Adds the given boolean name and value into the report parameter list, where the value is either 'true' or 'false'.
        /// </summary>
        protected void AddParameterToList(string name, bool value)
        {
            // bool.ToString gives "True" or "False" with a capital letter, so the RDLC must expect
            // those exact strings.
            ParametersList.Add(new ReportParameter(name, value.ToString()));
        }

        /// <summary>
        /// Simple method to create the Parameter and DataSource lists used in the final report.
        /// </summary>
        protected void SetupReportLists()
        {
            // Replaces both lists, which drops every parameter and data source already added, so
            // calling this in the middle of generation loses the earlier work.
            ParametersList = new List<ReportParameter>();
            DataSourceList = new List<ReportDataSource>();
        }

        /// <summary>
        /// Sets up the Report lists and then runs the calculation inputted as the argument, used by report generators to
        /// perform a particular calculation when generating data. Passed type is an <see cref="ITSDCalc"/> so the generic
        /// method has access to the necessary methods.
        /// </summary>
        /// <typeparam name="T">A generic value which lets code know what <see cref="ITSDCalc"/> is being passed.</typeparam>
        /// <param name="calcObj">The calculation to be run.</param>
        protected void SetupAndRunCalculation<T>(T calcObj)
            where T : ITSDCalc
        {
            // The lists are reset before the calculation runs, so a generator must add its
            // parameters and data sources only after this call.
            SetupReportLists();
            calcObj.RunAssessment(false);
        }

        /// <summary>
        /// Provides a simple way in which to create a new DataSource which can be used in the final report.
        /// New sets of simple data are created through creating new classes somewhere in the Reports/Datasets folder.
        /// </summary>
        /// <typeparam name="T">A generic value which lets code know what dataset is being passed.</typeparam>
        /// <param name="name">The name of the DataSource once it's included in a final report.</param>
        /// <param name="list">A list of a given simple data set (e.g. <see cref="List{objCategory}"/>)</param>
        protected void CreateAndAddDataSource<T>(string name, List<T> list)
        {
            // Makes the list on first use so a data source can be added even if no calculation was
            // set up. This also resets ParametersList when it was null.
            if (DataSourceList == null) SetupReportLists();
            var DS = new ReportDataSource(name, list);
            DataSourceList.Add(DS);
        }
        #endregion

        #region Local Report Creation and Serialisation Methods
        /// <summary>
        /// Produces a <see cref="LocalReport"/> object with which to create a final report. This report has been set up with the necessary
        /// report parameters and datasets, and can be recreated with different format by calling the CreateLocalReport method and producing
        /// it using the Render() method.
        /// </summary>
        /// <param name="isPortrait">Determines whether the report should be Portrait or Landscape.</param>
        /// <returns>A LocalReport object used to create a final document.</returns>
        private LocalReport CreateLocalReport(bool isPortrait)
        {
            // Lazy generation: if data was never produced, it is made here with no progress
            // reporting. When only one of the lists is null, both are rebuilt and all data is
            // generated again.
            if (ParametersList == null || DataSourceList == null)
            {
                SetupReportLists();
                GenerateReportData(null);
            }

            // The report definition is read from an embedded resource in the assembly, so
            // ReportEmbeddedResource must be the full resource name. External images are turned on
            // so the RDLC can load images from paths or URLs.
            var LR = new LocalReport()
            {
                EnableExternalImages = true,
                ReportEmbeddedResource = ReportEmbeddedResource
            };

            // The report definition has to be loaded before SetParameters, because parameters that
            // the RDLC does not declare make SetParameters throw.
            LR.Refresh();
            LR.SetParameters(ParametersList);
            foreach (var DS in DataSourceList)
            {
                LR.DataSources.Add(DS);
            }

            return LR;
        }

        /// <summary>
        /// Creates a final report, and saves it to the output filepath in the format specified by the
        /// <see cref="ExportFileFormat"/> given. Once a report has been created, the document data can
        /// be saved somewhere for the user to produce, such as an Excel file or a PDF.
        /// </summary>
        /// <param name="export">Determines whether the final file should be in Excel, Word or PDF format.</param>
        /// <param name="filepath">The filepath that the report should be saved out to.</param>
        /// <param name="isPortrait">Determines whether the report should be Portrait or Landscape.</param>
        /// <param name="overwriteExistingDoc">Determines whether an existing document can be overwritten.</param>
        protected void GenerateReportDoc(ExportFileFormat export, string filepath, bool isPortrait, bool overwriteExistingDoc)
        {
            // All checks come before any rendering, so a bad path fails quickly without the cost
            // of building the report.
            if (filepath == null)
                throw new ArgumentNullException(nameof(filepath));
            if (!FileChecking.CheckDirectoryExistsFromFilepath(filepath))
                throw new ArgumentException("The given filepath contains a directory which does not exist!");
            // With overwrite allowed, FileMode.Create below truncates an existing file, so an
            // overwrite always replaces the whole file and never appends to it.
            if (!overwriteExistingDoc && File.Exists(filepath))
                throw new ArgumentException("A file already exists at this filepath, either choose a different filepath or allow the file to be overwritten.");

            // Local variables used in the Render method.
            var LR = CreateLocalReport(isPortrait);
            string reportType, mimeType, encoding, fileNameExtension;
            var deviceInfo = SetDeviceInfo(isPortrait);

            switch (export)
            {
                case ExportFileFormat.Excel:
                    // Excel gets no device info, so the renderer uses its default sheet settings
                    // and ignores page size.
                    reportType = "EXCELOPENXML";
                    deviceInfo = null;
                    break;
                case ExportFileFormat.Word:
                    reportType = "WORDOPENXML";
                    break;
                default:
                    reportType = "PDF";
                    break;
            }

            // Render also returns the MIME type, encoding, extension, stream ids and warnings, but
            // only the bytes are used, so rendering warnings are dropped without notice.
            string[] streams;

            // Renders the local report to a byte[], which can then be saved as a file.
            var bytes = LR.Render(
                reportType,
                deviceInfo,
                out mimeType,
                out encoding,
                out fileNameExtension,
                out streams,
                out var warnings);

            // Creates file stream at the given filepath, writes the report document out as bytes and flushes the stream.
            using (var fs = new FileStream(filepath, FileMode.Create))
            {
                fs.Write(bytes, 0, bytes.Length);
                fs.Flush();
            }

            // Explicitly dispose of Data Sources and prepare the LocalReport object to be disposed of.
            LR.DataSources.Clear();
            // Unloads the sandbox AppDomain that processes the report, so repeated renders do not
            // build up memory. This is skipped if Render or the file write throws.
            LR.ReleaseSandboxAppDomain();
        }
        #endregion

        #region ReportViewer Methods

        /// <summary>
        /// Loads the given graph into the given ReportViewer object, which is usually placed on a form and displayed to the user. This is to allow the
        /// user to preview the report before producing a file.
        /// </summary>
        /// <param name="viewer">The ReportViewer object which is to preview results.</param>
        public void LoadReportIntoViewer(ReportViewer viewer)
        {
            // The viewer is filled from a freshly built LocalReport and not from a rendered file,
            // so the preview always uses portrait. Landscape is only used when a file is exported.
            if (viewer == null)
                throw new ArgumentNullException(nameof(viewer));

            // Cleared before CreateLocalReport, which may run GenerateReportData, so no old data
            // sources stay attached while new data is produced.
            viewer.LocalReport.DataSources.Clear();

            var LR = CreateLocalReport(true);
            viewer.ProcessingMode = ProcessingMode.Local;
            viewer.LocalReport.ReportEmbeddedResource = LR.ReportEmbeddedResource;
            viewer.LocalReport.EnableExternalImages = LR.EnableExternalImages;

            // Cleared again straight before the copy so the viewer holds exactly the data sources
            // of this report. The same data source objects are shared with LR and are not copied.
            viewer.LocalReport.DataSources.Clear();
            foreach (var DS in LR.DataSources)
            {
                viewer.LocalReport.DataSources.Add(DS);
            }
            viewer.LocalReport.SetParameters(ParametersList);

            // RefreshReport touches a WinForms control, so it must run on the UI thread. This
            // allows data to be loaded from a background worker.
            if (viewer.InvokeRequired)
                viewer.Invoke((Action)(() => viewer.RefreshReport()));
            else
                viewer.RefreshReport();
        }
        #endregion
    }
}
