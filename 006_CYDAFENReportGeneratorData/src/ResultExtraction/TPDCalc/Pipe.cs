/*
 * Wraps a TPD pipe, exposing its design flow rate, its upstream and downstream component links,
 * its drawing nodes, its fluid and its per-hour temperature, flow rate and pressure. Linked COM
 * objects are wrapped on each call, and a null group or fluid comes back as null. GetResultsData
 * turns a SystemsResultType choice into the integer code that the COM results call takes.
 * AvailableResults lists the same three results that method accepts.
 */
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;
using System;
using System.Collections.Generic;
using static CYDAFEN.ReportGenerator.Data.HelperMethods.ArrayMethods;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc
{
	public class Pipe
	{
		/// <summary>
		/// A new list is built on every read, so changing the returned list does not affect later
		/// reads. Keep it in step with the switch in GetResultsData.
		/// </summary>
		public List<SystemsResultType> AvailableResults =>
			new List<SystemsResultType>
			{
				SystemsResultType.FlowRate,
				SystemsResultType.Pressure,
				SystemsResultType.Temperature
			};

		/// <summary>
		/// Non-null after construction, and every member forwards to it.
		/// </summary>
		public TPD.Pipe COMPipe { get; }

		public double DesignFlowRate { get => COMPipe.DesignFlowRate; set => COMPipe.DesignFlowRate = value; }

		public PlantComponentGroup GetGroup()
		{
			TPD.PlantComponentGroup group = COMPipe.GetGroup();
			return group is null ? null : new PlantComponentGroup(group);
		}

		public PlantRoom GetPlantRoom()
		{
			return new PlantRoom(COMPipe.GetPlantRoom());
		}

		public Fluid GetFluid()
		{
			TPD.fluid f = COMPipe.GetFluid();
			return f is null ? null : new Fluid(f);
		}

		public void SetFluid(Fluid fluid)
		{
			// fluid is dereferenced for COMFluid, so a null argument throws NullReferenceException
			// before the model is touched.
			COMPipe.SetFluid(fluid.COMFluid);
		}

		public int GetDownstreamComponentPort()
		{
			return COMPipe.GetDownstreamComponentPort();
		}

		public int GetUpstreamComponentPort()
		{
			return COMPipe.GetUpstreamComponentPort();
		}

		public PlantComponent GetDownstreamComponent()
		{
			// PlantComponent.FindComponentType receives the COM component with true and produces
			// the wrapper returned; GetUpstreamComponent works the same way.
			return PlantComponent.FindComponentType(COMPipe.GetDownstreamComponent(), true);
		}

		public PlantComponent GetUpstreamComponent()
		{
			return PlantComponent.FindComponentType(COMPipe.GetUpstreamComponent(), true);
		}

		public int GetNodeCount()
		{
			return COMPipe.GetNodeCount();
		}

		public int GetNodePosX(int i)
		{
			return COMPipe.GetNodePosX(i);
		}

		public int GetNodePosY(int i)
		{
			return COMPipe.GetNodePosY(i);
		}

		public void AddNode(int x, int y)
		{
			COMPipe.AddNode(x, y);
		}

		public float GetTemp(int hour)
		{
			return COMPipe.GetTemp(hour);
		}

		public void SetTemp(int hour, float newValue)
		{
			COMPipe.SetTemp(hour, newValue);
		}

		public float GetFlowRate(int hour)
		{
			return COMPipe.GetFlowRate(hour);
		}

		public void SetFlowRate(int hour, float newValue)
		{
			COMPipe.SetFlowRate(hour, newValue);
		}

		public float GetPressure(int hour)
		{
			return COMPipe.GetPressure(hour);
		}

		public void SetPressure(int hour, float newValue)
		{
			COMPipe.SetPressure(hour, newValue);
		}

		public double[] GetResultsData(SystemsResultType result, TPD.tpdResultsPeriod period, TPD.tpdCombinerType combiner)
		{
			int systemsType;
			// Only the three results in AvailableResults map to codes: FlowRate to 1, Pressure to
			// 2 and Temperature to 3. For example, Pressure sends 2 along with the given period
			// and combiner. Any other value throws ArgumentException, with the result named
			// through ToFullString.
			switch (result)
			{
				case SystemsResultType.FlowRate:
					systemsType = 1;
					break;
				case SystemsResultType.Pressure:
					systemsType = 2;
					break;
				case SystemsResultType.Temperature:
					systemsType = 3;
					break;
				default:
					throw new ArgumentException(result.ToFullString() + " is not listed as a result for a Pipe");
			}
			return COMPipe.GetResultsDataFromSystems(systemsType, period, combiner);
		}

		public double[] GetTempHourly()
		{
			// Any exception from the COM call or the conversion is caught and returned as null, so
			// a caller cannot tell a failure from a non-array result.
			try
			{
				Array vals = COMPipe.GetTempHourly() as Array;
				return vals?.ToZeroBasedArray<double>();
			}
			catch (Exception)
			{
				return null;
			}
		}

		public int GetSensorArcCount()
		{
			return COMPipe.GetSensorArcCount();
		}

		public PlantSensorArc GetSensorArc(int index)
		{
			return new PlantSensorArc(COMPipe.GetSensorArc(index));
		}

		public Pipe(TPD.Pipe pipe)
		{
			COMPipe = pipe ?? throw new ArgumentNullException(nameof(pipe));
		}
	}
}
