using System;

using TPD;
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using System.Collections.Generic;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant
{
    /// <summary>
    /// Represents a generic plant component that can extract data from a systems simulation
    /// </summary>
    public abstract class PlantComponent : IComponent
    {
        #region Abstract properties to implement

        /// <summary>
        /// Returns a list of available results for this component
        /// </summary>
        public abstract List<SystemsResultType> AvailableResults { get; }

        /// <summary>
        /// Returns the results data of this component for the given result type
        /// </summary>
        public abstract double[] GetResultsData(SystemsResultType result, tpdResultsPeriod period, tpdCombinerType combiner);

        #endregion Abstract properties to implement

        #region Properties

        /// <summary>
        /// Returns the COM component that was used to create this object.
        /// </summary>
        public dynamic COMComponent { get; }

        /// <summary>
        /// The type of element in the tree this component is
        /// </summary>
        public SystemsComponentType Type { get; protected set; }

        /// <summary>
        /// Gets/Set the name of the plant component
        /// </summary>
        public string Name
        {
            get => COMComponent?.Name;
            set
            {
                if (COMComponent != null)
                    COMComponent.Name = value;
            }
        }

        /// <summary>
        /// gets/set the description of the plant 
        /// component
        /// </summary>
        public string Description
        {
            get => COMComponent.Description;
            set => COMComponent.Description = value;
        }

        /// <summary>
        /// Gets/Sets the GUID of the plant component.
        /// Should be updated if copied over from a different
        /// project.
        /// </summary>
        public string GUID
        {
            get => COMComponent.GUID;
            set => COMComponent.GUID = value;
        }

        /// <summary>
        /// Gets / Sets the component schedule if it exists.
        /// </summary>
        public PlantSchedule Schedule
        {
            // GetSchedule is called twice, once for the null test and once for the wrapper, so
            // each read makes two COM calls and returns a new PlantSchedule each time; compare
            // schedules by content, not by reference.
            get => COMComponent?.GetSchedule() == null ? null : new PlantSchedule(COMComponent.GetSchedule());
            set
            {
                // A null value is passed straight to SetSchedule as null rather than being routed
                // through RemoveSchedule.
                if(value is null)
                    COMComponent.SetSchedule(null);
                else
                    COMComponent.SetSchedule(value.COMSchedule);
            }
        }

        public string ManufacturerName
        {
            get => COMComponent.ManufacturerName;
            set => COMComponent.ManufacturerName = value;
        }

        public string ProductName
        {
            get => COMComponent.ProductName;
            set => COMComponent.ProductName = value;
        }

        public tpdManufacturerIcon ManufacturerLogo
        {
            get => COMComponent.ManufacturerLogo;
            set => COMComponent.ManufacturerLogo = value;
        }

        #endregion Properties

        #region Methods from interface IPlantComponent6

        public string GetFullName()
        {
            return COMComponent.GetFullName();
        }

        public string GetDynamicName()
        {
            return COMComponent.GetDynamicName();
        }

        /// <summary>
        /// The result is wrapped without a null test, so a component outside a plant room depends
        /// on how PlantRoom handles a null COM object.
        /// </summary>
        public PlantRoom GetPlantRoom()
        {
            return new PlantRoom(COMComponent.GetPlantRoom());
        }

        /// <summary>
        /// Gets the component group that this component is a 
        /// member of.
        /// </summary>
        public PlantComponentGroup GetGroup()
        {
            // Assigning the dynamic result to a typed local converts it at runtime; a COM object
            // that does not implement PlantComponentGroup throws here instead of reaching the null
            // test.
            TPD.PlantComponentGroup comGroup = COMComponent.GetGroup();

            // A component outside any group yields null rather than an empty wrapper.
            if (comGroup == null)
                return null;
            else
                return new PlantComponentGroup(comGroup);
        }

        #endregion Methods from interface IPlantComponent6

        #region Methods from interface FuelUser

        /// <summary>
        /// Gets the fuel desired to use in this component
        /// </summary>
        /// <param name="index">Index of fuel source. Generally this
        /// should always be zero.</param>
        public FuelSource GetFuelSource(int index)
        {
            // Index 0 is the usual fuel slot; an unset fuel comes back as null and is returned as
            // null, not wrapped.
            TPD.FuelSource fuel = COMComponent.GetFuelSource(index);

            if (fuel == null)
                return null;
            else
                return new FuelSource(fuel);
        }

        /// <summary>
        /// Sets the fuel desired to be used in this component.
        /// </summary>
        /// <param name="index">Index of fuel source. Generally this
        /// should always be zero.</param>
        public void SetFuelSource(int index, FuelSource source)
        {
            // Passing a null source clears the fuel at that index, since the null-conditional
            // hands null to the COM call.
            COMComponent.SetFuelSource(index, source?.COMFuel);
        }

        /// <summary>
        /// Returns number of fuels contained in component.
        /// </summary>
        public int GetFuelSourceCount()
        {
            return COMComponent.GetFuelSourceCount();
        }

        #endregion Methods from interface FuelUser

        #region Methods from interface ISystemsComponent6

        /// <summary>
        /// Returns the base height of the component.
        /// </summary>
        public int GetBaseHeight()
        {
            return COMComponent.GetBaseHeight();
        }

        /// <summary>
        /// Returns the base width of the component.
        /// </summary>
        public int GetBaseWidth()
        {
            return COMComponent.GetBaseWidth();
        }

        /// <summary>
        /// Gets the direction in which the component is draw in
        /// </summary>
        public tpdDirection GetDirection()
        {
            // The dynamic result is cast to tpdDirection so callers get a typed enum rather than a
            // dynamic value.
            return (tpdDirection)COMComponent.GetDirection();
        }

        /// <summary>
        /// Sets the direction in which the component is drawn in
        /// </summary>
        /// <param name="direction">Direction in which component will
        /// be drawn</param>
        public void SetDirection(tpdDirection direction)
        {
            COMComponent.SetDirection(direction);
        }

        /// <summary>
        ///  Returns the component's current graphics position.
        /// </summary>
        public TasPosition GetPosition()
        {
            // A new TasPosition is built on each call, so changing it does not move the component;
            // use SetPosition for that.
            return new TasPosition(COMComponent.GetPosition());
        }

        /// <summary>
        /// Sets the current graphics' position of the component.
        /// </summary>
        public void SetPosition(int x, int y)
        {
            COMComponent.SetPosition(x, y);
        }

        /// <summary>
        /// Removes the operation schedule from the component
        /// </summary>
        public void RemoveSchedule()
        {
            COMComponent.RemoveSchedule();
        }

        #endregion Methods from interface ISystemsComponent6

        #region Methods from interface ZoneLoadUser

        /// <summary>
        /// Gets the number of zone loads attached to this component
        /// </summary>
        public int GetZoneLoadCount()
        {
            return COMComponent.GetZoneLoadCount();
        }

        /// <summary>
        /// Gets the zone load by index
        /// </summary>
        /// <param name="index">Index of zone load</param>
        public ZoneLoad GetZoneLoad(int index)
        {
            // Unlike the pipe and arc getters, this wraps the result without a null test; valid
            // indexes are 0 to GetZoneLoadCount() - 1.
            return new ZoneLoad(COMComponent.GetZoneLoad(index));
        }

        /// <summary>
        /// Adds a zone load to this component
        /// </summary>
        /// <param name="zone">Zone load to be attached to this component</param>
        public void AddZoneLoad(ZoneLoad zone)
        {
            // The zone must not be null; its COMZone is read before the COM call.
            COMComponent.AddZoneLoad(zone.COMZone);
        }

        /// <summary>
        /// Removes a zone load from this component
        /// </summary>
        /// <param name="zone">Zone load to be removed fromthis component</param>
        public void RemoveZoneLoad(ZoneLoad zone)
        {
            COMComponent.RemoveZoneLoad(zone.COMZone);
        }

        #endregion Methods from interface ZoneLoadUser

        #region Methods from interface ISystemsComponent11
        #region Input Ports

        /// <summary>
        /// Returns the number of input ports.
        /// </summary>
        /// <remarks>Typically this is only used internally and may be changed with future updates. Use with caution.</remarks>
        public int GetInputPortCount()
        {
            return COMComponent.GetInputPortCount();
        }

        /// <summary>
        /// Returns the number of pipes at a certain input port.
        /// </summary>
        /// <param name="port">Index of the port</param>
        /// <remarks>Typically this is only used internally and may be changed with future updates. Use with caution.</remarks>
        public int GetInputPipeCount(int port)
        {
            return COMComponent.GetInputPipeCount(port);
        }

        /// <summary>
        /// Returns the pipe at a certain port.
        /// </summary>
        /// <param name="port">Index of the port.</param>
        /// <param name="index">Index of the pipe.</param>
        /// <remarks>Typically this is only used internally and may be changed with future updates. Use with caution.</remarks>
        public Pipe GetInputPipe(int port, int index)
        {
            // Port and index are both zero-based here; an empty slot returns null rather than a
            // wrapper around null.
            TPD.Pipe pipe = COMComponent.GetInputPipe(port, index);

            if (pipe == null)
                return null;
            else
                return new Pipe(pipe);
        }
        #endregion Input Ports

        #region Output Ports

        /// <summary>
        /// Returns the number of output ports.
        /// </summary>
        /// <remarks>Typically this is only used internally and may be changed with future updates. Use with caution.</remarks>
        public int GetOutputPortCount()
        {
            return COMComponent.GetOutputPortCount();
        }

        /// <summary>
        /// Returns the number of pipes at a certain output port.
        /// </summary>
        /// <param name="port">Index of the output port.</param>
        /// <remarks>Typically this is only used internally and may be changed with future updates. Use with caution.</remarks>
        public int GetOutputPipeCount(int port)
        {
            return COMComponent.GetOutputPipeCount(port);
        }

        /// <summary>
        /// Returns the pipe at a certain output port.
        /// </summary>
        /// <param name="port">Index of the output port.</param>
        /// <param name="index">Index of the pipe to get.</param>
        /// <remarks>Typically this is only used internally and may be changed with future updates. Use with caution.</remarks>
        public Pipe GetOutputPipe(int port, int index)
        {
            // Mirrors GetInputPipe for output ports, with null returned for an empty slot.
            TPD.Pipe pipe = COMComponent.GetOutputPipe(port, index);

            if (pipe == null)
                return null;
            else
                return new Pipe(pipe);
        }
        #endregion Output Ports

        #region Control Ports

        /// <summary>
        /// Returns the number of control ports.
        /// </summary>
        /// <remarks>Typically this is only used internally and may be changed with future updates. Use with caution.</remarks>
        public int GetControlPortCount()
        {
            return COMComponent.GetControlPortCount();
        }

        /// <summary>
        /// Returns the number of control arcs at a particular control port.
        /// </summary>
        /// <param name="port">Index of the port.</param>
        /// <remarks>Typically this is only used internally and may be changed with future updates. Use with caution.</remarks>
        public int GetControlArcCount(int port)
        {
            return COMComponent.GetControlArcCount(port);
        }

        /// <summary>
        /// Returns the control arc at a certain control port.
        /// </summary>
        /// <param name="port">Index of the port.</param>
        /// <param name="index">Index of the control arc.</param>
        /// <remarks>Typically this is only used internally and may be changed with future updates. Use with caution.</remarks>
        public PlantControlArc GetControlArc(int port, int index)
        {
            // An unconnected control slot returns null.
            TPD.PlantControlArc arc = COMComponent.GetControlArc(port, index);

            if (arc == null)
                return null;
            else
                return new PlantControlArc(arc);
        }
        #endregion Control Ports

        #region Sensor Ports

        /// <summary>
        /// Returns the number of sensor ports.
        /// </summary>
        /// <remarks>Typically this is only used internally and may be changed with future updates. Use with caution.</remarks>
        public int GetSensorPortCount()
        {
            return COMComponent.GetSensorPortCount();
        }

        /// <summary>
        /// Returns the number of sensor arcs at a particular sensor port.
        /// </summary>
        /// <param name="port">Index of the port.</param>
        /// <remarks>Typically this is only used internally and may be changed with future updates. Use with caution.</remarks>
        public int GetSensorArcCount(int port)
        {
            return COMComponent.GetSensorArcCount(port);
        }

        /// <summary>
        /// Returns the sensor arc at a certain sensor port.
        /// </summary>
        /// <param name="port">Index of the port.</param>
        /// <param name="index">Index of the control arc.</param>
        /// <remarks>Typically this is only used internally and may be changed with future updates. Use with caution.</remarks>
        public PlantSensorArc GetSensorArc(int port, int index)
        {
            // An unconnected sensor slot returns null.
            TPD.PlantSensorArc arc = COMComponent.GetSensorArc(port, index);
            if (arc == null)
                return null;
            else
                return new PlantSensorArc(arc);
        }

        #endregion Sensor Ports
        #endregion Methods from interface ISystemsComponent11

        #region Static methods

        /// <summary>
        /// Returns the base column index in a csv file.
        /// Inverted because Excel columns start at 1 and not 0
        /// 
        /// This is used is only for calculations involving values only stored
        /// in base column indexes (flowrate, supply temp, and pressure)
        /// </summary>
        /// <param name="result">Calculation result</param>
        protected int GetPlantBaseColumnIndex(SystemsResultType result)
        {
            // Only flow rate, pressure and temperature have base columns, at 1, 2 and 3; the
            // numbering starts at 1 to match spreadsheet columns. Any other result type throws, so
            // callers must check the result is one of these three first.
            switch (result)
            {
                case SystemsResultType.FlowRate: return 1;
                case SystemsResultType.Pressure: return 2;
                case SystemsResultType.Temperature: return 3;
                default: throw new ArgumentException($"{result.ToFullString()} is not listed a base result for the plant room.");
            }
        }

        /// <summary>
        /// Finds the copy of the system component based on the type of component comComponent is
        /// </summary>
        /// <param name="comComponent">ISystemsComponent6 from which you can find the derived type</param>
        public static PlantComponent FindComponentType(object comComponent, bool throwException = true)
        {
            // Null is rejected even when throwException is false; that flag only controls what
            // happens for a non-null object of an unlisted type, which then returns null instead
            // of throwing.
            if (comComponent == null)
                throw new ArgumentNullException("comComponent");

            // Order matters when one COM interface derives from another: the first matching "is"
            // test wins, so a more specific type must be tested before any type it derives from.
            // Adding a new kind means inserting it above any broader match.
            if (comComponent is TPD.HeatingGroup hgComponent)
                return new HeatingGroup(hgComponent);
            else if (comComponent is TPD.CoolingGroup cgComponent)
                return new CoolingGroup(cgComponent);
            else if (comComponent is TPD.DHWGroup dgComponent)
                return new DHWGroup(dgComponent);
            else if (comComponent is TPD.RefrigerantGroup rgComponent)
                return new RefrigerantGroup(rgComponent);
            else if (comComponent is TPD.SteamGroup sgComponent)
                return new SteamGroup(sgComponent);
            else if (comComponent is TPD.FuelGroup fgComponent)
                return new FuelGroup(fgComponent);
            else if (comComponent is TPD.ElectricalGroup egComponent)
                return new ElectricalGroup(egComponent);
            else if (comComponent is TPD.AbsorptionChiller abComponent)
                return new AbsorptionChiller(abComponent);
            else if (comComponent is TPD.AirSourceHeatPump ashpComponent)
                return new AirSourceHeatPump(ashpComponent);
            else if (comComponent is TPD.BoilerPlant bpComponent)
                return new Boiler(bpComponent);
            else if (comComponent is TPD.Chiller chpComponent)
                return new Chiller(chpComponent);
            else if (comComponent is TPD.CHP chphpComponent)
                return new CHP(chphpComponent);
            else if (comComponent is TPD.CoolingTower coolComponent)
                return new CoolingTower(coolComponent);
            else if (comComponent is TPD.DryCooler dcComponent)
                return new DryCooler(dcComponent);
            else if (comComponent is TPD.HeatExchanger hexComponent)
                return new HeatExchanger(hexComponent);
            else if (comComponent is TPD.HeatPump hpComponent)
                return new HeatPump(hpComponent);
            else if (comComponent is TPD.HorizontalGHE hzgheComponent)
                return new HorizontalGHE(hzgheComponent);
            else if (comComponent is TPD.IceStorageChiller iscComponent)
                return new IceStorageChiller(iscComponent);
            else if (comComponent is TPD.MultiBoiler mbComponent)
                return new MultiBoiler(mbComponent);
            else if (comComponent is TPD.MultiChiller mchComponent)
                return new MultiChiller(mchComponent);
            else if (comComponent is TPD.PipeLossComponent plComponent)
                return new PipeLossComponent(plComponent);
            else if (comComponent is TPD.PlantComponentGroup pcgComponent)
                return new PlantComponentGroup(pcgComponent);
            else if (comComponent is TPD.PlantGroupJunction pjgComponent)
                return new PlantGroupJunction(pjgComponent);
            else if (comComponent is TPD.PlantJunction pjComponent)
                return new PlantJunction(pjComponent);
            else if (comComponent is TPD.Pump pgComponent)
                return new Pump(pgComponent);
            else if (comComponent is TPD.PVPanel pvComponent)
                return new PVPanel(pvComponent);
            else if (comComponent is TPD.SlinkyCoil scComponent)
                return new SlinkyCoil(scComponent);
            else if (comComponent is TPD.SolarPanel sgComponent2)
                return new SolarPanel(sgComponent2);
            else if (comComponent is TPD.SurfaceWaterExchanger swexComponent)
                return new SurfaceWaterExchanger(swexComponent);
            else if (comComponent is TPD.Tank tkComponent)
                return new Tank(tkComponent);
            else if (comComponent is TPD.Valve vlComponent)
                return new Valve(vlComponent);
            else if (comComponent is TPD.GroundSource vertboreComponent)
                return new VerticalBorehole(vertboreComponent);
            else if (comComponent is TPD.WaterSourceChiller wscComponent)
                return new WaterSourceChiller(wscComponent);
            else if (comComponent is TPD.WaterToWaterHeatPump w2wComponent)
                return new WaterToWaterHeatPump(w2wComponent);
            else if (comComponent is TPD.WindTurbine wtComponent)
                return new WindTurbine(wtComponent);
            else if (throwException)
                throw new NotImplementedException("The type of comComponent has not been accounted for in the FindComponentType method");
            else
                return null;
        }

        #endregion Static methods

        #region Constructor

        /// <summary>
        /// The constructor throws on a null COM object, so every instance wraps a non-null
        /// component; the null checks in Name and Schedule never fire for a constructed object,
        /// while the other members rely on this rule.
        /// </summary>
        public PlantComponent(SystemsComponentType type, object comComponent)
        {
            Type = type;
            COMComponent = comComponent ?? throw new ArgumentNullException("comComponent");
        }
        #endregion Constructor

        #region ToString

        /// <summary>
        /// The dynamic name is used as the display text, which makes ToString a COM call each time.
        /// </summary>
        public override string ToString()
        {
            return GetDynamicName();
        }

        #endregion ToString
    }
}
