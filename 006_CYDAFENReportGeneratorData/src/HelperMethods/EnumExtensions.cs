/*
 * Maps enum values, both those from the imported TSD and TPD namespaces and those nested in Enums,
 * to display text, mostly by choosing one fixed key per value and returning whatever RM.GetString
 * gives for it. Each mapping is a static extension method, so callers write value.ToFullString()
 * and C# picks the overload from the enum's type; tpdExchangerPosition alone uses
 * ToDisplayedSoftwareString instead. The methods share no state, call only RM, and can be used in
 * any order. Any value a method does not list ends in a NotImplementedException naming that value,
 * so a new enum member needs its own case here before a report can show it.
 */
using System;
using TBD;
using TSD;
using TPD;

namespace CYDAFEN.ReportGenerator.Data.HelperMethods
{
    /// <summary>
    /// This class is used to store methods that deal with converting between enums
    /// in the software and associated strings represeuntations for them
    /// </summary>
    public static class EnumExtensions
    {
        /// <summary>
        /// Returns the full string representation of a tsdZoneArray enum
        /// </summary>
        public static string ToFullString(this tsdZoneArray e)
        {
            // The parameter is an enum, a value type, so it can never be null and no null check is
            // needed. Each case passes one hard-coded key to RM.GetString and returns the result
            // as it comes back. Keys are not built from member names, so renaming a member leaves
            // its key alone, and the wording often differs from the member:
            // tsdZaConditioningDryBulb, for instance, uses TSDZoneArray_DryBulbTemp.
            switch (e)
            {
                // The case order does not matter, because a switch on an enum jumps straight to
                // the matching value; new members can be added anywhere in the list.
                case tsdZoneArray.tsdZaConditioningDryBulb:
                    return RM.GetString("TSDZoneArray_DryBulbTemp");
                case tsdZoneArray.tsdZaMRT:
                    return RM.GetString("TSDZoneArray_MRT");
                case tsdZoneArray.tsdZaResultantTemp:
                    return RM.GetString("TSDZoneArray_ResultantTemp");
                case tsdZoneArray.tsdZaSensibleLoad:
                    return RM.GetString("TSDZoneArray_SensibleLoad");
                case tsdZoneArray.tsdZaHeatingLoad:
                    return RM.GetString("TSDZoneArray_HeatingLoad");
                case tsdZoneArray.tsdZaCoolingLoad:
                    return RM.GetString("TSDZoneArray_CoolingLoad");
                // Solar, lighting, infiltration and air movement members map to keys with the same
                // suffix as the member name after the tsdZa prefix.
                case tsdZoneArray.tsdZaSolarGain:
                    return RM.GetString("TSDZoneArray_SolarGain");
                case tsdZoneArray.tsdZaLightingLoad:
                    return RM.GetString("TSDZoneArray_LightingLoad");
                case tsdZoneArray.tsdZaInfVentGain:
                    return RM.GetString("TSDZoneArray_InfVentGain");
                case tsdZoneArray.tsdZaAirMovementGain:
                    return RM.GetString("TSDZoneArray_AirMovementGain");
                case tsdZoneArray.tsdZaBuildingHeatTransfer:
                    return RM.GetString("TSDZoneArray_BuildingHeatTransfer");
                case tsdZoneArray.tsdZaExternalConductionOpaque:
                    return RM.GetString("TSDZoneArray_ExternalConductionOpaque");
                case tsdZoneArray.tsdZaExternalConductionGlazing:
                    return RM.GetString("TSDZoneArray_ExternalConductionGlazing");
                // Sensible and latent gains for occupancy and equipment each have their own key,
                // so the four appear as separate series in reports rather than being combined.
                case tsdZoneArray.tsdZaOccupancySensibleGain:
                    return RM.GetString("TSDZoneArray_OccupancySensibleGain");
                case tsdZoneArray.tsdZaOccupancyLatentGain:
                    return RM.GetString("TSDZoneArray_OccupancyLatentGain");
                case tsdZoneArray.tsdZaEquipmentSensibleGain:
                    return RM.GetString("TSDZoneArray_EquipmentSensibleGain");
                case tsdZoneArray.tsdZaEquipmentLatentGain:
                    return RM.GetString("TSDZoneArray_EquipmentLatentGain");
                // The three latent load members are distinct: tsdZaLatentLoad, tsdZaLatentAddLoad
                // and tsdZaLatentRemovalLoad each point at their own key.
                case tsdZoneArray.tsdZaLatentLoad:
                    return RM.GetString("TSDZoneArray_LatentLoad");
                case tsdZoneArray.tsdZaLatentAddLoad:
                    return RM.GetString("TSDZoneArray_LatentAddLoad");
                case tsdZoneArray.tsdZaLatentRemovalLoad:
                    return RM.GetString("TSDZoneArray_LatentRemovalLoad");
                // The tsdZaConditioning members below drop the Conditioning part in their keys:
                // HumRat, RH and, for tsdZaConditioningPv, VapourPressure. Keep these keys exactly
                // as written when editing.
                case tsdZoneArray.tsdZaConditioningHumRat:
                    return RM.GetString("TSDZoneArray_HumRat");
                case tsdZoneArray.tsdZaConditioningRh:
                    return RM.GetString("TSDZoneArray_RH");
                case tsdZoneArray.tsdZaConditioningPv:
                    return RM.GetString("TSDZoneArray_VapourPressure");
                case tsdZoneArray.tsdZaRelativePressure:
                    return RM.GetString("TSDZoneArray_RelativePressure");
                case tsdZoneArray.tsdZaPollutantTotal:
                    return RM.GetString("TSDZoneArray_Pollutant");
                // tsdZaPressureInf and tsdZaPressureVent drop the Pressure part, using
                // TSDZoneArray_Inf and TSDZoneArray_Vent.
                case tsdZoneArray.tsdZaPressureInf:
                    return RM.GetString("TSDZoneArray_Inf");
                case tsdZoneArray.tsdZaPressureVent:
                    return RM.GetString("TSDZoneArray_Vent");
                // The plain flow members use ZoneApertureFlowIn and ZoneApertureFlowOut keys,
                // while the Ext members just below use the IZAMIn and IZAMOut keys, so the two
                // pairs render from different entries.
                case tsdZoneArray.tsdZaFlowIn:
                    return RM.GetString("TSDZoneArray_ZoneApertureFlowIn");
                case tsdZoneArray.tsdZaFlowOut:
                    return RM.GetString("TSDZoneArray_ZoneApertureFlowOut");
                case tsdZoneArray.tsdZaFlowInExt:
                    return RM.GetString("TSDZoneArray_IZAMIn");
                case tsdZoneArray.tsdZaFlowOutExt:
                    return RM.GetString("TSDZoneArray_IZAMOut");
                // This branch handles every tsdZoneArray member not listed above, and any integer
                // cast to the type that matches no member. The message joins text and enum by
                // concatenation, which calls the enum's ToString: a defined member shows its name
                // and an undefined value shows its number. Callers get NotImplementedException,
                // not an argument exception, so a catch for this case must name that type.
                default:
                    throw new NotImplementedException(
                        "Method does not yet account for the enum " + e);
            }
        }

