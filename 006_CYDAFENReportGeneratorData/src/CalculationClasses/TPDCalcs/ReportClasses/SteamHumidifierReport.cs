/*
 * Turns a steam humidifier component into report text. It has five fixed property rows, including
 * a controller-aware setpoint in percentage units and a sized duty in large electrical power
 * units. It also gives annual load and water use results. Every call builds new dictionaries from
 * the inherited properties.
 */
using System.Collections.Generic;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TPDCalcs.ReportClasses
{
    public class SteamHumidifierReport : SteamHumidifier, ITPDComponentForReports
    {
        /// <summary>
        /// Throws InvalidCastException unless COMComponent holds a TPD.SteamHumidifier.
        /// </summary>
        public SteamHumidifierReport(SteamHumidifier component) : base((TPD.SteamHumidifier)component.COMComponent) { }

        public Dictionary<string, string> GetPropertySummary()
        {
            return new Dictionary<string, string>
            {
                {RM.GetString("Component_Schedule"), TPDSummary.SummariseSchedule(Schedule)},
                {RM.GetString("Component_ElectricalCollection"), TPDSummary.SummarisePlantGroup(GetPrimaryCollection())},
                {RM.GetString("Component_WaterSupplyTemperature"), TPDSummary.SummariseProfileData(WaterSupplyTemp, TasConv.UnitType.typeTemperature)},
                {RM.GetString("Component_Setpoint"), TPDSummary.SummariseProfileDataWithController(this, Setpoint, 1, TasConv.UnitType.typePercentage)},
                {RM.GetString("Component_Duty"), TPDSummary.SummariseSizedVariable(Duty, TasConv.UnitType.typeElectricalPowerLarge, notDuty:false)}
            };
        }

        public Dictionary<string, string> GetResultsSummary()
        {
            return new Dictionary<string, string>
            {
                { Enums.SystemsResultType.Load.ToFullString(), TPDSummary.SummariseAnnualResult(this, Enums.SystemsResultType.Load, true, TasConv.UnitType.typeElectricalEnergyLarge) },
                { Enums.SystemsResultType.WaterUse.ToFullString(), TPDSummary.SummariseAnnualResult(this, Enums.SystemsResultType.WaterUse, false, TasConv.UnitType.typeVolumeSmall) },
            };
        }
    }
}
