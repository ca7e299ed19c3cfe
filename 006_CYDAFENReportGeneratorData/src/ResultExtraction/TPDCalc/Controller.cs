/*
 * Wraps a TPD controller and forwards its settings to the wrapped object: name, type, sensor kind,
 * setpoint values, setback values, code and flags. It also links the controller into a system:
 * sensor arcs to ducts or component ports, control arcs to components and chain arcs to other
 * controllers, plus day types, a schedule, profiles and a position. Raw TPD results are wrapped in
 * the matching classes. Profile, schedule, day type, position, group and sensor arc property
 * lookups turn a null into null, while the indexed arc getters wrap whatever comes back.
 */
using System;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc
{
    public class Controller
    {
        /// <summary>
        /// The raw controller, which AddChainArc reads from the other controller to link the two.
        /// </summary>
        public TPD.Controller COMController { get; }

        public string Name
        {
            get
            {
                return COMController.Name;
            }
            set
            {
                COMController.Name = value;
            }
        }
        public string Description
        {
            get
            {
                return COMController.Description;
            }
            set
            {
                COMController.Description = value;
            }
        }
        /// <summary>
        /// Control, sensor and sensor preset types are the raw TPD enums, passed through without
        /// mapping.
        /// </summary>
        public TPD.tpdControlType ControlType
        {
            get
            {
                return COMController.ControlType;
            }
            set
            {
                COMController.ControlType = value;
            }
        }
        public TPD.tpdSensorType SensorType
        {
            get
            {
                return COMController.SensorType;
            }
            set
            {
                COMController.SensorType = value;
            }
        }
        public TPD.tpdSensorPresetType SensorPresetType
        {
            get
            {
                return COMController.SensorPresetType;
            }
            set
            {
                COMController.SensorPresetType = value;
            }
        }
        /// <summary>
        /// These values, like every property here, pass straight to the wrapped controller on get
        /// and set, with no caching or range check in this class.
        /// </summary>
        public double Setpoint
        {
            get
            {
                return COMController.Setpoint;
            }
            set
            {
                COMController.Setpoint = value;
            }
        }
        public double Gradient
        {
            get
            {
                return COMController.Gradient;
            }
            set
            {
                COMController.Gradient = value;
            }
        }
        public double Band
        {
            get
            {
                return COMController.Band;
            }
            set
            {
                COMController.Band = value;
            }
        }
        public double Min
        {
            get
            {
                return COMController.Min;
            }
            set
            {
                COMController.Min = value;
            }
        }
        public double Max
        {
            get
            {
                return COMController.Max;
            }
            set
            {
                COMController.Max = value;
            }
        }
        /// <summary>
        /// The setback values are separate properties on the wrapped controller from Setpoint,
        /// Band, Gradient, Min and Max; setting one set does not touch the other here.
        /// </summary>
        public double SetbackSetpoint
        {
            get
            {
                return COMController.SetbackSetpoint;
            }
            set
            {
                COMController.SetbackSetpoint = value;
            }
        }
        public double SetbackBand
        {
            get
            {
                return COMController.SetbackBand;
            }
            set
            {
                COMController.SetbackBand = value;
            }
        }
        public double SetbackGradient
        {
            get
            {
                return COMController.SetbackGradient;
            }
            set
            {
                COMController.SetbackGradient = value;
            }
        }
        public double SetbackMin
        {
            get
            {
                return COMController.SetbackMin;
            }
            set
            {
                COMController.SetbackMin = value;
            }
        }
        public double SetbackMax
        {
            get
            {
                return COMController.SetbackMax;
            }
            set
            {
                COMController.SetbackMax = value;
            }
        }
        public string Code
        {
            get
            {
                return COMController.Code;
            }
            set
            {
                COMController.Code = value;
            }
        }
        public int Flags
        {
            get
            {
                return COMController.Flags;
            }
            set
            {
                COMController.Flags = value;
            }
        }

        /// <summary>
        /// A null from the wrapped controller reads as null. Setting needs a non-null arc, since
        /// the setter reads its COMArc.
        /// </summary>
        public SensorArc SensorArc1
        {
            get
            {
                var comp = COMController.SensorArc1;
                if (comp == null)
                {
                    return null;
                }
                else
                {
                    return new SensorArc(comp);
                }
            }
            set
            {
                COMController.SensorArc1 = value.COMArc;
            }
        }
        /// <summary>
        /// The same null rule as SensorArc1, applied to the second sensor slot.
        /// </summary>
        public SensorArc SensorArc2
        {
            get
            {
                var comp = COMController.SensorArc2;
                if (comp == null)
                {
                    return null;
                }
                else
                {
                    return new SensorArc(comp);
                }
            }
            set
            {
                COMController.SensorArc2 = value.COMArc;
            }
        }


        /// <summary>
        /// The result is wrapped with no null check, so a null system reaches the AirSideSystem
        /// constructor.
        /// </summary>
        public AirSideSystem GetSystem()
        {
            return new AirSideSystem(COMController.GetSystem());
        }
        public CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide.ComponentGroup GetGroup()
        {
            var comp = COMController.GetGroup();
            if (comp == null)
            { return null; }

            return new CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide.ComponentGroup(comp);
        }
        /// <summary>
        /// There is no null check, so if the wrapped controller returns null for this index, the
        /// ControlArc constructor throws ArgumentNullException.
        /// </summary>
        public ControlArc GetControlArc(int index)
        {
            return new ControlArc(COMController.GetControlArc(index));
        }

        public ControlArc AddControlArc(CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide.SystemComponent component)
        {
            if (component == null)
                throw new ArgumentNullException(nameof(component));

            // The explicit cast throws InvalidCastException when the wrapper's COMComponent is not
            // a TPD.SystemComponent.
            return new ControlArc(COMController.AddControlArc((TPD.SystemComponent)component.COMComponent));
        }

        /// <summary>
        /// dayType must be non-null because its COMDayType is read; the same holds for
        /// RemoveDayType and for the schedule passed to SetSchedule.
        /// </summary>
        public void AddDayType(PlantDayType dayType)
        {
            COMController.AddDayType(dayType.COMDayType);
        }

        public void RemoveDayType(PlantDayType dayType)
        {
            COMController.RemoveDayType(dayType.COMDayType);
        }
        /// <summary>
        /// index is passed unchanged as an object to the wrapped controller, and a null result
        /// comes back as null.
        /// </summary>
        public PlantDayType GetDayType(Object index)
        {
            TPD.PlantDayType dayType = COMController.GetDayType(index);
            if (dayType == null)
            {
                return null;
            }
            return new PlantDayType(dayType);
        }
        public Int32 GetDayTypeCount()
        {
            return COMController.GetDayTypeCount();
        }
        public void RemoveSchedule()
        {
            COMController.RemoveSchedule();
        }
        public void SetSchedule(PlantSchedule sched)
        {
            COMController.SetSchedule(sched.COMSchedule);
        }
        public PlantSchedule GetSchedule()
        {
            TPD.PlantSchedule schedule = COMController.GetSchedule();
            if (schedule == null)
            {
                return null;
            }
            return new PlantSchedule(schedule);
        }

        /// <summary>
        /// GetProfile and GetSetbackProfile both map a null profile to null rather than to an empty
        /// wrapper.
        /// </summary>
        public ControllerProfileData GetProfile()
        {
            TPD.ControllerProfileData controllerProfile = COMController.GetProfile();
            if (controllerProfile == null)
            {
                return null;
            }
            return new ControllerProfileData(controllerProfile);
        }

        public ControllerProfileData GetSetbackProfile()
        {
            TPD.ControllerProfileData controllerProfile = COMController.GetSetbackProfile();
            if (controllerProfile == null)
            {
                return null;
            }
            return new ControllerProfileData(controllerProfile);
        }
        /// <summary>
        /// The three counts are Int64, while the indexed getters take int, so an index must be
        /// narrowed before use.
        /// </summary>
        public Int64 GetSensorArcCount()
        {
            return COMController.GetSensorArcCount();
        }
        public Int64 GetChainArcCount()
        {
            return COMController.GetChainArcCount();
        }
        public Int64 GetControlArcCount()
        {
            return COMController.GetControlArcCount();
        }
        public void SetPosition(Int32 x, Int32 y)
        {
            COMController.SetPosition(x, y);
        }
        /// <summary>
        /// A null position comes back as null; SetPosition takes the same x and y as Int32 values.
        /// </summary>
        public TasPosition GetPosition()
        {
            TPD.TasPosition position = COMController.GetPosition();
            if (position == null)
            {
                return null;
            }
            return new TasPosition(position);
        }
        /// <summary>
        /// Wraps whatever the wrapped controller returns for the index, with no null check here.
        /// </summary>
        public SensorArc GetSensorArc(int index)
        {
            return new SensorArc(COMController.GetSensorArc(index));
        }
        public SensorArc AddSensorArc(Duct duct)
        {
            if (duct == null)
                throw new ArgumentNullException(nameof(duct));

            // The guard makes a null duct throw ArgumentNullException rather than a
            // NullReferenceException on duct.COMDuct.
            return new SensorArc(COMController.AddSensorArc(duct.COMDuct));
        }

        public SensorArc AddSensorArcToComponent(CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide.SystemComponent comp, Int32 portnum)
        {
            if (comp == null)
                throw new ArgumentNullException(nameof(comp));

            // portnum is passed unchanged as the port number, and the cast follows the same
            // InvalidCastException rule as AddControlArc.
            return new SensorArc(COMController.AddSensorArcToComponent((TPD.SystemComponent)comp.COMComponent, portnum));
        }

        /// <summary>
        /// Chain arcs are returned as ControlArc; as with GetControlArc, a null from the wrapped
        /// controller makes the ControlArc constructor throw.
        /// </summary>
        public ControlArc GetChainArc(int index)
        {
            return new ControlArc(COMController.GetChainArc(index));
        }
        public ControlArc AddChainArc(Controller cont)
        {
            if (cont == null)
                throw new ArgumentNullException(nameof(cont));

            // Links this controller to cont through their raw COM objects; cont must be non-null,
            // which the guard checks first.
            return new ControlArc(COMController.AddChainArc(cont.COMController));
        }


        public Controller(TPD.Controller controller)
        {
            // Rejecting null here lets every member use COMController without its own check.
            COMController = controller ?? throw new ArgumentNullException(nameof(controller));
        }
    }
}
