/*
 * Builds the data behind the plant-room summary report. The work is grouped by plant room rather
 * than by system. Each plant room is rendered to a PNG temp file, shrunk when either side is over
 * 650 pixels, and stored as an ObjTPDSystem keyed by the plant room GUID. Every plantside
 * component is then matched to its plant room's object through that GUID and turned into a row.
 * Rows with a ComponentGUID feed the shared systems-summary RDLC, followed by the summary
 * parameters.
 */
using System.Collections.Generic;
using System.Drawing;
using CYDAFEN.ReportGenerator.Data.CalculationClasses.TPDCalcs;
using CYDAFEN.ReportGenerator.Data.Reports.Datasets.TPDDatasets;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc;

namespace CYDAFEN.ReportGenerator.Data.Reports.ReportGeneration.TPDGens
{
    public class PlantSideSummaryReportGen : TPDBaseReportGen, IReportGeneration
    {
        public override string ReportEmbeddedResource
        {
            get { return @"CYDAFEN.ReportGenerator.Data.Reports.RDLCs.TPDReports.rptTPDSystemsSummary.rdlc"; }
        }
        public override string ReportName => RM.GetString("PlantroomSummary_ReportName");


        public override void GenerateReportData(System.IProgress<int> progress)
        {
            // setup report lists
            SetupReportLists();

            // dictionary for systems, with system GUID first value of tuple and ObjTPDSystem being the second
            var systemList = new Dictionary<string, ObjTPDSystem>();

            // OpPerform list
            var opList = new List<ObjTPDComponentData>();

            // iterate over plantrooms
            for (int prNo = 1; prNo <= _doc.EnergyCentre.GetPlantRoomCount(); prNo++)
            {
                // Plant rooms are numbered from 1 with an inclusive bound, and there is one image
                // and one entry for each plant room.
                var plantroom = _doc.EnergyCentre.GetPlantRoom(prNo);

                #region Component List Parsing
                // create bitmap (temp file) and store
                var tempBmpFile = HelperMethods.TempFileHelper.GenerateTempFile(plantroom.Name, ".png");
                // The first PNG stays in _tempFileList even when a resized copy takes its place
                // below.
                _tempFileList.Add(tempBmpFile);
                plantroom.GetBitmap(tempBmpFile);

                // re-size bitmap if needed
                var bmg = new Bitmap(tempBmpFile);
                // Resizing starts when either dimension is over 650 pixels; for example, 700x300
                // is resized.
                if (bmg.Width > 650 || bmg.Height > 650)
                {
                    tempBmpFile = ResizeBitmapForSummaryReport(tempBmpFile, bmg);
                    _tempFileList.Add(tempBmpFile);
                }
                bmg.Dispose();

                // create new system for plantroom
                var obj = new ObjTPDSystem(plantroom, tempBmpFile);
                // Dictionary.Add throws ArgumentException on a duplicate plant room GUID.
                systemList.Add(plantroom.GUID, obj);
                #endregion
            }

            // add component
            foreach (var comp in TPDSummary.GetAllPlantsideComponents(_doc.EnergyCentre))
            {
                // A component whose plant room GUID was not added above makes the indexer throw
                // KeyNotFoundException.
                var obj = GenerateReportComponentData(systemList[comp.GetPlantRoom().GUID], comp);
                // Null rows and rows without a ComponentGUID are dropped.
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


        #region Component Parse
        /// <summary>
        /// Same steps as the airside version, but it takes a PlantComponent; FindComponentType
        /// picks the report type before the row is filled.
        /// </summary>
        private ObjTPDComponentData GenerateReportComponentData(ObjTPDSystem parentObj, PlantComponent comp)
        {
            var tpdCompReport = TPDSummary.FindComponentType(comp);
            return PopulateObjTPDComponentDataForSummaryReport(parentObj, tpdCompReport);
        }
        #endregion


        

        public PlantSideSummaryReportGen(TPDDoc doc, string filepath) : base(doc, filepath) { }
    }
}
