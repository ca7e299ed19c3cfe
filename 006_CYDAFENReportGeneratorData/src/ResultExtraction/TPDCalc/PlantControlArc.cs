/*
 * Wraps a TPD control arc, the object that PlantController returns when it adds a control or chain
 * link, and exposes the arc's drawing nodes and control port. Each getter wraps the related COM
 * object afresh and maps a null COM result to null.
 */
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;
using System;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc
{
	public class PlantControlArc
	{
		public TPD.PlantControlArc COMArc { get; }

		public int ControlPort { get => COMArc.ControlPort; set => COMArc.ControlPort = value; }

		public int GetNodeCount()
		{
			return COMArc.GetNodeCount();
		}

		public int GetNodePosX(int i)
		{
			return COMArc.GetNodePosX(i);
		}

		public int GetNodePosY(int i)
		{
			return COMArc.GetNodePosY(i);
		}

		public void AddNode(int x, int y)
		{
			COMArc.AddNode(x, y);
		}

		public PlantComponentGroup GetGroup()
		{
			TPD.PlantComponentGroup group = COMArc.GetGroup();
			return group is null ? null : new PlantComponentGroup(group);
		}

		public PlantController GetController()
		{
			// Both controller getters go through ReturnCOMController. A missing controller or
			// chain controller therefore comes back as null, rather than reaching the
			// PlantController constructor, which rejects null.
			return ReturnCOMController(COMArc.GetController());
		}

		public PlantController GetChainController()
		{
			return ReturnCOMController(COMArc.GetChainController());
		}

		public PlantComponent GetComponent()
		{
			TPD.PlantComponent comp = COMArc.GetComponent();
			// A null COM component returns null; otherwise FindComponentType with true produces
			// the wrapper.
			return comp is null ? null : PlantComponent.FindComponentType(comp, true);
		}

		private PlantController ReturnCOMController(TPD.PlantController COMContorller)
		{
			return COMContorller is null ? null : new PlantController(COMContorller);
		}

		public PlantControlArc(TPD.PlantControlArc arc)
		{
			// Same null rule as the other wrappers, written as a conditional expression.
			COMArc = arc is null ? throw new ArgumentNullException(nameof(arc)) : arc;
		}
	}
}