        /// <summary>
        /// Returns the full string representation of a TimePeriod enum
        /// </summary>
        public static string ToFullString(this Enums.TimePeriod period)
        {
            // The thirteen named periods are checked first, one comparison each. Because each
            // returns at once, a named member is always rendered by its own key even if its
            // numeric value also falls inside one of the ranges tested below.
            if (period == Enums.TimePeriod.Annual) return RM.GetString("TimePeriod_Annual");
            if (period == Enums.TimePeriod.January) return RM.GetString("TimePeriod_January");
            if (period == Enums.TimePeriod.February) return RM.GetString("TimePeriod_February");
            if (period == Enums.TimePeriod.March) return RM.GetString("TimePeriod_March");
            if (period == Enums.TimePeriod.April) return RM.GetString("TimePeriod_April");
            if (period == Enums.TimePeriod.May) return RM.GetString("TimePeriod_May");
            if (period == Enums.TimePeriod.June) return RM.GetString("TimePeriod_June");
            if (period == Enums.TimePeriod.July) return RM.GetString("TimePeriod_July");
            if (period == Enums.TimePeriod.August) return RM.GetString("TimePeriod_August");
            if (period == Enums.TimePeriod.September) return RM.GetString("TimePeriod_September");
            if (period == Enums.TimePeriod.October) return RM.GetString("TimePeriod_October");
            if (period == Enums.TimePeriod.November) return RM.GetString("TimePeriod_November");
            if (period == Enums.TimePeriod.December) return RM.GetString("TimePeriod_December");

            // num holds the 1-based week or day index shown to the reader. It is only assigned
            // inside the two range branches, right before it is used.
            int num;
            // Underlying values 13 through 65 count as weeks. Subtracting 12 gives week numbers 1
            // to 53, so 13 becomes week 1, 40 becomes week 28, and 65 becomes week 53. The bounds
            // are inclusive on both ends.
            if ((int)period >= 13 && (int)period <= 65)
            {
                num = (int)period - 12;
                // Unlike the named periods, this passes the week key together with the week number
                // as text to RM.FmtStr and returns its result, so the number travels beside the
                // key rather than being part of it.
                return RM.FmtStr("TimePeriod_Week", num.ToString());
            }

            // Underlying values 66 through 430 count as days. Subtracting 65 gives day numbers 1
            // to 365, so 66 becomes day 1 and 430 becomes day 365. This range starts right after
            // the week range ends, so each value reaches at most one branch. A negative value, or
            // one above 430 that no named check caught, falls through to the exception below.
            if ((int)period >= 66 && (int)period <= 430)
            {
                num = (int)period - 65;
                // Same call shape as the week branch, but with the TimePeriod_Day key and the
                // offset of 65 in place of 12.
                return RM.FmtStr("TimePeriod_Day", num.ToString());
            }

            // Enum is not being handled
            throw new NotImplementedException(
                "Method does not yet account for the enum " + period);
        }

        /// <summary>
        /// Returns the full string representation of a ReportingPeriod enum
        /// </summary>
        public static string ToFullString(this Enums.ReportingPeriod period)
        {
            // Four reporting granularities, each a direct key lookup with no arithmetic. Unlike
            // TimePeriod, there is no numeric range handling, so only these four defined members
            // produce text.
            switch (period)
            {
                case Enums.ReportingPeriod.Annual:
                    return RM.GetString("ReportingPeriod_Annual");
                case Enums.ReportingPeriod.Monthly:
                    return RM.GetString("ReportingPeriod_Monthly");
                case Enums.ReportingPeriod.Weekly:
                    return RM.GetString("ReportingPeriod_Weekly");
                case Enums.ReportingPeriod.Daily:
                    return RM.GetString("ReportingPeriod_Daily");
                // The default uses string.Format, whose {0} placeholder also renders the enum
                // through ToString. For example, (Enums.ReportingPeriod)99 lands here and the
                // message ends in 99, because an undefined enum value prints as its number.
                default:
                    // Enum is not being handled
                    throw new NotImplementedException(string.Format("Method does not yet account for the enum {0}", period));
            }
        }

