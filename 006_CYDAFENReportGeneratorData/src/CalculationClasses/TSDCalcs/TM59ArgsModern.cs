/*
 * Carries one zone's TM59 inputs (zone adapter, room use, system type, building category, ceiling
 * fan speed and wind speed) and checks them against a chosen TM59 version before use.
 */
using CYDAFEN.ReportGenerator.Data.Enums;
using System;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs
{
    public class TM59ArgsModern
    {
        public IZoneDataAdapter TSDZone { get; }
        public TM59RoomUse RoomUse { get; }
        public TM59SystemType SystemType { get; }

        public AdaptiveOverheatBuildingCat Category { get; set; } = AdaptiveOverheatBuildingCat.CategoryII;
        public float CeilingFanSpeed { get; set; } = 0;
        /// <summary>
        /// Defaults to 0.1, the only value CheckErrors accepts under V2026.
        /// </summary>
        public float WindSpeed { get; set; } = 0.1f;

        public TM59ArgsModern(
            IZoneDataAdapter tsdZoneObj,
            TM59RoomUse roomUseType,
            TM59SystemType systemType,
            AdaptiveOverheatBuildingCat category)
        {
            TSDZone = tsdZoneObj ?? throw new ArgumentNullException(nameof(tsdZoneObj));
            RoomUse = roomUseType;
            SystemType = systemType;
            Category = category;
        }

        // Constructor to set ceiling fan speed if needed
        public TM59ArgsModern(
            IZoneDataAdapter tsdZoneObj,
            TM59RoomUse roomUseType,
            TM59SystemType systemType,
            AdaptiveOverheatBuildingCat category,
            float ceilingFanSpeed)
            : this(tsdZoneObj, roomUseType, systemType, category)
        {
            CeilingFanSpeed = ceilingFanSpeed;
        }

        /// <summary>
        /// Returns the first failing rule's message, or null when every rule passes; the rules run
        /// in order, so under V2017 a fan speed of -0.5 reports the V2017 message, not the
        /// negative-speed one.
        /// </summary>
        public string CheckErrors(TM59Version version)
        {
            // Floats are compared within 0.0001 rather than exactly, so a wind speed such as
            // 0.10001f still passes.
            if (version == TM59Version.V2026 && Math.Abs(WindSpeed - 0.1f) > 0.0001f)
                return "In TM59:2026, wind speed must be fixed at 0.1 m/s.";

            if (version == TM59Version.V2017 && Math.Abs(CeilingFanSpeed) > 0.0001f)
                return "Ceiling fan speed must be 0 in TM59:2017.";

            if (CeilingFanSpeed < 0)
                return "Ceiling fan speed cannot be negative.";

            return null;
        }

    }
}
