using CYDAFEN.ReportGenerator.Data.ArgClasses;
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using TSD;
using System;
using System.Linq;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TSDCalc;
using CYDAFEN.ReportGenerator.Data.HelperMethods.Extensions;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs.ZoneCalcClasses
{
    public class TM59ZoneObj_2017 : TM52ZoneObj
    {
        /// <summary>
        /// One entry per day of the year, with index = day - 1.
        /// </summary>
        private int[] _m_BedroomNightOccupancy = new int[365];
        private int[] _m_BedroomHoursOver26 = new int[365];
        private int[] _m_MechVentHoursOver26 = new int[365];
        private int[] _m_MechVentOccHours = new int[365];

        private TM59RoomUse _m_RoomUse;
        private TM59SystemType _m_SystemType;

        private bool _m_CalcAdditonalTM52Crtieria;

        /// <summary>
        /// The TM59 Room Use (Bedroom/Other)
        /// </summary>
        public TM59RoomUse RoomUse => _m_RoomUse;

        /// <summary>
        /// The TM59 System Type (NatVent/MechVent)
        /// </summary>
        public TM59SystemType SystemType => _m_SystemType;

        /// <summary>
        /// Bool that returns true if the bedroom occupancy profile is setup incorrectly 
        /// </summary>
        public bool TM59NatVentBedroomSetupIncorrectly => ((RoomUse == TM59RoomUse.Bedroom) && TM59NatVentBedroomNightOccHours != 3285);

        /// <summary>
        /// Bool that returns true if a mechanically ventilated bedroom is not occupied for all 24 hours of each day
        /// </summary>
        public bool TM59MechVentBedroomSetupIncorrectly => ((RoomUse == TM59RoomUse.Bedroom) && TM59MechVentOccHours != 8760);

        /// <summary>
        /// Int of the max exceedable hours in bedrooms
        /// </summary>
        public int TM59NatVentBedroomMaxExceedableHours => (int)Math.Floor(TM59NatVentBedroomNightOccHours * 0.01);

        public override bool HasPassed
        {
            get
            {
                bool hasPassed = true;

                // NatVent needs both Criterion A (TM52 C1) and, for bedrooms, the night test.
                // MechVent needs only the 3% limit on occupied hours.
                switch (_m_SystemType)
                {
                    case TM59SystemType.NatVent:
                        if (this.TM52C1Result > TM52C1MaxExceedableHours)
                            hasPassed = false;

                        if (RoomUse == TM59RoomUse.Bedroom && TM59NatVentBedroomCriteriaResult > TM59NatVentBedroomMaxExceedableHours)
                            hasPassed = false;
                        break;
                    case TM59SystemType.MechVent:
                        if (TM59MechVentHoursOver26 > TM59MechVentMaxExceedableHours)
                            hasPassed = false;
                        break;
                    default:
                        throw new Exception("Unexpected system type passed to the Has Passed property!");
                }

                return hasPassed;
            }

        }

        /// <summary>
        /// The number of night hours in which the Bedroom reaches 26C or more
        /// </summary>
        public int TM59NatVentBedroomCriteriaResult => this._m_BedroomHoursOver26.Sum();

        /// <summary>
        /// Int for the total number of Bedroom night occupied hours
        /// </summary>
        public int TM59NatVentBedroomNightOccHours => this._m_BedroomNightOccupancy.Sum();

        /// <summary>
        /// Int that returns the total occupied hours for mech vent zones
        /// </summary>
        public int TM59MechVentOccHours => this._m_MechVentOccHours.Sum();

        /// <summary>
        /// The hours where the mech vent zone is over threshold
        /// </summary>
        public int TM59MechVentHoursOver26 => this._m_MechVentHoursOver26.Sum();

        /// <summary>
        /// The Int of the max number of exceedable hours in mech vent zones
        /// </summary>
        public int TM59MechVentMaxExceedableHours => (int)Math.Floor(TM59MechVentOccHours * 0.03);

        /// <summary>
        /// maxAcceptTempArray must hold 273 daily values. CalculateDeltaTArray throws otherwise.
        /// </summary>
        public override void CalculateAdaptOverheatResults(double[] maxAcceptTempArray)
        {
            switch (_m_SystemType)
            {
                case TM59SystemType.NatVent:
                    this.CalculateDeltaTArray(maxAcceptTempArray);
                    this.CalculateTM52C1();

                    if (_m_RoomUse == TM59RoomUse.Bedroom)
                        CalculateTM59NatVentBedroomCriteria();

                    // C2 and C3 are worked out for reporting only. HasPassed here does not use
                    // them.
                    if (_m_CalcAdditonalTM52Crtieria)
                    {
                        this.CalculateTM52C2();
                        this.CalculateTM52C3();
                    }
                    break;
                case TM59SystemType.MechVent:
                    this.CalculateTM59MechVentOverheatCriteria();
                    break;
                default:
                    throw new Exception("Unexpected TM59SystemType encountered.");
            }

        }

        private void CalculateTM59NatVentBedroomCriteria()
        {
            double[] results = this.ResultantTemperature();
            // Days run from 1 to 365. Each day's counts are stored at index day - 1.
            for (int i = 1; i < 366; ++i)
            {
                int nightOccCount = 0;
                int power26ExceedCount = 0;

                //Retrieve occupancy results for a single day
                var dayOccupRes = this._m_zoneResults[tsdZoneArray.zonOccPeople].RetreiveDayResultsFromResultsArray(i);
                //Retreive resultant results for a single day
                var dayResults = results.RetreiveDayResultsFromResultsArray(i);

                for (int h = 0; h < 24; ++h)
                {
                    // Night hours are 22:00-07:00, 9 hours a day. Temperature is counted at 26°C
                    // or above whether or not the room is occupied.
                    if (h < 7 || h >= 22)
                    {
                        if (dayOccupRes[h] > 0) nightOccCount++;
                        if (dayResults[h] >= 26) power26ExceedCount++;
                    }
                }

                this._m_BedroomNightOccupancy[i - 1] = nightOccCount;
                this._m_BedroomHoursOver26[i - 1] = power26ExceedCount;
            }
        }

        private void CalculateTM59MechVentOverheatCriteria()
        {
            double[] results = this.ResultantTemperature();

            for (int i = 1; i < 366; ++i)
            {
                int occCount = 0;
                int power26ExceedCount = 0;

                //Retrieve occupancy results for a single day
                var dayOccupRes = this._m_zoneResults[tsdZoneArray.zonOccPeople].RetreiveDayResultsFromResultsArray(i);
                //Retreive resultant results for a single day
                var dayResults = results.RetreiveDayResultsFromResultsArray(i);

                for (int h = 0; h < 24; ++h)
                {
                    // Only occupied hours count toward the total and toward the 26°C or above
                    // exceedance.
                    if (dayOccupRes[h] > 0)
                    {
                        occCount++;
                        if (dayResults[h] >= 26)
                            power26ExceedCount++;
                    }
                }

                this._m_MechVentOccHours[i - 1] = occCount;
                this._m_MechVentHoursOver26[i - 1] = power26ExceedCount;
            }
        }

        /// <summary>
        /// Get the TM59 NatVent Bed HoursOver 26C overheating result for the given day. Int between 1-365
        /// </summary>
        /// <param name="day"></param>
        /// <returns></returns>
        public int GetTM59NatVentBedHoursOverDayResult(int day)
        {
            return this.getDayResultFromArray(_m_BedroomHoursOver26, day);
        }

        /// <summary>
        /// Get the TM59 NatVent Bed Night Occ day result for the given day. Int between 1-365
        /// </summary>
        /// <param name="day"></param>
        /// <returns></returns>
        public int GetTM59NatVentBedNightOccDayResult(int day)
        {
            return this.getDayResultFromArray(_m_BedroomNightOccupancy, day);
        }


        /// <summary>
        /// Get the TM59 MechVent Bed HoursOver 26C overheating result for the given day. Int between 1-365
        /// </summary>
        /// <param name="day"></param>
        /// <returns></returns>
        public int GetTM59MechVentHoursOverDayResult(int day)
        {
            return this.getDayResultFromArray(this._m_MechVentHoursOver26, day);
        }

        /// <summary>
        /// Get the TM59 Zone Occ Hours day result for the given day. Int between 1-365
        /// </summary>
        /// <param name="day"></param>
        /// <returns></returns>
        public int GetTM59MechVentOccHoursDayResult(int day)
        {
            return this.getDayResultFromArray(this._m_MechVentOccHours, day);
        }

        /// <summary>
        /// Out-of-range days return 0 instead of throwing.
        /// </summary>
        private int getDayResultFromArray(int[] array, int day)
        {
            if (day >= 1 && day <= 365)
            {
                return array[day - 1];
            }
            return 0;
        }

        /// <summary>
        /// A mechanically ventilated bedroom is expected to be occupied for all 24 hours of each
        /// day.
        /// </summary>
        public bool GetTM59MechVentBedroomSetupIncorrectlyDayResult(int day)
        {
            return this.RoomUse == TM59RoomUse.Bedroom && this.GetTM59MechVentOccHoursDayResult(day) != 24;
        }

        public bool GetTM59NatVentBedroomSetupIncorrectlyDayResult(int day)
        {
            if (this.RoomUse != TM59RoomUse.Bedroom) return false;

            double[] zoneOccupancyProfile = this._m_zoneResults[tsdZoneArray.zonOccPeople].RetreiveDayResultsFromResultsArray(day);

            // A single unoccupied hour on the day flags it, including daytime hours.
            for (int i = 0; i < 24; i++)
            {
                if (zoneOccupancyProfile[i] <= 0)
                {
                    return true;
                }
            }
            return false;
        }


        /// <summary>
        /// args must not be null. The null check passes null zone data to the base, but
        /// args.RoomUse then throws.
        /// </summary>
        public TM59ZoneObj_2017(TM59Args args, bool calculateAdditionalTM52Criteria) : base(args?.TSDZone)
        {
            _m_Type = AdaptOverheatType.TM59;            
            _m_RoomUse = args.RoomUse;
            _m_SystemType = args.SystemType;
            _m_CalcAdditonalTM52Crtieria = calculateAdditionalTM52Criteria;
            this.WindSpeed = args.WindSpeed;

            AddResultVarToStorageDict(tsdZoneArray.zonAirTemp);
            AddResultVarToStorageDict(tsdZoneArray.zonRadTemp);
            AddResultVarToStorageDict(tsdZoneArray.zonOccPeople);
        }
    }
}