        /// <summary>
        /// Returns the full string representation of a AdaptiveOverheatBuildingCat enum
        /// </summary>
        public static string ToFullString(this Enums.AdaptiveOverheatBuildingCat cat)
        {
            // The three category members map to keys shortened to CatI, CatII and CatIII. Any
            // other value, including one cast from an integer, throws.
            switch (cat)
            {
                case Enums.AdaptiveOverheatBuildingCat.CategoryI:
                    return RM.GetString("AdaptiveOverheatBuildingCat_CatI");
                case Enums.AdaptiveOverheatBuildingCat.CategoryII:
                    return RM.GetString("AdaptiveOverheatBuildingCat_CatII");
                case Enums.AdaptiveOverheatBuildingCat.CategoryIII:
                    return RM.GetString("AdaptiveOverheatBuildingCat_CatIII");
                default:
                    // Enum is not being handled
                    throw new NotImplementedException(string.Format("Method does not yet account for the enum {0}", cat));
            }
        }

        /// <summary>
        /// Returns the full string representation of a AdaptOverheatType enum
        /// </summary>
        public static string ToFullString(this Enums.AdaptOverheatType type)
        {
            // Each of the four overheating types reuses its member name as the key suffix after
            // AdaptOverheatType_, so TM52 maps to AdaptOverheatType_TM52.
            switch (type)
            {
                case Enums.AdaptOverheatType.TM52:
                    return RM.GetString("AdaptOverheatType_TM52");
                case Enums.AdaptOverheatType.TM59:
                    return RM.GetString("AdaptOverheatType_TM59");
                case Enums.AdaptOverheatType.BB101:
                    return RM.GetString("AdaptOverheatType_BB101");
                case Enums.AdaptOverheatType.PSBP:
                    return RM.GetString("AdaptOverheatType_PSBP");
                default:
                    // Enum is not being handled
                    throw new NotImplementedException(string.Format("Method does not yet account for the enum {0}", type));
            }
        }

        /// <summary>
        /// Returns the full string representation of a TM59RoomUse enum
        /// </summary>
        public static string ToFullString(this Enums.TM59RoomUse roomUse)
        {
            // These keys use a shorter TM59_ prefix instead of the enum type name, and
            // LivingRoomOrKitchen maps to the abbreviated TM59_LROrKitchen.
            switch (roomUse)
            {
                case Enums.TM59RoomUse.Bedroom:
                    return RM.GetString("TM59_Bedroom");
                case Enums.TM59RoomUse.LivingRoomOrKitchen:
                    return RM.GetString("TM59_LROrKitchen");
                case Enums.TM59RoomUse.HomeOffice:
                    return RM.GetString("TM59_HomeOffice");
                case Enums.TM59RoomUse.Other:
                    return RM.GetString("TM59_Other");
                default:
                    // Enum is not being handled
                    throw new NotImplementedException(string.Format("Method does not yet account for the enum {0}", roomUse));
            }
        }

