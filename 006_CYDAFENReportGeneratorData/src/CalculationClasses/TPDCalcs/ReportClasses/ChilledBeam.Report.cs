/*
 * Turns a chilled beam component into report rows, adding heating rows only for beams that also
 * heat. Both summary methods apply the same test: when the heating collection is missing or is not
 * exactly a HeatingGroup, the beam's own heating efficiency and its consumption result are
 * reported. The constructor reuses the wrapped beam's COM object, cast to TPD.ChilledBeam.
 */
using System.Collections.Generic;
using System.Text;
using CYDAFEN.ReportGenerator.Data;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.Enums;
using TasConv;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TPDCalcs.ReportClasses
{
    public class ChilledBeamReport :
        CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide.ChilledBeam, ITPDComponentForReports
    {
        public ChilledBeamReport(CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide.ChilledBeam component) : base((TPD.ChilledBeam)component.COMComponent) { }

        public Dictionary<string, string> GetPropertySummary()
        {
            Dictionary<string, string> retProps = new Dictionary<string, string>()
            {
                [RM.GetString("Component_Schedule")] = TPDSummary.SummariseSchedule(Schedule),
                [RM.GetString("Component_CoolingCollection")] = TPDSummary.SummarisePlantGroup(GetPrimaryCollection()),
                [RM.GetString("Component_BypassFactor")] = TPDSummary.SummariseProfileData(BypassFactor, UnitType.typeDimensionless),
                [RM.GetString("Component_CoolingDuty")] = TPDSummary.SummariseSizedVariable(CoolingDuty, UnitType.typeThermalPowerLarge, false),
                [RM.GetString("Component_DesignFlowRate")] = TPDSummary.SummariseFlowRate(DesignFlowRate, UnitType.typeVolumeFlowRate)
            };

            // Zone position is shown as a passive or active label chosen from
            // IsPassiveChilledBeam. Add is used here, so a label equal to one already in the
            // dictionary would throw ArgumentException instead of overwriting it.
            if (IsPassiveChilledBeam)
            {
                retProps.Add(RM.GetString("Component_ZonePosition"), RM.GetString("Component_Passive"));
            }
            else
            {
                retProps.Add(RM.GetString("Component_ZonePosition"), RM.GetString("Component_Active"));
            }


            if (IsChilledBeamWithHeating)
            {
                // The heating collection is fetched once and used both for the summary row and for
                // the type test below; a null collection is still passed to SummarisePlantGroup.
                PlantGroup heatingCollection = GetHeatingCollection();
                retProps.Add(RM.GetString("Component_HeatingCollection"), TPDSummary.SummarisePlantGroup(heatingCollection));

                // GetType() equality matches only HeatingGroup itself. A null collection, another
                // group type or a subclass of HeatingGroup therefore all cause the efficiency row
                // to be shown.
                if (heatingCollection == null || heatingCollection.GetType() != typeof(HeatingGroup))
                {
                    retProps.Add(RM.GetString("Component_HeatingEfficiency"), TPDSummary.SummariseProfileData(HeatingEfficiency, UnitType.typeDimensionless));
                }

                retProps.Add(RM.GetString("Component_HeatingDuty"), TPDSummary.SummariseSizedVariable(HeatingDuty, UnitType.typeThermalPowerLarge, false));
            }

            return retProps;
        }

        public Dictionary<string, string> GetResultsSummary()
        {
            // Sensible and latent cooling loads are always reported. Condensation uses a small
            // volume unit and passes false where the energy rows pass true.
            Dictionary<string, string> retProps = new Dictionary<string, string>()
                {
                    [SystemsResultType.SensibleCoolingLoad.ToFullString()] = TPDSummary.SummariseAnnualResult(this, SystemsResultType.SensibleCoolingLoad, true, UnitType.typeThermalEnergyLarge),
                    [SystemsResultType.LatentCoolingLoad.ToFullString()] = TPDSummary.SummariseAnnualResult(this, SystemsResultType.LatentCoolingLoad, true, UnitType.typeThermalEnergyLarge),
                    [SystemsResultType.Condensation.ToFullString()] = TPDSummary.SummariseAnnualResult(this, SystemsResultType.Condensation, false, UnitType.typeVolumeSmall)
                };

            if (IsChilledBeamWithHeating)
            {
                retProps.Add(SystemsResultType.SensibleHeatingLoad.ToFullString(), TPDSummary.SummariseAnnualResult(this, SystemsResultType.SensibleHeatingLoad, true, UnitType.typeThermalEnergyLarge));
                // The collection is fetched again here because the property summary's local is not
                // kept. The same null-or-not-HeatingGroup test decides whether consumption is
                // listed, so both summaries agree on when the beam's own heating applies.
                PlantGroup heatingCollection = GetHeatingCollection();

                if (heatingCollection == null || heatingCollection.GetType() != typeof(HeatingGroup))
                {
                    retProps.Add(SystemsResultType.Consumption.ToFullString(), TPDSummary.SummariseAnnualResult(this, SystemsResultType.Consumption, true, UnitType.typeThermalEnergyLarge));
                }
            }

            return retProps;
        }
    }
}
