using CYDAFEN.ReportGenerator.Data.Enums;
using System;
using System.Collections.Generic;

namespace CYDAFEN.ReportGenerator.Data.HelperMethods
{
    /// <summary>
    /// Static class to handle pre-defined time periods and reporting periods.
    /// </summary>
    public static class TimePeriods
    {

        /// <summary>
        /// Gets the start and end day for a specified time period (uses 1-based for days).
        /// </summary>
        /// <param name="period"></param>
        /// <returns>Start and end day of the time period in a tuple.</returns>
        public static Tuple<int, int> GetStartAndEndDayForTimePeriod(TimePeriod period)
        {
            // Months assume a 365-day year; February always ends on day 59.
            switch (period)
            {
                case TimePeriod.January:
                    return new Tuple<int, int>(1, 31);
                case TimePeriod.February:
                    return new Tuple<int, int>(32, 59);
                case TimePeriod.March:
                    return new Tuple<int, int>(60, 90);
                case TimePeriod.April:
                    return new Tuple<int, int>(91, 120);
                case TimePeriod.May:
                    return new Tuple<int, int>(121, 151);
                case TimePeriod.June:
                    return new Tuple<int, int>(152, 181);
                case TimePeriod.July:
                    return new Tuple<int, int>(182, 212);
                case TimePeriod.August:
                    return new Tuple<int, int>(213, 243);
                case TimePeriod.September:
                    return new Tuple<int, int>(244, 273);
                case TimePeriod.October:
                    return new Tuple<int, int>(274, 304);
                case TimePeriod.November:
                    return new Tuple<int, int>(305, 334);
                case TimePeriod.December:
                    return new Tuple<int, int>(335, 365);
                // Weeks are fixed 7-day blocks from day 1. Week 53 covers only day 365.
                case TimePeriod.Week1:
                    return new Tuple<int, int>(1, 7);
                case TimePeriod.Week2:
                    return new Tuple<int, int>(8, 14);
                case TimePeriod.Week3:
                    return new Tuple<int, int>(15, 21);
                case TimePeriod.Week4:
                    return new Tuple<int, int>(22, 28);
                case TimePeriod.Week5:
                    return new Tuple<int, int>(29, 35);
                case TimePeriod.Week6:
                    return new Tuple<int, int>(36, 42);
                case TimePeriod.Week7:
                    return new Tuple<int, int>(43, 49);
                case TimePeriod.Week8:
                    return new Tuple<int, int>(50, 56);
                case TimePeriod.Week9:
                    return new Tuple<int, int>(57, 63);
                case TimePeriod.Week10:
                    return new Tuple<int, int>(64, 70);
                case TimePeriod.Week11:
                    return new Tuple<int, int>(71, 77);
                case TimePeriod.Week12:
                    return new Tuple<int, int>(78, 84);
                case TimePeriod.Week13:
                    return new Tuple<int, int>(85, 91);
                case TimePeriod.Week14:
                    return new Tuple<int, int>(92, 98);
                case TimePeriod.Week15:
                    return new Tuple<int, int>(99, 105);
                case TimePeriod.Week16:
                    return new Tuple<int, int>(106, 112);
                case TimePeriod.Week17:
                    return new Tuple<int, int>(113, 119);
                case TimePeriod.Week18:
                    return new Tuple<int, int>(120, 126);
                case TimePeriod.Week19:
                    return new Tuple<int, int>(127, 133);
                case TimePeriod.Week20:
                    return new Tuple<int, int>(134, 140);
                case TimePeriod.Week21:
                    return new Tuple<int, int>(141, 147);
                case TimePeriod.Week22:
                    return new Tuple<int, int>(148, 154);
                case TimePeriod.Week23:
                    return new Tuple<int, int>(155, 161);
                case TimePeriod.Week24:
                    return new Tuple<int, int>(162, 168);
                case TimePeriod.Week25:
                    return new Tuple<int, int>(169, 175);
                case TimePeriod.Week26:
                    return new Tuple<int, int>(176, 182);
                case TimePeriod.Week27:
                    return new Tuple<int, int>(183, 189);
                case TimePeriod.Week28:
                    return new Tuple<int, int>(190, 196);
                case TimePeriod.Week29:
                    return new Tuple<int, int>(197, 203);
                case TimePeriod.Week30:
                    return new Tuple<int, int>(204, 210);
                case TimePeriod.Week31:
                    return new Tuple<int, int>(211, 217);
                case TimePeriod.Week32:
                    return new Tuple<int, int>(218, 224);
                case TimePeriod.Week33:
                    return new Tuple<int, int>(225, 231);
                case TimePeriod.Week34:
                    return new Tuple<int, int>(232, 238);
                case TimePeriod.Week35:
                    return new Tuple<int, int>(239, 245);
                case TimePeriod.Week36:
                    return new Tuple<int, int>(246, 252);
                case TimePeriod.Week37:
                    return new Tuple<int, int>(253, 259);
                case TimePeriod.Week38:
                    return new Tuple<int, int>(260, 266);
                case TimePeriod.Week39:
                    return new Tuple<int, int>(267, 273);
                case TimePeriod.Week40:
                    return new Tuple<int, int>(274, 280);
                case TimePeriod.Week41:
                    return new Tuple<int, int>(281, 287);
                case TimePeriod.Week42:
                    return new Tuple<int, int>(288, 294);
                case TimePeriod.Week43:
                    return new Tuple<int, int>(295, 301);
                case TimePeriod.Week44:
                    return new Tuple<int, int>(302, 308);
                case TimePeriod.Week45:
                    return new Tuple<int, int>(309, 315);
                case TimePeriod.Week46:
                    return new Tuple<int, int>(316, 322);
                case TimePeriod.Week47:
                    return new Tuple<int, int>(323, 329);
                case TimePeriod.Week48:
                    return new Tuple<int, int>(330, 336);
                case TimePeriod.Week49:
                    return new Tuple<int, int>(337, 343);
                case TimePeriod.Week50:
                    return new Tuple<int, int>(344, 350);
                case TimePeriod.Week51:
                    return new Tuple<int, int>(351, 357);
                case TimePeriod.Week52:
                    return new Tuple<int, int>(358, 364);
                case TimePeriod.Week53:
                    return new Tuple<int, int>(365, 365);
                case TimePeriod.Annual:
                    return new Tuple<int, int>(1, 365);
                default:
                    // Must be a day then
                    if ((int)period > 65 && (int)period < 431)
                    {
                        return new Tuple<int, int>(((int)period - 65), ((int)period - 65));
                    }

                    throw new NotImplementedException("Enum not accounted for in method GetStartAndEndDayForTimePeriod");
            }
        }

