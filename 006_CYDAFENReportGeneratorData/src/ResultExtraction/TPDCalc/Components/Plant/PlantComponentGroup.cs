/*
 * Wraps a TPD plant component group so callers can walk its member components, pipes, controllers
 * and group control arcs. Each call forwards to COMComponent, and lookups wrap what it returns in
 * a new wrapper object.
 */
using CYDAFEN.ReportGenerator.Data.Enums;
using System.Collections.Generic;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant
{
	public class PlantComponentGroup : PlantComponent
	{
		/// <summary>
		/// Each access builds a new empty list, so a group offers no result types.
		/// </summary>
		public override List<SystemsResultType> AvailableResults => new List<SystemsResultType>();

		public PlantComponentGroup(TPD.PlantComponentGroup group) : base(SystemsComponentType.PlantComponentGroup, group)
		{

		}

		public int GetComponentCount() => COMComponent.GetComponentCount();
		public PlantComponent GetComponent(int index)
		{
			unchecked
			{
				// The raw member goes to FindComponentType, which picks its wrapper type.
				return FindComponentType(COMComponent.GetComponent(index));
			}
		}

		/// <summary>
		/// Declared with new, so this COM call runs only when the static type is
		/// PlantComponentGroup.
		/// </summary>
		public new int GetMultiplicity() => COMComponent.GetMultiplicity();
		public new void SetMultiplicity(int multiplicity) => COMComponent.SetMultiplicity(multiplicity);

		public int GetPipeCount() => COMComponent.GetPipeCount();
		public Pipe GetPipe(int index) => new Pipe(COMComponent.GetPipe(index));

		public int GetControllerCount() => COMComponent.GetControllerCount();
		public PlantController GetController(int index) => new PlantController(COMComponent.GetController(index));

		public int GetBaseComponentCount() => COMComponent.GetBaseComponentCount();
		public int GetBasePipeCount() => COMComponent.GetBasePipeCount();
		public int GetBaseControllerCount() => COMComponent.GetBaseControllerCount();

		public int GetGroupControlPortCount() => COMComponent.GetGroupControlPortCount();
		public int GetGroupControlArcCount(int port) => COMComponent.GetGroupControlArcCount(port);
		/// <summary>
		/// port runs up to GetGroupControlPortCount, and index up to GetGroupControlArcCount(port).
		/// </summary>
		public PlantControlArc GetGroupControlArc(int port, int index) => new PlantControlArc(COMComponent.GetGroupControlArc(port, index));

		public override double[] GetResultsData(SystemsResultType result, TPD.tpdResultsPeriod period, TPD.tpdCombinerType combiner)
		{
			// Returns null for any result, period or combiner, so callers must check for null.
			return null;
		}
	}
}
