/*
 * Exposes an electrical group from the TPD model as a plant component that reports flow rate,
 * pressure, temperature and electrical demand. GetResultsData maps each result to a column index,
 * using the shared plant lookup for the first three and column 4 for demand, then reads that
 * column through COMHelpers.
 */
using System;
using System.Collections.Generic;
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using TPD;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant
{
	public class ElectricalGroup : PlantGroup
	{
		public override List<SystemsResultType> AvailableResults
		{
			get
			{
				return new List<SystemsResultType>
				{
					SystemsResultType.FlowRate,
					SystemsResultType.Pressure,
					SystemsResultType.Temperature,
					SystemsResultType.ElectricalDemand,
				};
			}
		}

		public tpdElectricalGroupType ElectricalGroupType
		{
			get
			{
				// The COM property can come back as a plain int, so that case is cast to the enum
				// before it is returned.
				dynamic groupType = COMComponent.ElectricalGroupType;
				if (groupType is int)
					return (tpdElectricalGroupType)groupType;
				return groupType;
			}
			set { COMComponent.ElectricalGroupType = value; }
		}

		public override double[] GetResultsData(SystemsResultType result, tpdResultsPeriod period, tpdCombinerType combiner)
		{
			int colIndex;
			switch (result)
			{
				case SystemsResultType.FlowRate:
				case SystemsResultType.Pressure:
				case SystemsResultType.Temperature:
					colIndex = GetPlantBaseColumnIndex(result);
					break;
				case SystemsResultType.ElectricalDemand:
					colIndex = 4;
					break;
				default:
					// Any result missing from AvailableResults ends up here, so the switch and
					// that list must change together.
					throw new ArgumentException($"{result.ToFullString()} is not listed as a result for a {Type.ToFullString()}");
			}
			return COMHelpers.GetResultsDataFromSystems(COMComponent, colIndex, period, combiner);
		}

		public ElectricalGroup(TPD.ElectricalGroup group) 
			: base(SystemsComponentType.ElectricalCollection, (TPD.PlantGroup)group) { }
	}
}
