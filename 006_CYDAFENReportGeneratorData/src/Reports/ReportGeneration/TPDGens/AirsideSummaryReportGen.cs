/*
 * Builds the data behind the airside systems summary report. GenerateReportData goes through each
 * system in each plant room. For every system it renders a PNG temp file, shrinks the image when
 * either side is over 650 pixels, and stores an ObjTPDSystem keyed by the system GUID. It then
 * takes each airside component from TPDSummary and finds its parent system's object through that
 * GUID. The pair becomes a component row, and only rows with a ComponentGUID are kept. Those rows
 * become the RDLC data source, and the summary parameters are added after them.
 */
using System.Collections.Generic;
using System.Drawing;
using CYDAFEN.ReportGenerator.Data.CalculationClasses.TPDCalcs;
using CYDAFEN.ReportGenerator.Data.Reports.Datasets.TPDDatasets;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc;

namespace CYDAFEN.ReportGenerator.Data.Reports.ReportGeneration.TPDGens
{
    public class AirSideSummaryReportGen : TPDBaseReportGen, IReportGeneration
    {
        public override string ReportEmbeddedResource
        {
            get { return @"CYDAFEN.ReportGenerator.Data.Reports.RDLCs.TPDReports.rptTPDSystemsSummary.rdlc"; }
        }
        public override string ReportName => RM.GetString("AirSideSummary_ReportName");

        #region Report Generation API
        public override void GenerateReportData(System.IProgress<int> progress)
        {
            // setup report lists
            SetupReportLists();

            // dictionary for systems with system GUID as first value of tuple and ObjTPDSystem as the second
            var systemList = new Dictionary<string, ObjTPDSystem>();

            // OpPerform entries
            var opList = new List<ObjTPDComponentData>();

            // iterate over air side systems
            for (int plantRoomNo = 1; plantRoomNo <= _doc.EnergyCentre.GetPlantRoomCount(); plantRoomNo++)
            {
                // Both indices start at 1 and the bounds are inclusive, so 2 plant rooms with 3
                // systems each give 6 passes and 6 dictionary entries.
                for (int systemNo = 1; systemNo <= _doc.EnergyCentre.GetPlantRoom(plantRoomNo).GetSystemCount(); systemNo++)
                {

                    #region Component List Parsing

                    var system = _doc.EnergyCentre.GetPlantRoom(plantRoomNo).GetSystem(systemNo);

                    // create bitmap (temp file) and store
                    var tempBmpFile = HelperMethods.TempFileHelper.GenerateTempFile(system.Name, ".png");
                    // The first PNG is recorded here even when a resized copy replaces it below,
                    // so both paths end up in _tempFileList.
                    _tempFileList.Add(tempBmpFile);
                    system.GetBitmap(tempBmpFile);

                    // re-size bitmap if required
                    var bmg = new Bitmap(tempBmpFile);
                    // Either side alone triggers the resize: 800x400 is resized, while 650x650 is
                    // kept as it is.
                    if (bmg.Width > 650 || bmg.Height > 650)
                    {
                        // From here on tempBmpFile names the resized file, and that is the path
                        // handed to ObjTPDSystem.
                        tempBmpFile = ResizeBitmapForSummaryReport(tempBmpFile, bmg);
                        _tempFileList.Add(tempBmpFile);
                    }
                    // The Bitmap is disposed only after the resize has used it; a GDI+ Bitmap
                    // built from a file keeps that file open until it is disposed.
                    bmg.Dispose();

                    // create object;
                    var obj = new ObjTPDSystem(system, tempBmpFile);
                    // Dictionary.Add throws ArgumentException if two systems share a GUID.
                    systemList.Add(system.GUID, obj);
                    #endregion
                }
            }

            foreach (var comp in TPDSummary.GetAllAirsideComponents(_doc.EnergyCentre))
            {
                // The indexer throws KeyNotFoundException if a component's system GUID was not
                // added in the loop above.
                var obj = GenerateReportComponentData(systemList[comp.GetSystem().GUID], comp);
                // A null row, or a row whose ComponentGUID is null, is left out of the data
                // source.
                if (obj?.ComponentGUID != null) { opList.Add(obj); }
            }

            // need to make dataTable availale to cydafen_reportgenerator.rptTPDSystemsSummary.rdlc via objDataset
            CreateAndAddDataSource("CYDAFEN_ReportGenerator_ObjTPDComponentData", opList);

            // Parameters here are optional, so do not cause a crash when something is missing
            GenerateSummaryReportParameters();
        }


        public override void ProduceReportFile(ExportFileFormat export, string filepath, bool overwriteExistingDoc)
        {
            GenerateReportDoc(export, filepath, true, overwriteExistingDoc);
        }

        #endregion

        #region Component parse

        /// <summary>
        /// Classifies the component with FindComponentType, then fills a row tied to its parent
        /// system; the caller allows the result to be null.
        /// </summary>
        private ObjTPDComponentData GenerateReportComponentData(ObjTPDSystem parentObj, SystemComponent comp)
        {
            var tpdCompReport = TPDSummary.FindComponentType(comp);
            return PopulateObjTPDComponentDataForSummaryReport(parentObj, tpdCompReport);
        }
        #endregion 
        
        
        
        
        public AirSideSummaryReportGen(TPDDoc doc, string tpdFilepath) : base(doc, tpdFilepath) { }
    }
}
