using CYDAFEN.ReportGenerator.Data.ArgClasses;
using CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs.TM59;
using CYDAFEN.ReportGenerator.Data.Enums;
using TSD;
using System;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs.TM59Assessments
{
    /// <summary>
    /// TM59:2017 - Current Era Assessment Strategy. 
    /// </summary>
    public class TM59ZoneObjContext2017 : TM59ZoneObjContextBase
    {
        public TM59ZoneObjContext2017(
            IZoneDataAdapter tsdZone,
            TM59RoomUse roomUse,
            TM59SystemType systemType,
            AdaptiveOverheatBuildingCat category,
            bool calculateAdditionalTM52Criteria,
            float windSpeed)
            : base(tsdZone, roomUse, systemType, category, calculateAdditionalTM52Criteria)
        {
            this.WindSpeed = windSpeed;
        }

        /// <summary>
        /// Triggers the configured assessment strategy to mutate this context payload.
        /// </summary>
        /// <param name="maxAcceptTempBase">Base temperature ceiling from TAS.</param>
        /// <param name="config">Configuration specific to the 2017 Era (AdaptiveOverheatBuildingCat).</param>
        public override void Calculate(double[] maxAcceptTempBase, TM59AssessmentConfig config)
        {
             this.AssessmentStrategy.Calculate(this, maxAcceptTempBase, config);
        }

        /// <summary>
        /// 1% of night occupied bedroom hours, floored. For example, 3285 gives 32.
        /// </summary>
        public override int TM59BedroomMaxExceedable => (int)Math.Floor(this.TM59NatVentBedroomNightOccHours * 0.01);

        /// <summary>
        /// Maps the zone's state to a 2017 result object by system type; the 2017 assessment knows
        /// only naturally and mechanically ventilated zones, so any other system type throws.
        /// </summary>
        public override TM59ResultBase ToResultObject()
        {
            if (SystemType == TM59SystemType.NatVent)
            {
                return new TM59Result2017_NatVent
                {
                    ZoneName = this.Name,
                    C1_Result = TM52C1Result,
                    C1_LimitingHours = TM52C1MaxExceedableHours,
                    BedroomNightOccupancy = TM59NatVentBedroomNightOccHours,
                    BedroomHoursOverLimitingValue = TM59NightBedroomResult,
                    HasPassed = this.HasPassed,
                    IsBedroom = this.RoomUse == TM59RoomUse.Bedroom,
                    RoomUse = this.RoomUse.ToString(),
                    IncorrectZoneSetup = this.TM59BedroomSetupIncorrectly,
                };
            }
            else if (SystemType == TM59SystemType.MechVent)
            {
                return new TM59Result2017_MechVent
                {
                    ZoneName = this.Name,
                    TotalOccHours = TM59MechVentOccHours,
                    HoursOver26 = TM59MechVentHoursOverLimit,
                    HasPassed = this.HasPassed,
                    IsBedroom = this.RoomUse == TM59RoomUse.Bedroom,
                    IncorrectZoneSetup = this.TM59BedroomSetupIncorrectly,
                };
            }
            else
            {
                throw new InvalidOperationException("Unsupported system type for TM59:2017 result conversion.");
            }
        }


    }
}
