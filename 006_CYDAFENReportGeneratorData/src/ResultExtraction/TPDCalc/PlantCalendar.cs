/*
 * Wraps a TPD plant calendar and turns its zero-based day numbering into one-based numbering for
 * callers.
 */
using System;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc
{
	public class PlantCalendar
	{
		private TPD.PlantCalendar COMCal { get; }
		public string Name { get => COMCal.Name; set => COMCal.Name = value; }
		public string Description { get => COMCal.Description; set => COMCal.Description = value; }
		/// <summary>
		/// The COM start day is zero-based: a stored 0 reads as 1, and assigning 1 stores 0.
		/// </summary>
		public int StartDay { get => COMCal.StartDay + 1; set => COMCal.StartDay = value - 1; }

		public int GetDayTypeCount()
		{
			return COMCal.GetDayTypeCount();
		}

		public PlantDayType GetDay(int day)
		{
			// Days run from 1 to 365 here. Day 1 fetches COM index 0 and day 365 fetches index
			// 364, and anything outside that range throws before the COM call.
			if (day < 1 || day > 365)
				throw new ArgumentException("Day must be between 1 and 365.");
			return new PlantDayType(COMCal.GetDay(day - 1));
		}

		public PlantDayType GetDayType(string obj)
		{
			// A lookup that finds nothing gives null instead of a wrapper.
			TPD.PlantDayType d = COMCal.GetDayType(obj);
			return d is null ? null : new PlantDayType(d);
		}

		public EnergyCentre GetEnergyCentre()
		{
			return new EnergyCentre(COMCal.GetEnergyCentre());
		}

		public PlantCalendar(TPD.PlantCalendar cal)
		{
			COMCal = cal ?? throw new ArgumentNullException(nameof(cal));
		}
	}
}
