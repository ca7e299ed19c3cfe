/*
 * Breaks a zone's heat balance for one simulated hour into named parts: heat loss through each
 * building element, and ventilation, infiltration and external aperture shares of the zone load.
 * It also reports internal gains, air change rates and temperature. The constructor registers
 * every surface and zone variable that CalculateHeatLossResults reads. Surfaces are grouped by
 * building element name. Elements listed in nullElementNames are pooled into one NullSurfaceLosses
 * figure instead of appearing in the list. Many raw values are multiplied by -1 before being
 * stored in the result.
 */
using System;
using System.Linq;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TSDCalc;
using TSD;
using System.Collections.Generic;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs.ZoneCalcClasses
{
    public class ZoneBreakdownObj : TSDZoneObj
    {
        private List<string> _nullElementNames;
        public ZoneBreakdownObj(IZoneDataAdapter tsdZone, List<string> nullElementNames = null) : base(tsdZone)
        {
            AddResultVarToStorageDict(tsdSurfaceArray.IntFlux);
            AddResultVarToStorageDict(tsdSurfaceArray.ConvectiveHeatFlux);
            AddResultVarToStorageDict(tsdZoneArray.InfiltrationRate);
            AddResultVarToStorageDict(tsdZoneArray.VentilationRate);
            AddResultVarToStorageDict(tsdZoneArray.IntFlux);
            AddResultVarToStorageDict(tsdZoneArray.ZoneHeatingLoad);
            AddResultVarToStorageDict(tsdZoneArray.IZAMFlux);
            AddResultVarToStorageDict(tsdZoneArray.IZAMRate);
            AddResultVarToStorageDict(tsdZoneArray.DiffusiveHeatFlux);
            AddResultVarToStorageDict(tsdZoneArray.ConvectiveHeatFlux);
            AddResultVarToStorageDict(tsdZoneArray.SensibleLoadOfAirExchange);
            AddResultVarToStorageDict(tsdZoneArray.SensibleLoad);
            AddResultVarToStorageDict(tsdZoneArray.TransmittedSolarFlux);
            AddResultVarToStorageDict(tsdZoneArray.OccApparantSensibleRate);
            AddResultVarToStorageDict(tsdZoneArray.EquipApparantSensibleRate);
            AddResultVarToStorageDict(tsdZoneArray.TransmittedLightFlux);
            AddResultVarToStorageDict(tsdZoneArray.DryResultantTemp);
            _nullElementNames = nullElementNames;
        }

        /// <summary>
        /// day is a simulation day and hour is 1-based; each value is read at index hour - 1, so
        /// hour runs from 1 to 24.
        /// </summary>
        public ZoneLoadBreakdownResult CalculateHeatLossResults(int day, int hour)
        {
            ZoneLoadBreakdownResult result = new ZoneLoadBreakdownResult();

            double fansConstantAirExternalFluxGains = 0;

            //calculate the fabric conduction gains

            //the other fabrics which go directly to the envoriment should be bunched into one with no name
            foreach (SurfaceData surface in GetAllSurfaceDatas())
            {
                // Linear search by name: every surface sharing a BEName adds into one entry,
                // summing heat loss and area.
                BuildingElementHeatLoss element = result.BuildingElementHeatLoss.Where(BuildingElementHeatLoss => BuildingElementHeatLoss.Name == surface.BEName).FirstOrDefault();
                if (element == null)
                {
                    element = new BuildingElementHeatLoss();
                    element.Name = surface.BEName;
                    // With no null-name list, no element is pooled.
                    element.IsNull = _nullElementNames?.Contains(surface.BEName) ?? false;
                    result.BuildingElementHeatLoss.Add(element);
                }
                double heatLoss = getResultsForDay(surface.surfaceNumber, day, tsdSurfaceArray.IntFlux)[hour - 1];
                // An IntFlux of exactly -1 aborts the whole breakdown with an exception naming the
                // element.
                if(heatLoss == -1)
                {
                    throw new Exception("Heat loss for surface " + surface.BEName + " was -1");
                }
                element.HeatLoss += heatLoss * -1;
                element.TotalSurfaceArea += surface.area;
                // Only surfaces with BEType 1 contribute their convective flux to the external
                // aperture share.
                fansConstantAirExternalFluxGains += surface.BEType == 1 ? getResultsForDay(surface.surfaceNumber, day, tsdSurfaceArray.ConvectiveHeatFlux)[hour - 1] : 0;
            }

            // Null elements are totalled before removal, and the total is added back into AirHeat
            // below.
            double totalNulls = result.BuildingElementHeatLoss.Where(BuildingElementHeatLoss => BuildingElementHeatLoss.IsNull).ToList().Sum(BuildingElementHeatLoss => BuildingElementHeatLoss.HeatLoss);
            result.BuildingElementHeatLoss.RemoveAll(BuildingElementHeatLoss => BuildingElementHeatLoss.IsNull);
            result.NullSurfaceLosses = totalNulls;

            // Rounding to 4 decimals makes rates smaller than 0.00005 count as zero in the split.
            double ventilationGain = Math.Round(getResultsForDay(day, tsdZoneArray.VentilationRate)[hour - 1], 4);
            double infiltrationGain = Math.Round(getResultsForDay(day, tsdZoneArray.InfiltrationRate)[hour - 1], 4);
            double izamGain = 0;
            double zoneHeatingLoad = getResultsForDay(day, tsdZoneArray.IntFlux)[hour - 1];
            double airMovementGains = getResultsForDay(day, tsdZoneArray.IZAMFlux)[hour - 1];

            double fresherAirHeats = infiltrationGain + ventilationGain + izamGain + fansConstantAirExternalFluxGains;
            //split huge zone load into its differnt sources
            if ((fresherAirHeats) != 0)
            {
                // Each share of the zone IntFlux follows its fraction of fresherAirHeats. Example:
                // ventilation 2, infiltration 1 and external 1 give a total of 4. With IntFlux
                // -100, VentilationLoss is 2/4 × -100 × -1 = 50, and InfiltrationLoss and
                // ExternalApertureLoss are 25 each.
                result.VentilationLoss = (ventilationGain / fresherAirHeats) * zoneHeatingLoad * -1;
                result.InfiltrationLoss = (infiltrationGain / fresherAirHeats) * zoneHeatingLoad * -1;
                result.IZAMLoss = (izamGain / fresherAirHeats) * zoneHeatingLoad * -1;
                result.ExternalApertureLoss = fansConstantAirExternalFluxGains / fresherAirHeats * zoneHeatingLoad * -1;
            }
            else
            {
                // A zero total would divide by zero, so all four shares are reported as 0.
                result.VentilationLoss = 0;
                result.InfiltrationLoss = 0;
                result.IZAMLoss = 0;
                result.ExternalApertureLoss = 0;
            }
            result.AirMovementLoss = airMovementGains * -1;


            //these values are taken directly from the results
            result.ZoneHeatingLoad = getResultsForDay(day, tsdZoneArray.ZoneHeatingLoad)[hour - 1];
            result.SensibleLoad = getResultsForDay(day, tsdZoneArray.SensibleLoad)[hour - 1];
            result.OccupantSensibleGain = getResultsForDay(day, tsdZoneArray.OccApparantSensibleRate)[hour - 1] * -1;
            result.EquipmentSensibleGain = getResultsForDay(day, tsdZoneArray.EquipApparantSensibleRate)[hour - 1] * -1;
            result.LightingGain = getResultsForDay(day, tsdZoneArray.TransmittedLightFlux)[hour - 1] * -1;
            result.SolarGain = getResultsForDay(day, tsdZoneArray.TransmittedSolarFlux)[hour - 1] * -1;

            // For a volume of 100 the constant is 3600 / 120.4, about 29.9, so a rate of 0.1
            // reports about 2.99.
            double constant = 3600 / (1.204 * _m_TSDZone.volume);
            result.InfiltrationACH = getResultsForDay(day, tsdZoneArray.InfiltrationRate)[hour - 1] * constant;
            result.VentilationACH = getResultsForDay(day, tsdZoneArray.VentilationRate)[hour - 1] * constant;

            // Uses the element list after null elements were removed and adds totalNulls
            // separately, so pooled elements are counted once.
            double airHeat = getResultsForDay(day, tsdZoneArray.DiffusiveHeatFlux)[hour - 1] + result.BuildingElementHeatLoss.Sum(x => x.HeatLoss) + getResultsForDay(day, tsdZoneArray.ConvectiveHeatFlux)[hour - 1] + getResultsForDay(day, tsdZoneArray.SensibleLoadOfAirExchange)[hour - 1] + totalNulls;

            result.AirHeat = -airHeat;
            result.ZoneTemperature = getResultsForDay(day, tsdZoneArray.DryResultantTemp)[hour - 1];

            return result;
        }

        /// <summary>
        /// Setters are internal except ZoneTemperature, so outside the assembly only the
        /// temperature can be changed.
        /// </summary>
        public class ZoneLoadBreakdownResult
        {
            public double InfiltrationLoss { get; internal set; }
            public double VentilationLoss { get; internal set; }
            public double AirMovementLoss { get; internal set; }
            public double NullSurfaceLosses { get; internal set; }
            public double ZoneHeatingLoad { get; internal set; }

            public double IZAMLoss { get; internal set; }
            public double ExternalApertureLoss { get; internal set; }
            public double AirHeat { get; internal set; }
            public double SensibleLoad { get; internal set; }
            public double OccupantSensibleGain { get; internal set; }
            public double EquipmentSensibleGain { get; internal set; }
            public double SolarGain { get; internal set; }
            public double LightingGain { get; internal set; }
            public double ZoneTemperature { get; set; }
            public double InfiltrationACH { get; internal set; }
            public double VentilationACH { get; internal set; }

            /// <summary>
            /// Holds only non-null elements once CalculateHeatLossResults returns.
            /// </summary>
            public List<BuildingElementHeatLoss> BuildingElementHeatLoss = new List<BuildingElementHeatLoss>();

        }

        public class BuildingElementHeatLoss
        {
            public string Name { get; set; }
            public double HeatLoss { get; set; }
            public double TotalSurfaceArea { get; set; }
            public bool IsNull { get; set; }
        }

    }

}
