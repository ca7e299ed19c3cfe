/*
 * Wraps a TPD plant day type, forwarding its name and description to the COM object and wrapping
 * the calendar it belongs to.
 */
using System;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc
{
	public class PlantDayType
	{
		public TPD.PlantDayType COMDayType { get; }

		public string Name { get => COMDayType.Name; set => COMDayType.Name = value; }
		public string Description { get => COMDayType.Description; set => COMDayType.Description = value; }

		public PlantCalendar GetCalendar()
		{
			// A new PlantCalendar is built on every call; a null COM calendar would make that
			// constructor throw ArgumentNullException.
			return new PlantCalendar(COMDayType.GetCalendar());
		}

		public PlantDayType(TPD.PlantDayType day)
		{
			COMDayType = day ?? throw new ArgumentNullException(nameof(day));
		}
	}
}
