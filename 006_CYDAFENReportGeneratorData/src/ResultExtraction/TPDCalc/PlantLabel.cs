/*
 * Wraps a TPD plant label, forwarding its text, position, direction and size to the COM object.
 * The label may link to a component, a pipe or a controller. Each of those getters returns null
 * when the COM link is null, so a caller should check which one, if any, is set.
 */
using System;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc
{
	public class PlantLabel
	{
		public TPD.PlantLabel COMLabel { get; }
		public string Label { get => COMLabel.Label; set => COMLabel.Label = value; }

		public PlantRoom GetPlantRoom()
		{
			TPD.PlantRoom room = COMLabel.GetPlantRoom();
			return room is null ? null : new PlantRoom(room);
		}

		public PlantComponent GetComponent()
		{
			TPD.PlantComponent comp = COMLabel.GetComponent();
			// A non-null component goes through FindComponentType with true to produce the wrapper
			// returned.
			return comp is null ? null : PlantComponent.FindComponentType(comp, true);
		}

		public Pipe GetPipe()
		{
			TPD.Pipe pipe = COMLabel.GetPipe();
			return pipe is null ? null : new Pipe(pipe);
		}

		public PlantController GetController()
		{
			TPD.PlantController controller = COMLabel.GetController();
			return controller is null ? null : new PlantController(controller);
		}

		public TasPosition GetPosition()
		{
			return new TasPosition(COMLabel.GetPosition());
		}

		public void SetPosition(int x, int y)
		{
			// Position is set as two ints here, but GetPosition returns it wrapped in a
			// TasPosition.
			COMLabel.SetPosition(x, y);
		}

		public TPD.tpdDirection GetDirection()
		{
			return COMLabel.GetDirection();
		}
		public void SetDirection(TPD.tpdDirection direction)
		{
			COMLabel.SetDirection(direction);
		}

		public int GetWidth()
		{
			return COMLabel.GetWidth();
		}

		public int GetHeight()
		{
			return COMLabel.GetHeight();
		}

		public void SetSize(int width, int height)
		{
			// Width and height are set together, while GetWidth and GetHeight read them back
			// separately.
			COMLabel.SetSize(width, height);
		}

		public PlantLabel(TPD.PlantLabel label)
		{
			COMLabel = label ?? throw new ArgumentNullException(nameof(label));
		}
	}
}