        /// <summary>
        /// Returns the full string representatino of a SystemsResultType enum
        /// </summary>
        public static string ToFullString(this Enums.SystemsResultType type)
        {
            // This is the largest mapping in the file. Most members map one-to-one to a
            // SystemsResultType_ key with the same suffix as the member name. The members ending
            // in 2 are the exception: they have no key of their own and are built from their base
            // member's key.
            switch (type)
            {
                case Enums.SystemsResultType.SensibleHeatingLoad:
                    return RM.GetString("SystemsResultType_SensibleHeatingLoad");
                case Enums.SystemsResultType.SensibleCoolingLoad:
                    return RM.GetString("SystemsResultType_SensibleCoolingLoad");
                case Enums.SystemsResultType.LatentCoolingLoad:
                    return RM.GetString("SystemsResultType_LatentCoolingLoad");
                case Enums.SystemsResultType.ElectricalLoad:
                    return RM.GetString("SystemsResultType_ElectricalLoad");
                case Enums.SystemsResultType.LightingLoad:
                    return RM.GetString("SystemsResultType_LightingLoad");
                case Enums.SystemsResultType.EquipmentLoad:
                    return RM.GetString("SystemsResultType_EquipmentLoad");
                // Consumption is a separate key from TotalConsumption and PrimaryConsumption
                // further down, so all three can appear side by side.
                case Enums.SystemsResultType.Consumption:
                    return RM.GetString("SystemsResultType_Consumption");
                case Enums.SystemsResultType.HeatingDemand:
                    return RM.GetString("SystemsResultType_HeatingDemand");
                case Enums.SystemsResultType.FlowRate:
                    return RM.GetString("SystemsResultType_FlowRate");
                case Enums.SystemsResultType.Pressure:
                    return RM.GetString("SystemsResultType_Pressure");
                case Enums.SystemsResultType.Temperature:
                    return RM.GetString("SystemsResultType_Temperature");
                // The demand members from here to ElectricalDemand each have their own key.
                // HeatingDemand sits above among the loads, but it follows the same pattern.
                case Enums.SystemsResultType.CoolingDemand:
                    return RM.GetString("SystemsResultType_CoolingDemand");
                case Enums.SystemsResultType.DHWDemand:
                    return RM.GetString("SystemsResultType_DHWDemand");
                case Enums.SystemsResultType.RefrigerantDemand:
                    return RM.GetString("SystemsResultType_RefrigerantDemand");
                case Enums.SystemsResultType.SteamDemand:
                    return RM.GetString("SystemsResultType_SteamDemand");
                case Enums.SystemsResultType.FuelDemand:
                    return RM.GetString("SystemsResultType_FuelDemand");
                case Enums.SystemsResultType.ElectricalDemand:
                    return RM.GetString("SystemsResultType_ElectricalDemand");
                case Enums.SystemsResultType.HumidityRatio:
                    return RM.GetString("SystemsResultType_HumidityRatio");
                case Enums.SystemsResultType.RelativeHumidity:
                    return RM.GetString("SystemsResultType_RelativeHumidity");
                case Enums.SystemsResultType.Enthalpy:
                    return RM.GetString("SystemsResultType_Enthalpy");
                case Enums.SystemsResultType.Wetbulb:
                    return RM.GetString("SystemsResultType_Wetbulb");
                case Enums.SystemsResultType.Pollutant:
                    return RM.GetString("SystemsResultType_Pollutant");
                case Enums.SystemsResultType.Condensation:
                    return RM.GetString("SystemsResultType_Condensation");
                case Enums.SystemsResultType.Load:
                    return RM.GetString("SystemsResultType_Load");
                case Enums.SystemsResultType.WaterUse:
                    return RM.GetString("SystemsResultType_WaterUse");
                // CoolingLoad has its own key, separate from SensibleCoolingLoad and
                // LatentCoolingLoad near the top of the switch, so the three stay distinct.
                case Enums.SystemsResultType.CoolingLoad:
                    return RM.GetString("SystemsResultType_CoolingLoad");
                case Enums.SystemsResultType.ZoneTemperature:
                    return RM.GetString("SystemsResultType_ZoneTemperature");
                case Enums.SystemsResultType.EquipmentGain:
                    return RM.GetString("SystemsResultType_EquipmentGain");
                case Enums.SystemsResultType.LightingGain:
                    return RM.GetString("SystemsResultType_LightingGain");
                // FlowRate2 reuses the FlowRate key and appends a literal space and the digit 2.
                // If RM.GetString returns the text X for SystemsResultType_FlowRate, this case
                // returns "X 2". The suffix is added here rather than looked up, so it is the same
                // whatever text the key yields.
                case Enums.SystemsResultType.FlowRate2:
                    return RM.GetString("SystemsResultType_FlowRate") + " 2";
                // Pressure2 through Pollutant2 follow the same pattern as FlowRate2: base key plus
                // " 2". Another numbered variant would need the same treatment to match the others
                // in reports.
                case Enums.SystemsResultType.Pressure2:
                    return RM.GetString("SystemsResultType_Pressure") + " 2";
                case Enums.SystemsResultType.Temperature2:
                    return RM.GetString("SystemsResultType_Temperature") + " 2";
                case Enums.SystemsResultType.HumidityRatio2:
                    return RM.GetString("SystemsResultType_HumidityRatio") + " 2";
                case Enums.SystemsResultType.RelativeHumidity2:
                    return RM.GetString("SystemsResultType_RelativeHumidity") + " 2";
                case Enums.SystemsResultType.Enthalpy2:
                    return RM.GetString("SystemsResultType_Enthalpy") + " 2";
                case Enums.SystemsResultType.Wetbulb2:
                    return RM.GetString("SystemsResultType_Wetbulb") + " 2";
                case Enums.SystemsResultType.Pollutant2:
                    return RM.GetString("SystemsResultType_Pollutant") + " 2";
                // From here to the end, every member again has its own SystemsResultType_ key
                // named after the member.
                case Enums.SystemsResultType.TotalConsumption:
                    return RM.GetString("SystemsResultType_TotalConsumption");
                case Enums.SystemsResultType.PrimaryConsumption:
                    return RM.GetString("SystemsResultType_PrimaryConsumption");
                case Enums.SystemsResultType.AncillaryLoad:
                    return RM.GetString("SystemsResultType_AncillaryLoad");
                case Enums.SystemsResultType.GeneratedElectricity:
                    return RM.GetString("SystemsResultType_GeneratedElectricity");
                case Enums.SystemsResultType.WindSpeed:
                    return RM.GetString("SystemsResultType_WindSpeed");
                case Enums.SystemsResultType.Generated:
                    return RM.GetString("SystemsResultType_Generated");
                // The three ground and water source temperatures, for trench bottom, pond and
                // borehole, are separate keys from the general Temperature and TankTemp entries.
                case Enums.SystemsResultType.TrenchBottomTemp:
                    return RM.GetString("SystemsResultType_TrenchBottomTemp");
                case Enums.SystemsResultType.PondTemp:
                    return RM.GetString("SystemsResultType_PondTemp");
                case Enums.SystemsResultType.BoreholeTemp:
                    return RM.GetString("SystemsResultType_BoreholeTemp");
                case Enums.SystemsResultType.AirFlowRate:
                    return RM.GetString("SystemsResultType_AirFlowRate");
                case Enums.SystemsResultType.HeatRejected:
                    return RM.GetString("SystemsResultType_HeatRejected");
                case Enums.SystemsResultType.FanLoad:
                    return RM.GetString("SystemsResultType_FanLoad");
                case Enums.SystemsResultType.CoolingOutput:
                    return RM.GetString("SystemsResultType_CoolingOutput");
                case Enums.SystemsResultType.HeatLoss:
                    return RM.GetString("SystemsResultType_HeatLoss");
                case Enums.SystemsResultType.TankTemp:
                    return RM.GetString("SystemsResultType_TankTemp");
                case Enums.SystemsResultType.StorageLoss:
                    return RM.GetString("SystemsResultType_StorageLoss");
                case Enums.SystemsResultType.CompressorLoad:
                    return RM.GetString("SystemsResultType_CompressorLoad");
                case Enums.SystemsResultType.WaterCooling:
                    return RM.GetString("SystemsResultType_WaterCooling");
                case Enums.SystemsResultType.IceReserve:
                    return RM.GetString("SystemsResultType_IceReserve");
                // Reached by any SystemsResultType value without a case above. The message names
                // the value, so the member to add can be read straight from the exception text.
                default:
                    // Enum is not being handled
                    throw new NotImplementedException(string.Format("Method does not yet account for the enum {0}", type));
            }
        }

