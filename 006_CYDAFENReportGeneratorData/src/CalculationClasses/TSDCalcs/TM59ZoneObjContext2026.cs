/*
 * Zone context for the 2026 TM59 assessment. It stores wind and ceiling fan speeds on top of the
 * base context, delegates calculation to its assessment strategy, and converts its computed fields
 * into a result object chosen by system type. It also fixes the bedroom night-exceedance limit at
 * 4 and takes the daily peak operative temperature from the hourly dryBulbTemp and MRTTemp
 * results.
 */
using CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs.TM59;
using CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs.TM59Assessments;
using CYDAFEN.ReportGenerator.Data.Enums;
using System;
using System.Linq;
using TSD;


#region ======================================================== APPENDIX O (2026) ========================================================
namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs
{
    public class TM59ZoneObjContext2026 : TM59ZoneObjContextBase
    {
        public float? CeilingFanSpeed { get;set;}
        public TM59ZoneObjContext2026(IZoneDataAdapter tsdZone, TM59RoomUse roomUse, TM59SystemType systemType, 
            AdaptiveOverheatBuildingCat category, bool calculateAdditionalTM52Criteria, float windSpeed, float ceilingFanSpeed)
            : base(tsdZone, roomUse, systemType, category, calculateAdditionalTM52Criteria)
        {
            this.WindSpeed = windSpeed;
            // Declared nullable but always set here; TM59Calc_Modern passes it into the 2026
            // config.
            this.CeilingFanSpeed = ceilingFanSpeed;
        }

        public override void Calculate(double[] comfortTempBase, TM59AssessmentConfig config)
        {
            // The shared comfort temperatures and config pass straight to the strategy, which
            // receives this context as the zone to assess.
            AssessmentStrategy.Calculate(this, comfortTempBase, config);
        }

        #region ============= Returning TM59Result2026 Objects ==============
        public override TM59ResultBase ToResultObject()
        {
            // NatVent reports criteria A and B; MechVent and MechCooled share one result shape;
            // Communal reports criterion D hours; any other system type throws
            // InvalidOperationException.
            if (SystemType == TM59SystemType.NatVent)
            {
                return new TM59Result2026_NatVent
                {
                    ZoneName = this.Name,
                    TotalSummerOccupiedHours = this.SummerOccupiedHours,
                    CriterionA_LimitingHours = TM52C1MaxExceedableHours,
                    CriterionA_ExceededHours = TM52C1Result,
                    BedroomNightOccupiedHours = this.TM59NatVentBedroomNightOccHours,
                    CriterionB_LimitingDays = TM59BedroomMaxExceedable,
                    CriterionB_ExceededDays = TM59NightBedroomResult,
                    IsBedroom = this.RoomUse == TM59RoomUse.Bedroom,
                    RoomUse = this.RoomUse.ToString(),
                    IncorrectZoneSetup = this.TM59BedroomSetupIncorrectly,
                };
            }
            else if (SystemType == TM59SystemType.MechVent ||
                     SystemType == TM59SystemType.MechCooled)
            {
                // Mechanical results report pass or fail, hours over the limit and bedroom night
                // exceedances, with no limiting-hours field.
                return new TM59Result2026_MechVent
                {

                    ZoneName = this.Name,
                    HasPassed = this.HasPassed,
                    Crit_c_result = this.TM59MechVentHoursOverLimit,
                    TotalOccupiedHours = TM59MechVentOccHours,
                    CriterionB_ExceededDays = TM59NightBedroomResult,
                    IncorrectZoneSetup = this.TM59BedroomSetupIncorrectly,
                    IsBedroom = this.RoomUse == TM59RoomUse.Bedroom,

                };
            }
            else if (SystemType == TM59SystemType.Communal)
            {

                return new TM59Result2026_Communal()
                {
                    ZoneName = Name,
                    SummerOccupiedHours = TM59MechVentOccHours,
                    CriterionD_ExceededHours = TM59MechVentHoursOverLimit,
                    CriterionD_LimitingHours = TM59MechVentMaxExceedableHours,
                    HasPassed = this.HasPassed
                };


            }
            else
            {
                throw new InvalidOperationException("Unsupported system type for TM59:2026 result conversion.");
            }
        }
        #endregion

        /// <summary>
        /// Fixed limit of criterion B, the nights a bedroom may exceed its threshold.
        /// </summary>
        public override int TM59BedroomMaxExceedable
        {
            get
            {
                return 4;
            }
        }

        public override double GetPeakOperativeTempForDay(int day)
        {
            // Both daily arrays must hold at least 24 values, since hours 0 to 23 are read from
            // each.
            var _m_TempInternalT1 = getResultsForDay(day, tsdZoneArray.dryBulbTemp);
            var _m_TempInternalT2 = getResultsForDay(day, tsdZoneArray.MRTTemp);

            var resultDaily = new double[24];
            for (int j = 0; j < 24; j++)
            {
                // Each hour blends the two values, e.g. 26 and 24 give 0.5 × 50 + 0.1 × 2 = 25.2,
                // which equals 0.6 × dry bulb + 0.4 × MRT.
                resultDaily[j] = 0.5 * (_m_TempInternalT1[j] + _m_TempInternalT2[j]) + 0.1 * (_m_TempInternalT1[j] - _m_TempInternalT2[j]);
            }

            return resultDaily.Max();
        }
    }
}
#endregion
