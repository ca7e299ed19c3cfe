using System;
using System.Collections.Generic;

namespace CYDAFEN.ReportGenerator.Data.ArgClasses
{
    /// <summary>
    /// Inputs for the annual loads report. Each output option selects what the report produces for
    /// that period.
    /// </summary>
    public class AnnualLoadsReportArgs
    {
        #region args class properites
        //file paths
        public TSD.TSDDocument TSDDoc { get; set; }
        public List<TSD.ZoneData> TheZones { get; set; }
        public string TSDpath { get; set; }

        //flags
        public bool LoadsPerUnitArea { get; set; }

        //enums
        public Enums.AnnualLoadsReportingOptions MonthlyOutput { get; set; }

        public Enums.AnnualLoadsReportingOptions WeeklyOutput { get; set; }

        public Enums.AnnualLoadsReportingOptions DailyOutput { get; set; }


        #endregion

        /// <summary>
        /// Maps a zone key to a count for that zone.
        /// </summary>
        public Dictionary<Guid, int> MultiplicityDict { get; set; }
    }

    /// <summary>
    /// Inputs for one room's overheating assessment. The zone, use and system type are fixed once
    /// constructed.
    /// </summary>
    public class TM59Args
    {
        #region args class properites

        /// <summary>
        /// The single TSD zone the assessment is for
        /// </summary>
        public CalculationClasses.TSDCalcs.IZoneDataAdapter TSDZone { get; }

        /// <summary>
        /// Wind speed used in the assessment
        /// </summary>
        public float WindSpeed { get; set; } = 0.1f;

        /// <summary>
        /// Use of the room being assessed
        /// </summary>
        public Enums.TM59RoomUse RoomUse { get; }

        /// <summary>
        /// The systype type of the room in the assessment
        /// </summary>
        public Enums.TM59SystemType SystemType { get; }

        /// <summary>
        /// A null zone throws here, so TSDZone is never null on a built instance. The wind speed
        /// keeps its 0.1 default.
        /// </summary>
        public TM59Args(CalculationClasses.TSDCalcs.IZoneDataAdapter tsdZoneObj, Enums.TM59RoomUse roomUseType,
            Enums.TM59SystemType systemType)
        {
            TSDZone = tsdZoneObj ?? throw new ArgumentNullException(nameof(tsdZoneObj));
            RoomUse = roomUseType;
            SystemType = systemType;
        }

        /// <summary>
        /// The chained constructor runs first, then this one replaces the default wind speed.
        /// </summary>
        public TM59Args(CalculationClasses.TSDCalcs.IZoneDataAdapter tsdZoneObj, Enums.TM59RoomUse roomUseType,
            Enums.TM59SystemType systemType, float windSpeed) : this(tsdZoneObj, roomUseType, systemType)
        {
            WindSpeed = windSpeed;
        }



        #endregion


    }

}