        /// <summary>
        /// Returns the full string representation of a SystemsComponentType enum
        /// </summary>
        public static string ToFullString(this Enums.SystemsComponentType type)
        {
            // Most cases build the key as SystemsComponentType_ plus the member name. Cases are
            // grouped by component family, but that grouping has no effect on matching, since the
            // switch selects by value.
            switch (type)
            {
                case Enums.SystemsComponentType.HeatingCoil:
                    return RM.GetString("SystemsComponentType_HeatingCoil");
                case Enums.SystemsComponentType.CoolingCoil:
                    return RM.GetString("SystemsComponentType_CoolingCoil");
                // DXCoil and DXCoilUnit, further down, are different members with different keys,
                // so each appears with its own text.
                case Enums.SystemsComponentType.DXCoil:
                    return RM.GetString("SystemsComponentType_DXCoil");
                case Enums.SystemsComponentType.Junction:
                    return RM.GetString("SystemsComponentType_Junction");
                case Enums.SystemsComponentType.Zone:
                    return RM.GetString("SystemsComponentType_Zone");
                case Enums.SystemsComponentType.Fan:
                    return RM.GetString("SystemsComponentType_Fan");
                case Enums.SystemsComponentType.Damper:
                    return RM.GetString("SystemsComponentType_Damper");
                case Enums.SystemsComponentType.AirSideEconomiser:
                    return RM.GetString("SystemsComponentType_AirSideEconomiser");
                case Enums.SystemsComponentType.FreshAirMixingBox:
                    return RM.GetString("SystemsComponentType_FreshAirMixingBox");
                case Enums.SystemsComponentType.AirSideExchanger:
                    return RM.GetString("SystemsComponentType_AirSideExchanger");
                case Enums.SystemsComponentType.DesiccantWheel:
                    return RM.GetString("SystemsComponentType_DesiccantWheel");
                case Enums.SystemsComponentType.SteamHumidifier:
                    return RM.GetString("SystemsComponentType_SteamHumidifier");
                case Enums.SystemsComponentType.SprayHumidifier:
                    return RM.GetString("SystemsComponentType_SprayHumidifier");
                case Enums.SystemsComponentType.LoadComponent:
                    return RM.GetString("SystemsComponentType_LoadComponent");
                case Enums.SystemsComponentType.DirectEvaporativeCooler:
                    return RM.GetString("SystemsComponentType_DirectEvaporativeCooler");
                case Enums.SystemsComponentType.PlantHeatExchanger:
                    return RM.GetString("SystemsComponentType_PlantHeatExchanger");
                case Enums.SystemsComponentType.Pump:
                    return RM.GetString("SystemsComponentType_Pump");
                case Enums.SystemsComponentType.Tank:
                    return RM.GetString("SystemsComponentType_Tank");
                case Enums.SystemsComponentType.Valve:
                    return RM.GetString("SystemsComponentType_Valve");
                case Enums.SystemsComponentType.PipeLossComponent:
                    return RM.GetString("SystemsComponentType_PipeLossComponent");
                // The nine chiller members from AirSourceChiller to WaterSourceIceStorageChiller
                // each map to their own key. None falls back to a shared chiller label.
                case Enums.SystemsComponentType.AirSourceChiller:
                    return RM.GetString("SystemsComponentType_AirSourceChiller");
                case Enums.SystemsComponentType.WaterSourceChiller:
                    return RM.GetString("SystemsComponentType_WaterSourceChiller");
                case Enums.SystemsComponentType.MultiChiller:
                    return RM.GetString("SystemsComponentType_MultiChiller");
                case Enums.SystemsComponentType.AbsorptionChiller:
                    return RM.GetString("SystemsComponentType_AbsorptionChiller");
                case Enums.SystemsComponentType.AirSourceDirectAbsorptionChiller:
                    return RM.GetString("SystemsComponentType_AirSourceDirectAbsorptionChiller");
                case Enums.SystemsComponentType.WaterSourceAbsorptionChiller:
                    return RM.GetString("SystemsComponentType_WaterSourceAbsorptionChiller");
                case Enums.SystemsComponentType.WaterSourceDirectAbsorptionChiller:
                    return RM.GetString("SystemsComponentType_WaterSourceDirectAbsorptionChiller");
                case Enums.SystemsComponentType.IceStorageChiller:
                    return RM.GetString("SystemsComponentType_IceStorageChiller");
                case Enums.SystemsComponentType.WaterSourceIceStorageChiller:
                    return RM.GetString("SystemsComponentType_WaterSourceIceStorageChiller");
                case Enums.SystemsComponentType.AirSourceHeatPump:
                    return RM.GetString("SystemsComponentType_AirSourceHeatPump");
                case Enums.SystemsComponentType.WaterSourceHeatPump:
                    return RM.GetString("SystemsComponentType_WaterSourceHeatPump");
                case Enums.SystemsComponentType.WaterToWaterHeatPump:
                    return RM.GetString("SystemsComponentType_WaterToWaterHeatPump");
                // Heat rejection and ground or water exchange components, from CoolingTower to
                // HorizontalGHE, each have a dedicated key.
                case Enums.SystemsComponentType.CoolingTower:
                    return RM.GetString("SystemsComponentType_CoolingTower");
                case Enums.SystemsComponentType.DryCooler:
                    return RM.GetString("SystemsComponentType_DryCooler");
                case Enums.SystemsComponentType.VerticalBorehole:
                    return RM.GetString("SystemsComponentType_VerticalBorehole");
                case Enums.SystemsComponentType.SlinkyCoil:
                    return RM.GetString("SystemsComponentType_SlinkyCoil");
                case Enums.SystemsComponentType.SurfaceWaterExchanger:
                    return RM.GetString("SystemsComponentType_SurfaceWaterExchanger");
                case Enums.SystemsComponentType.HorizontalGHE:
                    return RM.GetString("SystemsComponentType_HorizontalGHE");
                // Boiler and MultiBoiler are separate members, as are SolarPanel and PV, and each
                // uses its own key.
                case Enums.SystemsComponentType.Boiler:
                    return RM.GetString("SystemsComponentType_Boiler");
                case Enums.SystemsComponentType.CHP:
                    return RM.GetString("SystemsComponentType_CHP");
                case Enums.SystemsComponentType.MultiBoiler:
                    return RM.GetString("SystemsComponentType_MultiBoiler");
                case Enums.SystemsComponentType.SolarPanel:
                    return RM.GetString("SystemsComponentType_SolarPanel");
                case Enums.SystemsComponentType.PV:
                    return RM.GetString("SystemsComponentType_PV");
                case Enums.SystemsComponentType.WindTurbine:
                    return RM.GetString("SystemsComponentType_WindTurbine");
                case Enums.SystemsComponentType.Radiator:
                    return RM.GetString("SystemsComponentType_Radiator");
                case Enums.SystemsComponentType.FancoilUnit:
                    return RM.GetString("SystemsComponentType_FancoilUnit");
                case Enums.SystemsComponentType.DXCoilUnit:
                    return RM.GetString("SystemsComponentType_DXCoilUnit");
                case Enums.SystemsComponentType.ChilledBeam:
                    return RM.GetString("SystemsComponentType_ChilledBeam");
                case Enums.SystemsComponentType.ChilledBeamWithHeating:
                    return RM.GetString("SystemsComponentType_ChilledBeamWithHeating");
                // ComponentGroup and PlantComponentGroup are separate members and map to separate
                // keys.
                case Enums.SystemsComponentType.ComponentGroup:
                    return RM.GetString("SystemsComponentType_ComponentGroup");
                case Enums.SystemsComponentType.PlantComponentGroup:
                    return RM.GetString("SystemsComponentType_PlantComponentGroup");
                // The seven Collection members, for heating, cooling, DHW, refrigerant, steam,
                // fuel and electrical, each have their own key.
                case Enums.SystemsComponentType.HeatingCollection:
                    return RM.GetString("SystemsComponentType_HeatingCollection");
                case Enums.SystemsComponentType.CoolingCollection:
                    return RM.GetString("SystemsComponentType_CoolingCollection");
                case Enums.SystemsComponentType.DHWCollection:
                    return RM.GetString("SystemsComponentType_DHWCollection");
                case Enums.SystemsComponentType.RefrigerantCollection:
                    return RM.GetString("SystemsComponentType_RefrigerantCollection");
                case Enums.SystemsComponentType.SteamCollection:
                    return RM.GetString("SystemsComponentType_SteamCollection");
                case Enums.SystemsComponentType.FuelCollection:
                    return RM.GetString("SystemsComponentType_FuelCollection");
                case Enums.SystemsComponentType.ElectricalCollection:
                    return RM.GetString("SystemsComponentType_ElectricalCollection");
                // PlantJunction is a separate member from Junction near the top of the switch and
                // is looked up with the key exactly as written here.
                case Enums.SystemsComponentType.PlantJunction:
                    return RM.GetString("SystemsComponentTyp_PlantJunction");
                default:
                    // Enum is not being handled
                    throw new NotImplementedException(string.Format("Method does not yet account for the enum {0}", type));
            }
        }

