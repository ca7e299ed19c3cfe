/*
 * Exposes a fuel group from the TPD model as a plant component that reports flow rate, pressure,
 * temperature and fuel demand, in the same way as the electrical group. Each result maps to a
 * column index, with the shared plant lookup for the first three and column 4 for fuel demand, and
 * COMHelpers reads that column for the chosen period and combiner.
 */
using System;
using System.Collections.Generic;
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using TPD;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant
{
	public class FuelGroup : PlantGroup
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
					SystemsResultType.FuelDemand,
				};
			}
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
				case SystemsResultType.FuelDemand:
					colIndex = 4;
					break;
				default:
					throw new ArgumentException($"{result.ToFullString()} is not listed as a result for a {Type.ToFullString()}");
			}
			return COMHelpers.GetResultsDataFromSystems(COMComponent, colIndex, period, combiner);
		}

		/// <summary>
		/// Registered as a FuelCollection and handed to the base as a TPD.PlantGroup.
		/// </summary>
		public FuelGroup(TPD.FuelGroup group) : base(SystemsComponentType.FuelCollection, (TPD.PlantGroup)group) { }
	}
}
