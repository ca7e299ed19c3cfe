/*
 * Wraps a TPD plant controller. It exposes the setpoint, band, gradient and limit values for
 * normal and setback operation, along with the sensor, control and chain arcs, the schedule and
 * day types, and the controller's position. Every property reads and writes the COM object in
 * COMCont directly. The Add methods reject a null argument, unwrap it, call the matching COM
 * method and wrap the new arc returned. The Get methods wrap their result on each call and map
 * null to null for optional links such as the schedule, profiles, group and position.
 */
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;
using System;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc
{
	public class PlantController
	{
		/// <summary>
		/// Assigned once by the constructor, which throws on null.
		/// </summary>
		public TPD.PlantController COMCont { get; }

		public string Name { get => COMCont.Name; set => COMCont.Name = value; }
		public string Description { get => COMCont.Description; set => COMCont.Description = value; }
		public TPD.tpdControlType ControlType { get => COMCont.ControlType; set => COMCont.ControlType = value; }
		public TPD.tpdSensorType SensorType { get => COMCont.SensorType; set => COMCont.SensorType = value; }
		public TPD.tpdSensorPresetType SensorPresetType { get => COMCont.SensorPresetType; set => COMCont.SensorPresetType = value; }
		public double Setpoint { get => COMCont.Setpoint; set => COMCont.Setpoint = value; }
		public double Gradient { get => COMCont.Gradient; set => COMCont.Gradient = value; }
		public double Band { get => COMCont.Band; set => COMCont.Band = value; }
		public double Min { get => COMCont.Min; set => COMCont.Min = value; }
		public double Max { get => COMCont.Max; set => COMCont.Max = value; }
		public double SetbackSetpoint { get => COMCont.SetbackSetpoint; set => COMCont.SetbackSetpoint = value; }
		public double SetbackBand { get => COMCont.SetbackBand; set => COMCont.SetbackBand = value; }
		public double SetbackGradient { get => COMCont.SetbackGradient; set => COMCont.SetbackGradient = value; }
		public double SetbackMin { get => COMCont.SetbackMin; set => COMCont.SetbackMin = value; }
		public double SetbackMax { get => COMCont.SetbackMax; set => COMCont.SetbackMax = value; }
		public string Code { get => COMCont.Code; set => COMCont.Code = value; }
		/// <summary>
		/// The COM object stores flags as an int. The property casts to and from
		/// tpdControllerFlags, so combined flag values pass through as their integer bits.
		/// </summary>
		public TPD.tpdControllerFlags Flags { get => (TPD.tpdControllerFlags)COMCont.Flags; set => COMCont.Flags = (int)value; }

		/// <summary>
		/// A null COM arc reads as null; otherwise each read builds a new PlantSensorArc. The
		/// setter stores the COM arc taken from the given wrapper.
		/// </summary>
		public PlantSensorArc SensorArc1 { get => COMCont.SensorArc1 is null ? null : new PlantSensorArc(COMCont.SensorArc1); set => COMCont.SensorArc1 = value.COMArc; }
		public PlantSensorArc SensorArc2 { get => COMCont.SensorArc2 is null ? null : new PlantSensorArc(COMCont.SensorArc2); set => COMCont.SensorArc2 = value.COMArc; }

		public PlantRoom GetPlantRoom()
		{
			return new PlantRoom(COMCont.GetPlantRoom());
		}

		public PlantSchedule GetSchedule()
		{
			TPD.PlantSchedule sched = COMCont.GetSchedule();
			return sched is null ? null : new PlantSchedule(sched);
		}

		public void RemoveSchedule()
		{
			COMCont.RemoveSchedule();
		}

		public void SetSchedule(PlantSchedule sched)
		{
			// The wrapper is unwrapped to COMSchedule before the COM call, so a null sched throws
			// NullReferenceException.
			COMCont.SetSchedule(sched.COMSchedule);
		}

		public int GetDayTypeCount()
		{
			return COMCont.GetDayTypeCount();
		}

		public PlantDayType GetDayType(object index)
		{
			// index is passed to the COM call as an object, unchanged. A null COM result becomes
			// null instead of a wrapper.
			TPD.PlantDayType type = COMCont.GetDayType(index);
			return type is null ? null : new PlantDayType(type);
		}

		public void AddDayType(PlantDayType dayType)
		{
			COMCont.AddDayType(dayType.COMDayType);
		}

		public void RemoveDayType(PlantDayType dayType)
		{
			COMCont.RemoveDayType(dayType.COMDayType);
		}

		public PlantComponentGroup GetGroup()
		{
			TPD.PlantComponentGroup group = COMCont.GetGroup();
			return group is null ? null : new PlantComponentGroup(group);
		}

		public void SetPosition(int x, int y)
		{
			COMCont.SetPosition(x, y);
		}

		public TasPosition GetPosition()
		{
			TPD.TasPosition pos = COMCont.GetPosition();
			return pos is null ? null : new TasPosition(pos);
		}

		public ControllerProfileData GetProfile()
		{
			TPD.ControllerProfileData profile = COMCont.GetProfile();
			return profile is null ? null : new ControllerProfileData(profile);
		}

		public ControllerProfileData GetSetbackProfile()
		{
			TPD.ControllerProfileData sbProfile = COMCont.GetSetbackProfile();
			return sbProfile is null ? null : new ControllerProfileData(sbProfile);
		}

		/// <summary>
		/// The three arc counts come back as long, but the matching getters take int, so a caller
		/// looping over arcs must convert the count.
		/// </summary>
		public long GetSensorArcCount()
		{
			return COMCont.GetSensorArcCount();
		}

		public long GetChainArcCount()
		{
			return COMCont.GetChainArcCount();
		}

		public long GetControlArcCount()
		{
			return COMCont.GetControlArcCount();
		}

		public PlantControlArc GetControlArc(int index)
		{
			return new PlantControlArc(COMCont.GetControlArc(index));
		}

		public PlantControlArc AddControlArc(PlantComponent component)
		{
			if (component is null)
				throw new ArgumentNullException(nameof(component));
			// The null check turns a missing argument into ArgumentNullException. COMComponent is
			// then cast to TPD.PlantComponent, and that cast throws InvalidCastException if the
			// wrapped object is not one.
			return new PlantControlArc(COMCont.AddControlArc((TPD.PlantComponent)component.COMComponent));
		}

		public PlantControlArc GetChainArc(int index)
		{
			return new PlantControlArc(COMCont.GetChainArc(index));
		}

		public PlantControlArc AddChainArc(PlantController cont)
		{
			if (cont is null)
				throw new ArgumentNullException(nameof(cont));
			// Links this controller to another controller, and the COM arc returned is wrapped as
			// a PlantControlArc.
			return new PlantControlArc(COMCont.AddChainArc(cont.COMCont));
		}

		public PlantSensorArc GetSensorArc(int index)
		{
			return new PlantSensorArc(COMCont.GetSensorArc(index));
		}

		public PlantSensorArc AddSensorArc(Pipe pipe)
		{
			if (pipe is null)
				throw new ArgumentNullException(nameof(pipe));
			// Attaches the sensor arc to a pipe, while AddSensorArcToComponent below attaches it
			// to a port on a component.
			return new PlantSensorArc(COMCont.AddSensorArc(pipe.COMPipe));
		}

		public PlantSensorArc AddSensorArcToComponent(PlantComponent comp, int portnum)
		{
			if (comp is null)
				throw new ArgumentNullException(nameof(comp));
			// portnum is passed through without a check, and the component is unwrapped with the
			// same cast as in AddControlArc.
			return new PlantSensorArc(COMCont.AddSensorArcToComponent((TPD.PlantComponent)comp.COMComponent, portnum));
		}

		public PlantController(TPD.PlantController cont)
		{
			COMCont = cont ?? throw new ArgumentNullException(nameof(cont));
		}
	}
}