        /// <summary>
        /// Returns the full string representation of a DesignExternalDBSource enum
        /// </summary>
        public static string ToFullString(this Enums.DesignExternalDBSource source)
        {
            // Three design dry-bulb sources. Value maps to DesignExternalDBSource_Value, a
            // different key from the Value member of CoolingTowerFanSizingType below.
            switch (source)
            {
                case Enums.DesignExternalDBSource.Value:
                    return RM.GetString("DesignExternalDBSource_Value");
                case Enums.DesignExternalDBSource.PeakExternal:
                    return RM.GetString("DesignExternalDBSource_PeakExternal");
                case Enums.DesignExternalDBSource.MaxOperating:
                    return RM.GetString("DesignExternalDBSource_MaxOperating");
                default:
                    // Enum is not being handled
                    throw new NotImplementedException(string.Format("Method does not yet account for the enum {0}", source));
            }
        }

        /// <summary>
        /// Returns the full string representation of a CoolingTowerFanSizingType enum
        /// </summary>
        public static string ToFullString(this Enums.CoolingTowerFanSizingType source)
        {
            // Same shape as DesignExternalDBSource: the Value member gets its own
            // CoolingTowerFanSizingType_ key, so the two enums' Value members render
            // independently.
            switch (source)
            {
                case Enums.CoolingTowerFanSizingType.Value:
                    return RM.GetString("CoolingTowerFanSizingType_Value");
                case Enums.CoolingTowerFanSizingType.FanLoadRatio:
                    return RM.GetString("CoolingTowerFanSizingType_FanLoadRatio");
                case Enums.CoolingTowerFanSizingType.AirFlowWaterFlowRatio:
                    return RM.GetString("CoolingTowerFanSizingType_AirFlowWaterFlowRatio");
                default:
                    // Enum is not being handled
                    throw new NotImplementedException(string.Format("Method does not yet account for the enum {0}", source));
            }
        }

        /// <summary>
        /// Returns the full string representation of a tpdCoolingControlMethod enum
        /// </summary>
        public static string ToFullString(this tpdCoolingControlMethod source)
        {
            // tpdCoolingControlNormal maps to Component_Partload, not to a key named after Normal.
            // tpdCoolingControlOnOff shares Component_OnOff with tpdFancoilControlOnOff further
            // down, so text for that key shows in both places.
            switch (source)
            {
                case tpdCoolingControlMethod.tpdCoolingControlNormal:
                    return RM.GetString("Component_Partload");
                case tpdCoolingControlMethod.tpdCoolingControlOnOff:
                    return RM.GetString("Component_OnOff");
                default:
                    // Enum is not being handled
                    throw new NotImplementedException(string.Format("Method does not yet account for the enum {0}", source));
            }
        }

