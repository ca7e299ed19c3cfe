/*
 * Abstract base for report generators working from a TPD document. It holds the document and its
 * file path, adds the parameters shared by summary reports, and turns a component into an
 * ObjTPDComponentData row. It also scales images to fit within 650 pixels and deletes the paths in
 * _tempFileList on Dispose. Subclasses supply the report name and resource, fill data in
 * GenerateReportData and write output in ProduceReportFile.
 */
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc;
using CYDAFEN.ReportGenerator.Data.CalculationClasses.TPDCalcs.ReportClasses;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using CYDAFEN.ReportGenerator.Data.Reports.Datasets.TPDDatasets;
using System.Drawing;
using System.IO;

namespace CYDAFEN.ReportGenerator.Data.Reports.ReportGeneration.TPDGens
{
    public abstract class TPDBaseReportGen : BaseReportGen, IReportGeneration, IDisposable
    {
        /// <summary>
        /// The constructor guarantees this is non-null.
        /// </summary>
        protected TPDDoc _doc;
        public override abstract string ReportEmbeddedResource { get; }
        public override abstract string ReportName { get; }

        public override abstract void GenerateReportData(IProgress<int> progress);

        public override abstract void ProduceReportFile(ExportFileFormat export, string filepath, bool overwriteExistingDoc);

        public string TPDFilePath { get; }

        /// <summary>
        /// Paths added here are deleted on Dispose; ResizeBitmapForSummaryReport does not add its
        /// output, so callers must add it themselves.
        /// </summary>
        protected List<string> _tempFileList = new List<string>();

        /// <summary>
        /// Both arguments are required; a null document or path throws ArgumentNullException before
        /// any state is set.
        /// </summary>
        public TPDBaseReportGen(TPDDoc doc, string tpdFilepath) : base()
        {
            this._doc = doc ?? throw new ArgumentNullException(nameof(doc));
            this.TPDFilePath = tpdFilepath ?? throw new ArgumentNullException(nameof(tpdFilepath));
        }

        protected void GenerateSummaryReportParameters()
        {
            AddParameterToList("Title", ReportName);
            AddParameterToList("FilePath", TPDFilePath);
            // The file name is the text after the last backslash or forward slash.
            AddParameterToList("FileName", TPDFilePath.Replace(@"\", " / ").Split('/').Last());
            AddParameterToList("Properties", RM.GetString("AirSideSummary_Properties"));
            AddParameterToList("AnnualResults", RM.GetString("AirSideSummary_AnnualResults"));
            AddParameterToList("Name", RM.GetString("AirSideSummary_Name"));
            AddParameterToList("Total", RM.GetString("AirSideSummary_Total"));
            AddParameterToList("ResultsSummary", RM.GetString("AirSideSummary_ResultsSummary"));
        }

        /// <summary>
        /// Returns null for a null component. Property pairs fill slots 0, 1, 2 and so on in
        /// enumeration order, and result pairs fill theirs the same way. More than 27 property
        /// pairs or 10 result pairs makes the setter throw ArgumentException partway through.
        /// </summary>
        protected ObjTPDComponentData PopulateObjTPDComponentDataForSummaryReport(ObjTPDSystem parentObj, ITPDComponentForReports compReport)
        {
            if (compReport is null)
            {
                return null;
            }

            var props = compReport.GetPropertySummary();

            var retVal = new ObjTPDComponentData
            {
                parentObject = parentObj,
                Name = compReport.GetFullName(),
                ComponentType = compReport.Type.ToFullString(),
                ComponentGUID = compReport.GUID
            };
            int i;

            // Max of 27 allowed
            i = 0;
            // The counter i is shared with the result loop, so it is reset to 0 before each loop.
            foreach (var pair in props)
            {
                retVal.SetComponentPropertyHeader(i, pair.Key);
                retVal.SetComponentPropertyValue(i, pair.Value);
                i++;
            }

            // Max of 10 allowed
            i = 0;
            props = compReport.GetResultsSummary();

            // A component with no results summary returns with only its property slots filled and
            // ResultsSummary false.
            if (props is null)
            {
                retVal.ResultsSummary = false;
                return retVal;
            }

            retVal.ResultsSummary = true;

            foreach (var pair in props)
            {
                retVal.SetComponentResultsHeader(i, pair.Key);

                // need to split string at space with return value an array
                string[] displayString = pair.Value.Split(' ');
                retVal.SetComponentResultsValue(i, displayString.First());
                retVal.SetComponentResultsUnitString(i, displayString.Last());
                i++;
            }

            return retVal;
        }

        /// <summary>
        /// Scales by min(650/height, 650/width), so the longer side becomes 650 and the aspect
        /// ratio is kept. For example, 1300x650 gives ratios 1.0 and 0.5, so 0.5 yields 650x325.
        /// Smaller images are enlarged, e.g. 325x325 scales by 2.0. The int casts truncate sizes.
        /// The result is saved to imgPath plus "_resized.bmp" and that path is returned; the caller
        /// keeps ownership of bmp.
        /// </summary>
        protected static string ResizeBitmapForSummaryReport(string imgPath, Bitmap bmp)
        {
            double resizeRatioHeight = 650 / (double)bmp.Height;
            double resizeRatioWidth = 650 / (double)bmp.Width;
            double resizeRatio = Math.Min(resizeRatioHeight, resizeRatioWidth);
            int newWidth = (int)(bmp.Width * resizeRatio);
            int newHeight = (int)(bmp.Height * resizeRatio);

            var smallBmp = new Bitmap(newWidth, newHeight);
            var g = Graphics.FromImage(smallBmp);
            g.DrawImage(bmp, 0, 0, smallBmp.Width + 1, smallBmp.Height + 1);
            g.Dispose();
            imgPath += "_resized.bmp";
            smallBmp.Save(imgPath);
            smallBmp.Dispose();

            return imgPath;
        }

        #region IDisposable Support

        /// <summary>
        /// Each delete is attempted on its own, and any exception is swallowed so one failed delete
        /// does not stop the rest.
        /// </summary>
        public void Dispose()
        {
            foreach (var fpath in this._tempFileList)
            {
                try
                {
                    File.Delete(fpath);
                }
                catch (Exception) { }
            }
        }
        #endregion
    }

}
