/*
 * One report row describing a system, optionally carrying one component property as well. The
 * constructors fill it from an air-side system, from a plant room, or from an air-side system plus
 * one component property name and value.
 */
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide;

namespace CYDAFEN.ReportGenerator.Data.Reports.Datasets.TPDDatasets
{
    public class ObjTPDSystem
    {
        public string SystemName { get; set; }
        public string SystemDescription { get; set; }
        public int SystemMultiplicity { get; set; }
        public string SystemSchedule { get; set; }
        public string SystemGUID { get; set; }
        public string SystemImagePath { get; set; }

        /// <summary>
        /// These component fields are only set by the last constructor; otherwise they stay null.
        /// </summary>
        public string ComponentName { get; set; }
        public string ComponentGUID { get; set; }
        public string ComponentPropertyName { get; set; }
        public string ComponentPropertyValue { get; set; }

        public ObjTPDSystem()
        { }

        public ObjTPDSystem(AirSideSystem sys, string imgpath)
        {
            SystemImagePath = imgpath;
            SystemName = sys.Name;
            SystemGUID = sys.GUID;
            SystemDescription = sys.Description;
            SystemMultiplicity = sys.Multiplicity;
        }

        /// <summary>
        /// A plant room supplies no description or multiplicity here, so the description is set to
        /// "" and the multiplicity to 1.
        /// </summary>
        public ObjTPDSystem(PlantRoom plant, string imgpath)
        {
            SystemImagePath = imgpath;
            SystemName = plant.Name;
            SystemGUID = plant.GUID;
            SystemDescription = "";
            SystemMultiplicity = 1;
        }

        /// <summary>
        /// Only the call that sees first as true gets the component's full name; it then sets the
        /// shared flag to false, so later rows show "" and the name appears once per group. A
        /// caller wanting the name on the next component's first row must set the flag back to
        /// true.
        /// </summary>
        public ObjTPDSystem(AirSideSystem sys, string imgpath, SystemComponent comp, string prop, string val, ref bool first)
        {
            SystemImagePath = imgpath;
            SystemName = sys.Name;
            SystemGUID = sys.GUID;
            SystemDescription = sys.Description;
            SystemMultiplicity = sys.Multiplicity;

            ComponentName = "";
            if (first)
            {
                ComponentName = comp.GetFullName();
                first = false;
            }

            ComponentGUID = comp.GUID;
            ComponentPropertyName = prop;
            ComponentPropertyValue = val;
        }
    }
}