        /// <summary>
        /// Returns the full string representation of a tpdOptimiserScheduleMode enum
        /// </summary>
        public static string ToFullString(this tpdOptimiserScheduleMode source)
        {
            // The keys come from the shared Component_ group and describe the air mode rather than
            // echoing the member: tpdOptimiserScheduleNoMinimum becomes
            // Component_NoMinimumFreshAir, Recirc becomes Component_RecircOnly, and Through
            // becomes Component_FreshAirOnly.
            switch (source)
            {
                case tpdOptimiserScheduleMode.tpdOptimiserScheduleNoMinimum:
                    return RM.GetString("Component_NoMinimumFreshAir");
                case tpdOptimiserScheduleMode.tpdOptimiserScheduleRecirc:
                    return RM.GetString("Component_RecircOnly");
                case tpdOptimiserScheduleMode.tpdOptimiserScheduleThrough:
                    return RM.GetString("Component_FreshAirOnly");
                default:
                    // Enum is not being handled
                    throw new NotImplementedException(string.Format("Method does not yet account for the enum {0}", source));
            }
        }

        /// <summary>
        /// Returns the full string representation of a tpdExchangerType enum
        /// </summary>
        public static string ToFullString(this tpdExchangerType source)
        {
            // Five exchanger flow arrangements, each under an ExchangerType_ key with the
            // tpdExchanger prefix dropped.
            switch (source)
            {
                case tpdExchangerType.tpdExchangerCounterFlow:
                    return RM.GetString("ExchangerType_CounterFlow");
                case tpdExchangerType.tpdExchangerCrossFlowMixed:
                    return RM.GetString("ExchangerType_CrossFlowMixed");
                // tpdExchangerCrossFlowUnmixed maps to ExchangerType_CrossFlowUnMixed; the key is
                // used exactly as written here, including its capital M.
                case tpdExchangerType.tpdExchangerCrossFlowUnmixed:
                    return RM.GetString("ExchangerType_CrossFlowUnMixed");
                case tpdExchangerType.tpdExchangerParallelFlow:
                    return RM.GetString("ExchangerType_ParallelFlow");
                case tpdExchangerType.tpdExchangerSimple:
                    return RM.GetString("ExchangerType_Simple");
                default:
                    // Enum is not being handled
                    throw new NotImplementedException(string.Format("Method does not yet account for the enum {0}", source));
            }
        }

        /// <summary>
        /// Returns the full string representation of a tpdExchangerLatentType enum
        /// </summary>
        public static string ToFullString(this tpdExchangerLatentType source)
        {
            // Only two latent types exist here: humidity ratio based and enthalpy based. Any other
            // value throws.
            switch (source)
            {
                case tpdExchangerLatentType.tpdExchangerLatentHumRat:
                    return RM.GetString("ExchangerLatentType_HumRat");
                case tpdExchangerLatentType.tpdExchangerLatentEnthalpy:
                    return RM.GetString("ExchangerLatentType_Enthalpy");
                default:
                    // Enum is not being handled
                    throw new NotImplementedException(string.Format("Method does not yet account for the enum {0}", source));
            }
        }

        /// <summary>
        /// Returns the string representation of a tpdZoneComponentPosition enum
        /// </summary>
        public static string ToFullString(this tpdZoneComponentPosition source)
        {
            // Three zone component positions map to Component_ keys.
            // tpdZoneComponentParallelTerminalUnit uses Component_ParFanTerminalUnit rather than a
            // key named after the member.
            switch (source)
            {
                case tpdZoneComponentPosition.tpdZoneComponentInZone:
                    return RM.GetString("Component_InZone");
                case tpdZoneComponentPosition.tpdZoneComponentTerminalUnit:
                    return RM.GetString("Component_TerminalUnit");
                case tpdZoneComponentPosition.tpdZoneComponentParallelTerminalUnit:
                    return RM.GetString("Component_ParFanTerminalUnit");
                default:
                    // Enum is not being handled
                    throw new NotImplementedException(
                        string.Format("Method does not yet account for the enum {0}", source));
            }
        }

        /// <summary>
        /// Returns the string representation of a tpdFancoilControlMethod enum
        /// </summary>
        public static string ToFullString(this tpdFancoilControlMethod source)
        {
            // Three fancoil control methods. tpdFancoilControlOnOff reuses Component_OnOff, the
            // same key as the cooling control on/off case above.
            switch (source)
            {
                case tpdFancoilControlMethod.tpdFancoilControlCAV:
                    return RM.GetString("Component_CAV");
                case tpdFancoilControlMethod.tpdFancoilControlVAV:
                    return RM.GetString("Component_VAV");
                case tpdFancoilControlMethod.tpdFancoilControlOnOff:
                    return RM.GetString("Component_OnOff");
                default:
                    // Enum is not being handled
                    throw new NotImplementedException(
                        string.Format("Method does not yet account for the enum {0}", source));
            }
        }

