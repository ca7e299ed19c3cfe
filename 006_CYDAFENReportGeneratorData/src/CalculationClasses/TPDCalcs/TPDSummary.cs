using CYDAFEN.ReportGenerator.Data.CalculationClasses.TPDCalcs.ReportClasses;
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;
using System;
using System.Collections.Generic;
using TasConv;
using tpdSizedVariable = TPD.tpdSizedVariable;
using tpdResultsPeriod = TPD.tpdResultsPeriod;
using tpdCombinerType = TPD.tpdCombinerType;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TPDCalcs
{
    /// <summary>
    /// Class containing all methods used to summarise TPD data into user-friendly strings
    /// </summary>
    public static class TPDSummary
    {
        /// <summary>
        /// Returns summary string for profile data
        /// </summary>
        /// <param name="profile">Profile data to summarise</param>
        /// <returns>Summary string</returns>
        internal static string SummariseProfileData(ProfileData profile, UnitType unitType)
        {
            if (profile == null) { throw new ArgumentNullException("profile"); }

            // A modifier makes the value change over time, so one fixed number would be misleading
            // and only the modifier note is returned.
            if (profile.GetModifierCount() > 0)
            {
                return RM.GetString("Component_UsingAModifier");
            }

            TasUnit unitConverter = new TasUnit();
            unitConverter.Init(0, (int)unitType);
            string returnString = null;
            // Unit type 0 skips conversion and prints the raw value with no unit text and no
            // rounding.
            if (unitType == 0)
            {
                returnString = profile.Value.ToString();
            }
            else
            {
                unitConverter.SetSIVal(profile.Value);
                // Rounded to 2 d.p., so 12.3456 in the chosen display unit prints as 12.35
                // followed by the unit text.
                returnString = string.Format("{0} {1}",
                    Math.Round(unitConverter.GetDisplayVal(), 2),
                    unitConverter.GetUnitString());
                unitConverter = null;
            }

            return returnString;
        }

        /// <summary>
        /// Returns summary string for profile data, using a controller port to check
        /// for overrides
        /// </summary>
        /// <param name="profile">Profile data to summarise</param>
        /// <param name="controllerPort">Controller port to check</param>
        /// <returns>Summary string</returns>
        internal static string SummariseProfileDataWithController(SystemComponent comp,
            ProfileData profile, int controllerPort, UnitType unitType)
        {
            if (comp == null) { throw new ArgumentNullException("comp"); }
            if (profile == null) { throw new ArgumentNullException("profile"); }

            // A control arc on this port overrides the profile, so the profile value is not
            // reported at all.
            if (comp.GetControlArcCount(controllerPort) > 0)
            {
                return RM.GetString("Component_ControllerControlled");
            }

            return SummariseProfileData(profile, unitType);
        }

        /// <summary>
        /// Returns summary string for profile data, using a controller port to check
        /// for overrides
        /// </summary>
        /// <param name="comp">Plant component to check for arcs</param>
        /// <param name="profile">Profile data to summarise</param>
        /// <param name="controllerPort">Controller port to check</param>
        /// <returns>Summary string</returns>
        internal static string SummariseProfileDataWithController(PlantComponent comp,
            ProfileData profile, int controllerPort, UnitType unitType)
        {
            if (comp == null) { throw new ArgumentNullException("comp"); }
            if (profile == null) { throw new ArgumentNullException("profile"); }

            // Same rule as the air-side overload: a control arc on the port wins over the profile
            // value.
            if (comp.GetControlArcCount(controllerPort) > 0)
            {
                return RM.GetString("Component_ControllerControlled");
            }

            return SummariseProfileData(profile, unitType);
        }

        /// <summary>
        /// Returns summary string for a sized variable
        /// (Value or Sized)
        /// </summary>
        /// <param name="variable">Sized variable to summarise</param>
        /// <param name="unitType">Units to display the variable in</param>
        /// <param name="notDuty">True if using this function for anything that is not duty</param>
        /// <returns>Summary string</returns>
        internal static string SummariseSizedVariable(SizedVariable variable, UnitType unitType, bool notDuty = false)
        {
            if (variable == null) { throw new ArgumentNullException("variable"); }

            switch (variable.Type)
            {
                case tpdSizedVariable.tpdSizedVariableNone:
                    return RM.GetString("Component_Unlimited");
                case tpdSizedVariable.tpdSizedVariableValue:
                    return SummariseSizedVariableWithModifers(variable, unitType, false, notDuty);
                case tpdSizedVariable.tpdSizedVariableSize:
                // A variable that is still to be sized and one whose sizing is done both read as
                // "Sized".
                case tpdSizedVariable.tpdSizedVariableSizeDone:
                    return SummariseSizedVariableWithModifers(variable, unitType, true, notDuty);
                // Any tpdSizedVariable value not listed above stops the report rather than
                // printing a guess.
                default:
                    // Unexpected enum
                    throw new Exception("Unexpected enum");
            }
        }

        /// <summary>
        /// Returns summary string for sized variable, with modifiers
        /// </summary>
        /// <param name="variable">Sized variable to summarise</param>
        /// <param name="unitType">Unit type to display the variable in</param>
        /// <param name="isSized">Is the variable sized</param>
        /// <param name="notDuty">True if using this function for anything that is not duty</param>
        /// <returns>Summary string</returns>
        private static string SummariseSizedVariableWithModifers(SizedVariable variable, UnitType unitType, bool isSized, bool notDuty)
        {
            // The prefix tells the reader whether the number was entered directly or came from
            // sizing; both sizing states share the "Sized" text.
            string summaryString = (isSized) ? RM.GetString("Component_Sized") : RM.GetString("Component_Value");

            // Any modifier makes the value vary, so the label keeps its "Sized" or "Value" prefix
            // but no single number is shown.
            if (variable.GetModifierCount() > 0)
            {
                return summaryString + " - " + RM.GetString("Component_UsingAModifier");
            }

            TasUnit unitConverter = new TasUnit();
            unitConverter.Init(0, (int)unitType);
            if (notDuty)
            {
                unitConverter.SetSIVal(variable.Value);
            }
            else
            {
                // The divide by 1000 happens before SetSIVal, so the converter sees the scaled
                // number as its SI value.
                unitConverter.SetSIVal(variable.Value / 1000);
            }
            return string.Format("{0} - {1} {2}", summaryString, Math.Round(unitConverter.GetDisplayVal(), 2),
                unitConverter.GetUnitString());
        }

        /// <summary>
        /// Returns the summary string for a schedule
        /// </summary>
        /// <param name="schedule">Schedule</param>
        /// <returns>Summary string</returns>
        internal static string SummariseSchedule(PlantSchedule schedule)
        {
            // With no schedule set, the component is reported as always on.
            if (schedule != null)
            {
                return schedule.Name;
            }
            return RM.GetString("Component_AlwaysOn");
        }

        /// <summary>
        /// Returns the summary string for a plant group
        /// </summary>
        /// <param name="plantGroup">Plant group</param>
        /// <returns>Summary string</returns>
        internal static string SummarisePlantGroup(PlantGroup plantGroup)
        {
            // With no plant group set, "None" is shown.
            if (plantGroup != null)
            {
                return plantGroup.Name;
            }
            return RM.GetString("Component_None");
        }

        /// <summary>
        /// Summarises an annual result for an airside component.
        /// </summary>
        /// <param name="comp">Comp to summarise results from</param>
        /// <param name="resultType">Result type (eg. tpdResultsTypeHeat)</param>
        /// <param name="turnIntoKWH">True if the results should be converted into kWh</param>
        /// <param name="unitType">Unit type</param>
        /// <returns>Result string</returns>
        internal static string SummariseAnnualResult(SystemComponent comp, SystemsResultType resultType, bool turnIntoKWH, UnitType unitType)
        {
            try
            {
                // Annual period with a sum combiner gives one total for the year, read from
                // element 0 of the array.
                double[] results = comp.GetResultsData(resultType, tpdResultsPeriod.tpdResultsPeriodAnnual, tpdCombinerType.tpdCombinerTypeSum);
                return ConvertToAnnualResultString(turnIntoKWH, unitType, results);
            }
            catch (Exception)
            {
                return RM.GetString("Component_NoSimulationData");
            }
        }

        /// <summary>
        /// Summarises an annual result for a plant component
        /// </summary>
        /// <param name="comp">Comp to summarise results from</param>
        /// <param name="resultType">Results type (eg. tpdResultsTypeHeat)</param>
        /// <param name="turnIntoKWH">True if the results should be converted into kWh</param>
        /// <param name="unitType">Unit type</param>
        /// <returns>Result string</returns>
        internal static string SummariseAnnualResult(PlantComponent comp, Enums.SystemsResultType resultType, bool turnIntoKWH, UnitType unitType)
        {
            try
            {
                double[] results = comp.GetResultsData(resultType, tpdResultsPeriod.tpdResultsPeriodAnnual, tpdCombinerType.tpdCombinerTypeSum);
                return ConvertToAnnualResultString(turnIntoKWH, unitType, results);
            }
            catch (Exception)
            {
                return RM.GetString("Component_NoSimulationData");
            }
        }

        /// <summary>
        /// Summarises an annual result for a multi-chiller component
        /// </summary>
        /// <param name="comp">Comp to summarise results from</param>
        /// <param name="resultType">Results type (eg. tpdResultsTypeHeat)</param>
        /// <param name="turnIntoKWH">True if the results should be converted into kWh</param>
        /// <param name="unitType">Unit type</param>
        /// <returns>Result string</returns>
        internal static string SummariseAnnualResult(MultiChiller comp, Enums.SystemsResultType resultType,
            bool turnIntoKWH, UnitType unitType, int chillerNo)
        {
            try
            {
                // The chiller number selects which chiller's results are read.
                double[] results = comp.GetResultsDataMultiChiller(resultType,
                    tpdResultsPeriod.tpdResultsPeriodAnnual, tpdCombinerType.tpdCombinerTypeSum, chillerNo);
                return ConvertToAnnualResultString(turnIntoKWH, unitType, results);
            }
            catch (Exception)
            {
                return RM.GetString("Component_NoSimulationData");
            }
        }
        /// <summary>
        /// Summarises an annual result for a multi-boiler component
        /// </summary>
        /// <param name="comp">Comp to summarise results from</param>
        /// <param name="resultType">Results type (eg. tpdResultsTypeHeat)</param>
        /// <param name="turnIntoKWH">True if the results should be converted into kWh</param>
        /// <param name="unitType">Unit type</param>
        /// <returns>Result string</returns>
        internal static string SummariseAnnualResult(MultiBoiler comp, Enums.SystemsResultType resultType,
            bool turnIntoKWH, UnitType unitType, int chillerNo)
        {
            try
            {
                // The chiller number is passed through to select one boiler within the
                // multi-boiler.
                double[] results = comp.GetResultsDataMultiBoiler(resultType,
                    tpdResultsPeriod.tpdResultsPeriodAnnual, tpdCombinerType.tpdCombinerTypeSum, chillerNo);
                return ConvertToAnnualResultString(turnIntoKWH, unitType, results);
            }
            catch (Exception)
            {
                return RM.GetString("Component_NoSimulationData");
            }
        }

        /// <summary>
        /// Converts results from a result data array into a string for display
        /// in a report
        /// </summary>
        /// <param name="turnIntoKWH">True if the results should be converted into kWh</param>
        /// <param name="unitType">Unit type</param>
        /// <param name="results">Result data array</param>
        /// <returns>Result string</returns>
        private static string ConvertToAnnualResultString(bool turnIntoKWH, UnitType unitType, double[] results)
        {
            // A null array means no results; an empty array is not checked here and would fail on
            // element 0.
            if (results == null)
            {
                return RM.GetString("Component_NoSimulationData");
            }
            TasUnit unitConverter = new TasUnit();
            unitConverter.Init(0, (int)unitType);
            if (turnIntoKWH)
            {
                // Dividing by 1000 before conversion, so an annual total of 5000 becomes 5.
                unitConverter.SetSIVal((results[0] / 1000));
            }
            else
            {
                unitConverter.SetSIVal(results[0]);
            }
            return string.Format("{0} {1}", Math.Round(unitConverter.GetDisplayVal(), 2),
                unitConverter.GetUnitString());
        }

        /// <summary>
        /// Summarises a sized flow variable which holds a flow
        /// </summary>
        /// <param name="profileData">Variable to summarise</param>
        /// <param name="tuType">Unit type to display</param>
        /// <returns>Summary string</returns>
        internal static string SummariseFlowRate(SizedFlowVariable profileData, UnitType tuType)
        {
            return ConvertDoubleForReport(profileData.Value, tuType);
        }

        /// <summary>
        /// Converts a double into a string for reporting, rounding
        /// to 2 d.p.
        /// </summary>
        /// <param name="val">Val to convert</param>
        /// <param name="tuType">Unit type to display</param>
        /// <returns>Val, with units, rounded to 2 d.p. (converted to a string)</returns>
        internal static string ConvertDoubleForReport(double val, UnitType tuType)
        {
            TasUnit unitConverter = new TasUnit();
            // Unlike the other helpers, the value is passed through Init rather than SetSIVal.
            unitConverter.Init(val, (int)tuType);
            // The trailing space is trimmed so a unit type with an empty unit string prints only
            // the number.
            return string.Format("{0} {1}", Math.Round(unitConverter.GetDisplayVal(), 2),
                unitConverter.GetUnitString()).TrimEnd(new char[] { ' ' });
        }

        /// <summary>
        /// Converts a double into a string for reporting, rounding to 2 d.p.
        /// If the double is 0, returns string "None"
        /// </summary>
        /// <param name="val">Val to convert</param>
        /// <param name="tuType">Unit type to display</param>
        /// <returns>Val, with units, rounded to 2 d.p. (converted to a string) or "None"</returns>
        internal static string ConvertDoubleForReportWith0ReturningStringNone(double val, UnitType tuType)
        {
            // Exact comparison with zero: only a value of exactly 0 prints as "None", tiny
            // non-zero values still print as numbers.
            if (val == 0)
            {
                return RM.GetString("Component_None");
            }
            return ConvertDoubleForReport(val, tuType);
        }

        /// <summary>
        /// Returns a string of Yes or No depending on what bool was entered
        /// Yes = True, No = False
        /// </summary>
        /// <param name="isYes">Is the answer Yes?</param>
        /// <returns>Yes or No, as a string</returns>
        internal static string ReportStringYesNo(bool isYes)
        {
            if (isYes)
            {
                return RM.GetString("Component_Yes");
            }
            return RM.GetString("Component_No");
        }

        /// <summary>
        /// Get the string for outputting the design pressure drop. If pressure = 0 then shows
        /// the capacity instead
        /// </summary>
        /// <param name="pressure">Pressure drop</param>
        /// <param name="capacity">Design capacity</param>
        /// <param name="displayedLoopString">Loop direction string</param>
        /// <returns>KeyValuePair - Key = Name of data to display (eg. Design pressure drop, or Design capacity)
        /// and a loop direction string, Value = Value as a string</returns>
        internal static KeyValuePair<string, string> SummariseDesignPressureDrop(double pressure, double capacity, string displayedLoopString = "")
        {
            String key = null;
            String value = null;
            // A zero pressure drop means the capacity is shown in its place, with a capacity label
            // instead of a pressure label.
            if (pressure == 0)
            {
                key = key = RM.FmtStr("Component_CapacityLoop", displayedLoopString);
                value = ConvertDoubleForReport(capacity, UnitType.typeFlowCapacityLarge);
            }
            else
            {
                key = RM.FmtStr("Component_DesignPressureDropLoop", displayedLoopString);
                value = ConvertDoubleForReport(pressure, UnitType.typePressureLarge);
            }
            // The trailing space is trimmed from the key so an empty loop string leaves a clean
            // label.
            return new KeyValuePair<string, string>(key.TrimEnd(new char[] { ' ' }), value);
        }

        /// <summary>
        /// Returns a string of the fuel source, or "None" if no fuel source
        /// </summary>
        /// <param name="fuel">Fuel source</param>
        /// <returns>Name of fuel source or "None"</returns>
        internal static string SummariseFuelSource(FuelSource fuel)
        {
            // With no fuel source set, "None" is shown.
            if (fuel != null)
            {
                return fuel.Name;
            }
            return RM.GetString("Component_None");
        }

        /// <summary>
        /// Converts the heat/cool ratio for a heat pump into
        /// a string for the report
        /// </summary>
        /// <param name="ratio">Ratio</param>
        /// <returns>Value as a string</returns>
        internal static string SummariseHPHeatCoolDutyRatio(double ratio)
        {
            // Exact sentinel values are checked first: -2000 and -1000 mark special modes, and 0
            // means cooling only; any other value is shown as a dimensionless ratio.
            if (ratio == -2000)
            {
                return RM.GetString("Component_None");
            }
            else if (ratio == -1000)
            {
                return RM.GetString("Component_HeatingOnly");
            }
            else if (ratio == 0)
            {
                return RM.GetString("Component_CoolingOnly");
            }
            else
            {
                return ConvertDoubleForReport(ratio, UnitType.typeDimensionless);
            }
        }

        /// <summary>
        /// Get all of the airside components in the energy centre
        /// </summary>
        /// <param name="ec">Energy centre</param>
        /// <returns>All airside components (including components in zones and in component groups etc)</returns>
        internal static List<SystemComponent> GetAllAirsideComponents(EnergyCentre ec)
        {
            List<SystemComponent> results = new List<SystemComponent>();
            // All collections in this model are 1-based, so loops run from 1 up to and including
            // the count.
            for (int i = 1; i <= ec.GetPlantRoomCount(); ++i)
            {
                for (int j = 1; j <= ec.GetPlantRoom(i).GetSystemCount(); ++j)
                {
                    AirSideSystem sys = ec.GetPlantRoom(i).GetSystem(j);
                    for (int k = 1; k <= sys.GetComponentCount(); ++k)
                    {
                        SystemComponent comp = sys.GetComponent(k);
                        // Component groups are opened one level deep; groups nested inside groups
                        // are added as they are, not opened.
                        if (comp.Type == SystemsComponentType.ComponentGroup) // Component group
                        {
                            ComponentGroup compGroup = comp as ComponentGroup; // Cast it as a component group
                            for (int l = 1; l <= compGroup.GetComponentCount(); ++l)
                            {
                                SystemComponent compInGroup = compGroup.GetComponent(l);
                                // Zones inside a group have their zone components added before the
                                // zone itself.
                                if (compInGroup.Type == SystemsComponentType.Zone) // Zone
                                {
                                    SystemZone zone = compInGroup as SystemZone; // Cast as a zone
                                    for (int m = 1; m <= zone.GetZoneComponentCount(); ++m)
                                    {
                                        results.Add(zone.GetZoneComponent(m)); // Add the zone component to the results
                                    }
                                }
                                // Every component in a group is added, zones included, after any
                                // zone components they hold; the group itself is never added.
                                results.Add(compInGroup);
                            }
                        }
                        else if (comp.Type == SystemsComponentType.Zone) // Zone
                        {
                            // For a zone at system level, its zone components come first and then
                            // the zone itself.
                            SystemZone zone = comp as SystemZone; // Cast as a zone
                            for (int l = 1; l <= zone.GetZoneComponentCount(); ++l)
                            {
                                SystemComponent zoneComp = zone.GetZoneComponent(l); // Add the zone component to the results
                                results.Add(zoneComp);
                            }
                            results.Add(comp);
                        }
                        else
                        {
                            results.Add(comp);
                        }
                    }
                }
            }
            return results;
        }

        /// <summary>
        /// Get all of the plantside components in the energy centre
        /// </summary>
        /// <param name="ec">Energy centre</param>
        /// <returns>All plantside components in the plant rooms</returns>
        internal static List<PlantComponent> GetAllPlantsideComponents(EnergyCentre ec)
        {
            List<PlantComponent> results = new List<PlantComponent>();
            for (int i = 1; i <= ec.GetPlantRoomCount(); ++i)
            {
                // Only components directly in each plant room are listed; plant component groups
                // are not opened here.
                for (int j = 1; j <= ec.GetPlantRoom(i).GetComponentCount(); ++j)
                {
                    PlantComponent comp = ec.GetPlantRoom(i).GetComponent(j);
                    results.Add(comp);
                }
            }
            return results;
        }

        /// <summary>
        /// Finds the class of SystemComponent
        /// </summary>
        /// <param name="component">SystemComponent to convert</param>
        /// <returns>SystemComponent in specialised class</returns>
        public static ITPDComponentForReports FindComponentType(SystemComponent component)
        {
            // The order of the type checks matters wherever one type derives from another, because
            // the first match wins.
            if (component == null) { throw new ArgumentNullException("component"); }

            if (component is HeatingCoil)
            {
                return new HeatingCoilReport(component as HeatingCoil);
            }
            if (component is CoolingCoil)
            {
                return new CoolingCoilReport(component as CoolingCoil);
            }
            if (component is DXCoil)
            {
                return new DXCoilReport(component as DXCoil);
            }
            if (component is Damper)
            {
                return new DamperReport(component as Damper);
            }
            if (component is DesiccantWheel)
            {
                return new DesiccantWheelReport(component as DesiccantWheel);
            }
            if (component is Exchanger)
            {
                return new ExchangerReport(component as Exchanger);
            }
            if (component is Fan)
            {
                return new FanReport(component as Fan);
            }
            if (component is LoadComponent)
            {
                return new LoadComponentReport(component as LoadComponent);
            }
            if (component is Optimiser)
            {
                return new OptimiserReport(component as Optimiser);
            }
            if (component is SprayHumidifier)
            {
                return new SprayHumidifierReport(component as SprayHumidifier);
            }
            if (component is SteamHumidifier)
            {
                return new SteamHumidifierReport(component as SteamHumidifier);
            }
            if (component is SystemZone)
            {
                return new SystemZoneReport(component as SystemZone);
            }
            if (component is Radiator)
            {
                return new RadiatorReport(component as Radiator);
            }
            if (component is FanCoilUnit)
            {
                return new FanCoilUnitReport(component as FanCoilUnit);
            }
            if (component is DXCoilUnit)
            {
                return new DXCoilUnitReport(component as DXCoilUnit);
            }
            if (component is ChilledBeam)
            {
                return new ChilledBeamReport(component as ChilledBeam);
            }
            // Groups and junctions have no summary; the null return lets callers skip them.
            if (component is ComponentGroup || component is Junction)
            {
                return null; // Will never use a summary for these components
            }
            else
            {
                // A component kind with no branch above fails loudly so a new kind is not left out
                // of reports unnoticed.
                throw new NotImplementedException("The type of component has not been accounted for in the FindComponentType method");
            }
        }

        /// <summary>
        /// Finds the class of PlantComponent
        /// </summary>
        /// <param name="component">PlantComponent to convert</param>
        /// <returns>PlantComponent in specialised class</returns>
        public static ITPDComponentForReports FindComponentType(PlantComponent component)
        {
            if (component == null) { throw new ArgumentNullException("component"); }

            // The first matching type check wins, so a subclass must be tested before any base
            // type it derives from.
            if (component is HeatExchanger)
            {
                return new HeatExchangerReport(component as HeatExchanger);
            }
            if (component is Pump)
            {
                return new PumpReport(component as Pump);
            }
            if (component is Tank)
            {
                return new TankReport(component as Tank);
            }
            if (component is Valve)
            {
                return new ValveReport(component as Valve);
            }
            if (component is PipeLossComponent)
            {
                return new PipeLossComponentReport(component as PipeLossComponent);
            }
            if (component is Chiller)
            {
                return new ChillerReport(component as Chiller);
            }
            if (component is WaterSourceChiller)
            {
                return new WaterSourceChillerReport(component as WaterSourceChiller);
            }
            if (component is AbsorptionChiller)
            {
                return new AbsorptionChillerReport(component as AbsorptionChiller);
            }
            if (component is IceStorageChiller)
            {
                return new IceStorageChillerReport(component as IceStorageChiller);
            }
            if (component is AirSourceHeatPump)
            {
                return new AirSourceHeatPumpReport(component as AirSourceHeatPump);
            }
            if (component is WaterToWaterHeatPump)
            {
                return new WaterToWaterHeatPumpReport(component as WaterToWaterHeatPump);
            }
            // Air-source and water-to-water heat pumps are tested above, so they get their own
            // report before this general heat-pump check.
            if (component is HeatPump)
            {
                return new HeatPumpReport(component as HeatPump);
            }
            if (component is CoolingTower)
            {
                return new CoolingTowerReport(component as CoolingTower);
            }
            if (component is HorizontalGHE)
            {
                return new HorizontalGHEReport(component as HorizontalGHE);
            }
            if (component is SurfaceWaterExchanger)
            {
                return new SurfaceWaterExchangerReport(component as SurfaceWaterExchanger);
            }
            if (component is SlinkyCoil)
            {
                return new SlinkyCoilReport(component as SlinkyCoil);
            }
            if (component is VerticalBorehole)
            {
                return new VerticalBoreholeReport(component as VerticalBorehole);
            }
            if (component is DryCooler)
            {
                return new DryCoolerReport(component as DryCooler);
            }
            if (component is Boiler)
            {
                return new BoilerReport(component as Boiler);
            }
            if (component is CHP)
            {
                return new CHPReport(component as CHP);
            }
            if (component is SolarPanel)
            {
                return new SolarPanelReport(component as SolarPanel);
            }
            if (component is PVPanel)
            {
                return new PVPanelReport(component as PVPanel);
            }
            if (component is WindTurbine)
            {
                return new WindTurbineReport(component as WindTurbine);
            }
            if (component is HeatingGroup)
            {
                return new HeatingGroupReport(component as HeatingGroup);
            }
            if (component is CoolingGroup)
            {
                return new CoolingGroupReport(component as CoolingGroup);
            }
            if (component is DHWGroup)
            {
                return new DHWGroupReport(component as DHWGroup);
            }
            if (component is RefrigerantGroup)
            {
                return new RefrigerantGroupReport(component as RefrigerantGroup);
            }
            if (component is FuelGroup)
            {
                return new FuelGroupReport(component as FuelGroup);
            }
            if (component is ElectricalGroup)
            {
                return new ElectricalGroupReport(component as ElectricalGroup);
            }
            if (component is MultiBoiler)
            {
                return new MultiBoilerReport(component as MultiBoiler);
            }
            if (component is MultiChiller)
            {
                return new MultiChillerReport(component as MultiChiller);
            }
            // Plant component groups, plant junctions and steam groups have no summary and return
            // null for the caller to skip.
            if (component is PlantComponentGroup || component is PlantJunction || component is SteamGroup)
            {
                return null;// Not specialisable
            }
            else
            {
                // A plant kind with no branch above fails loudly rather than being left out of the
                // report.
                throw new NotImplementedException("The type of component has not been accounted for in the FindComponentType method");
            }
        }
    }
}