        /// <summary>
        /// Returns the time period (e.g. January) for a given reporting period (e.g. Monthly).
        /// </summary>
        /// <param name="period"></param>
        /// <returns></returns>
        public static ReportingPeriod GetReportingPeriodFromTimePeriod(this TimePeriod period)
        {
            // The enum ranges are 0 for annual, 1 to 12 for months, 13 to 65 for weeks and 66 to
            // 430 for days. This and the list methods depend on that numbering.
            if ((int)period == 0)
            {
                return ReportingPeriod.Annual;
            }

            if ((int)period >= 1 && (int)period <= 12)
            {
                return ReportingPeriod.Monthly;
            }

            if ((int)period >= 13 && (int)period <= 65)
            {
                return ReportingPeriod.Weekly;
            }

            if ((int)period >= 66 && (int)period <= 430)
            {
                return ReportingPeriod.Daily;
            }

            throw new NotImplementedException("Enum not accounted for in method GetReportingPeriodFromTimePeriod");
        }

        /// <summary>
        /// Returns a list of the TimePeriod enum that contain the 12 months of the year.
        /// </summary>
        /// <returns></returns>
        public static List<TimePeriod> GetListOfMonths()
        {
            return new List<TimePeriod>()
                {
                    TimePeriod.January, TimePeriod.February, TimePeriod.March, TimePeriod.April, TimePeriod.May,
                    TimePeriod.June, TimePeriod.July, TimePeriod.August, TimePeriod.September, TimePeriod.October,
                    TimePeriod.November, TimePeriod.December
                };
        }

        /// <summary>
        /// Returns a list of the TimePeriod enum that contain the 53 weeks of the year.
        /// </summary>
        /// <returns></returns>
        public static List<TimePeriod> GetListOfWeeks()
        {
            var theList = new List<TimePeriod>();

            // Enum values 13 to 65 inclusive give 53 weeks.
            for (int i = 13; i < 66; i++)
            {
                theList.Add((TimePeriod)i);
            }

            return theList;
        }

        /// <summary>
        /// Returns a list of the TimePeriod enum that contain the 365 days of the year.
        /// </summary>
        /// <returns></returns>
        public static List<TimePeriod> GetListOfDays()
        {
            var theList = new List<TimePeriod>();

            // Enum values 66 to 430 inclusive give 365 days.
            for (int i = 66; i < 431; i++)
            {
                theList.Add((TimePeriod)i);
            }

            return theList;
        }

        /// <summary>
        /// Checks the 1-indexed hour (1-24) against 1-24 inclusive to see if it is valid.
        /// Values of 1 to 24 are valid.
        /// </summary>
        /// <param name="hour">The hour to check</param>
        /// <returns>True if valid, False if not</returns>
        public static bool CheckValidDayHour(int hour)
        {
            if(hour <= 0 || hour > 24)
            {
                return false;
            }

            return true;
        }

        /// <summary>
        /// Checks the 1-indexed hour (1-8760) against 1-8760 inclusive to see if it is valid.
        /// Values of 1 to 8760 are valid.
        /// </summary>
        /// <param name="hour">The hour to check</param>
        /// <returns>True if valid, False if not</returns>
        public static bool CheckValidYearHour1Based(int hour)
        {
            if (hour <= 0 || hour > 8760)
            {
                return false;
            }

            return true;
        }

        /// <summary>
        /// Checks the 0-indexed hour (0-8759) against 0-8759 inclusive to see if it is valid.
        /// Values of 0 to 8759 are valid.
        /// </summary>
        /// <param name="hour">The hour to check</param>
        /// <returns>True if valid, False if not</returns>
        public static bool CheckValidYearHour0Based(int hour)
        {
            if (hour < 0 || hour >= 8760)
            {
                return false;
            }

            return true;
        }

        /// <summary>
        /// Checks the 1-indexed day (1-365) against 1-365 inclusive to see if it is valid.
        /// Values of 1 to 365 are valid.
        /// </summary>
        /// <param name="day">The day to check</param>
        /// <returns>True if valid, False if not</returns>
        public static bool CheckValidDay(int day)
        {
            if(day < 1 || day > 365)
            {
                return false;
            }
            return true;
        }

    }
}
