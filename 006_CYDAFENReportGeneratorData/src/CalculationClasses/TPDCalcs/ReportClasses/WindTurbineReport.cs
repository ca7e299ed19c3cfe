/*
 * Wraps a wind turbine for reports. The property summary lists its electrical source, hub height,
 * swept area, minimum and cut-off wind speeds, multiplicity and efficiency, and the results
 * summary gives annual generated electricity in large electrical energy units.
 */
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components;
using System.Collections.Generic;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TPDCalcs.ReportClasses
{
    public class WindTurbineReport : WindTurbine, ITPDComponentForReports
    {
        /// <summary>
        /// The cast throws InvalidCastException if the wrapped COMComponent is not a
        /// TPD.WindTurbine.
        /// </summary>
        public WindTurbineReport(WindTurbine component) : base((TPD.WindTurbine)component.COMComponent) { }

        public Dictionary<string, string> GetPropertySummary()
        {
            // All rows go through a collection initializer, which calls Add, so two labels that
            // resolve to the same text would throw ArgumentException instead of overwriting.
            return new Dictionary<string, string>
            {
                { RM.GetString("Component_ElectricalSource"), TPDSummary.SummariseFuelSource(this.GetFuelSource(1)) },
                { RM.GetString("Component_HubHeight"), TPDSummary.ConvertDoubleForReport(this.HubHeight, TasConv.UnitType.typeDistance) },
                { RM.GetString("Component_SweptArea"), TPDSummary.ConvertDoubleForReport(this.Area, TasConv.UnitType.typeArea) },
                { RM.GetString("Component_MinimumWindSpeed"), TPDSummary.ConvertDoubleForReport(this.MinSpeed, TasConv.UnitType.typeSpeed) },
                { RM.GetString("Component_CutOffWindSpeed"), TPDSummary.ConvertDoubleForReport(this.CutOffSpeed, TasConv.UnitType.typeSpeed) },
                { RM.GetString("Component_Multiplicity"), TPDSummary.ConvertDoubleForReport(this.Multiplicity, TasConv.UnitType.typeDimensionless) },
                { RM.GetString("Component_Efficiency"), TPDSummary.SummariseProfileData(this.Efficiency, TasConv.UnitType.typePercentage) },
            };
        }

        public Dictionary<string,string> GetResultsSummary()
        {
            // A fresh single-entry dictionary is built on every call.
            return new Dictionary<string, string>
            {
                {SystemsResultType.GeneratedElectricity.ToFullString(), TPDSummary.SummariseAnnualResult(this as PlantComponent, SystemsResultType.GeneratedElectricity, true, TasConv.UnitType.typeElectricalEnergyLarge) },
            };
    }
    }
    }