        /// <summary>
        /// Returns the string that's displayed in the software for a tpdExchangerPosition enum
        /// </summary>
        public static string ToDisplayedSoftwareString(this tpdExchangerPosition source)
        {
            // This is the only method with a different name, and the only one that returns literal
            // text for some values. Left and Right become the plain digits 1 and 2 without calling
            // RM, while None and the two stacked positions go through RM keys. The digits are the
            // same in every case because they never pass through RM.
            switch (source)
            {
                case tpdExchangerPosition.tpdExchangerPositionNone:
                    return RM.GetString("Component_None");
                case tpdExchangerPosition.tpdExchangerPositionLeft:
                    return "1";
                case tpdExchangerPosition.tpdExchangerPositionRight:
                    return "2";
                case tpdExchangerPosition.tpdExchangerPositionLeftOverRight:
                    // LeftOverRight reads as 1 over 2 and RightOverLeft as 2 over 1. This keeps
                    // the same numbering as the literals above: left is 1 and right is 2.
                    return RM.GetString("Component_1Over2");
                case tpdExchangerPosition.tpdExchangerPositionRightOverLeft:
                    return RM.GetString("Component_2Over1");
                default:
                    // Enum is not being handled
                    throw new NotImplementedException(string.Format("Method does not yet account for the enum {0}", source));
            }
        }

        /// <summary>
        /// Returns the string representation for a tpdFreeCoolingType enum
        /// </summary>
        public static string ToFullString(this tpdFreeCoolingType source)
        {
            // Three free cooling types. The None case uses the TpdFreeCoolingType_ prefix, while
            // OnOff and Variable use TpdFreeCooling_; each key is used exactly as written.
            switch (source)
            {
                case tpdFreeCoolingType.tpdFreeCoolingNone:
                    return RM.GetString("TpdFreeCoolingType_None");
                case tpdFreeCoolingType.tpdFreeCoolingOnOff:
                    return RM.GetString("TpdFreeCooling_OnOff");
                case tpdFreeCoolingType.tpdFreeCoolingVariable:
                    return RM.GetString("TpdFreeCooling_Variable");
                default:
                    // Enum is not being handled
                    throw new NotImplementedException(string.Format("Method does not yet account for the enum {0}", source));
            }
        }

        /// <summary>
        /// Returns the full string representation of a tpdHeatPumpType enum
        /// </summary>
        public static string ToFullString(this tpdHeatPumpType source)
        {
            // Five heat pump arrangements under Component_ keys. The two BC members expand to
            // WithBCBox in their keys, so tpdHeatPumpVRFBC maps to Component_VRFWithBCBox.
            switch (source)
            {
                case tpdHeatPumpType.tpdHeatPumpSingleSplit:
                    return RM.GetString("Component_SingleSplit");
                case tpdHeatPumpType.tpdHeatPumpMultiSplit:
                    return RM.GetString("Component_MultiSplit");
                case tpdHeatPumpType.tpdHeatPumpVRF:
                    return RM.GetString("Component_VRF");
                case tpdHeatPumpType.tpdHeatPumpVRFBC:
                    return RM.GetString("Component_VRFWithBCBox");
                case tpdHeatPumpType.tpdHeatPumpHVRFBC:
                    return RM.GetString("Component_HVRFWithBCBox");
                default:
                    // Enum is not being handled
                    throw new NotImplementedException(string.Format("Method does not yet account for the enum {0}", source));
            }
        }

        /// <summary>
        /// Returns the full string representation of a tpdLoadDistribution enum
        /// </summary>
        public static string ToFullString(this tpdLoadDistribution source)
        {
            // Three load distribution modes, each under a LoadDistribution_ key, with None kept as
            // its own key rather than the shared Component_None.
            switch (source)
            {
                case tpdLoadDistribution.tpdLoadDistributionNone:
                    return RM.GetString("LoadDistribution_None");
                case tpdLoadDistribution.tpdLoadDistributionEven:
                    return RM.GetString("LoadDistribution_Even");
                case tpdLoadDistribution.tpdLoadDistributionDaily:
                    return RM.GetString("LoadDistribution_Daily");
                default:
                    // Enum is not being handled
                    throw new NotImplementedException(string.Format("Method does not yet account for the enum {0}", source));
            }
        }

        /// <summary>
        /// Returns the full string representation of a tpdElectricalGroupType enum
        /// </summary>
        public static string ToFullString(this tpdElectricalGroupType source)
        {
            // tpdElectricalGroupNone shares Component_None with the None position of
            // tpdExchangerPosition, while the four real groups use ElectricalGroupType_ keys.
            switch (source)
            {
                case tpdElectricalGroupType.tpdElectricalGroupNone:
                    return RM.GetString("Component_None");
                case tpdElectricalGroupType.tpdElectricalGroupFans:
                    return RM.GetString("ElectricalGroupType_Fans");
                case tpdElectricalGroupType.tpdElectricalGroupLighting:
                    return RM.GetString("ElectricalGroupType_Lighting");
                case tpdElectricalGroupType.tpdElectricalGroupEquipment:
                    return RM.GetString("ElectricalGroupType_Equipment");
                case tpdElectricalGroupType.tpdElectricalGroupHeating:
                    return RM.GetString("ElectricalGroupType_Heating");
                default:
                    // Enum is not being handled
                    throw new NotImplementedException(string.Format("Method does not yet account for the enum {0}", source));
            }
        }

        /// <summary>
        /// Returns the full string representation of a tpdBoilerSequence enum
        /// </summary>
        public static string ToFullString(this tpdBoilerSequence source)
        {
            // Three boiler sequencing modes, each under a BoilerSequence_ key. As in every other
            // method, an unlisted value reaches the default and throws rather than returning empty
            // text.
            switch (source)
            {
                case tpdBoilerSequence.tpdBoilerSequenceParallel:
                    return RM.GetString("BoilerSequence_Parallel");
                case tpdBoilerSequence.tpdBoilerSequenceSerial:
                    return RM.GetString("BoilerSequence_Serial");
                case tpdBoilerSequence.tpdBoilerSequenceStaging:
                    return RM.GetString("BoilerSequence_Staging");
                default:
                    // Enum is not being handled
                    throw new NotImplementedException(string.Format("Method does not yet account for the enum {0}", source));
            }
        }
    }
}
