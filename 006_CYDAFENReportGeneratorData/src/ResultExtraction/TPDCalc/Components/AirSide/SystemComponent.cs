using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using System;
using System.Collections.Generic;
using TPD;
using PlantGroup = CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.PlantGroup;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide
{
    /// <summary>
    /// Represents a system component in an airside system
    /// </summary>
    public abstract class SystemComponent : IComponent
    {
        /// <summary>
        /// Gets a <see cref="List{SystemsResultType}"/> that represents the results that are able to be retrieved using the
        /// <see cref="GetResultsData(SystemsResultType, tpdResultsPeriod, tpdCombinerType)"/> method for the implementing component
        /// </summary>
        public abstract List<SystemsResultType> AvailableResults { get; }
        
        /// <summary>
        /// Gets the COM object of this instance
        /// </summary>
        public dynamic COMComponent { get; }

        /// <summary>
        /// Gets or sets the name of the component
        /// </summary>
        public string Name 
        {
            get => COMComponent?.Name;
            // The setter skips silently when there is no COM object, while the Description and
            // GUID setters write without that check.
            set { if (COMComponent != null) COMComponent.Name = value; }
        }

        /// <summary>
        /// Gets or sets a description of the system's purpose and behaviours
        /// </summary>
        public string Description 
        {
            get => COMComponent?.Description;
            set => COMComponent.Description = value;
        }

        /// <summary>
        /// Gets or sets the GUID of the system component
        /// </summary>
        public string GUID
        {
            get => COMComponent?.GUID;
            set => COMComponent.GUID = value;
        }

        /// <summary>
        /// Gets or sets the <see cref="PlantSchedule"/> that represents the scheduling features of this system
        /// </summary>
        public PlantSchedule Schedule
        {
            // GetSchedule is called twice, once for the null test and once for the wrapper, so
            // each read of this property makes two COM calls and builds a fresh PlantSchedule.
            get => COMComponent?.GetSchedule() == null ? null : new PlantSchedule(COMComponent.GetSchedule());
            // Passing null unassigns the schedule through SetSchedule(null) instead of
            // dereferencing value.COMSchedule.
            set { if (value == null) COMComponent.SetSchedule(null); else COMComponent.SetSchedule(value.COMSchedule); }
        }

        /// <summary>
        /// Gets the type of system component that this instance represents
        /// </summary>
        public SystemsComponentType Type { get; protected set; }

        /// <summary>
        /// Gets or sets the name of the manufacturer for this system component
        /// </summary>
        public string ManufacturerName
        {
            get => COMComponent.ManufacturerName;
            set => COMComponent.ManufacturerName = value;
        }

        /// <summary>
        /// Gets or sets the name of the specific product for this system component.
        /// </summary>
        public string ProductName
        {
            get => COMComponent.ProductName;
            set => COMComponent.ProductName = value;
        }

        /// <summary>
        /// Gets or sets the manufacturer logo icon of this system component.
        /// </summary>
        public tpdManufacturerIcon ManufacturerLogo
        {
            // The COM member is read through dynamic, so the cast turns the late-bound result into
            // the enum type.
            get => (tpdManufacturerIcon)COMComponent.ManufacturerLogo;
            // The setter goes through the typed TPD.SystemComponent interface instead of dynamic;
            // if the COM object does not implement it, the as cast gives null and the assignment
            // throws NullReferenceException.
            set => (COMComponent as TPD.SystemComponent).ManufacturerLogo = value;
        }

        /// <summary>
        /// Returns a string that contains the manufacturers name and the product name of the given component (if available), else it returns a string containing the generic name of the component
        /// </summary>
        public string GetFullName() =>
            COMComponent.GetFullName();

        /// <summary>
        /// Returns a string that contains the component's generic name and any available properties from the ManufacturerName and ProductName
        /// </summary>
        public string GetDynamicName() =>
            COMComponent.GetDynamicName();

        /// <summary>
        /// Removes the currently assigned schedule from the system component
        /// </summary>
        public void RemoveSchedule() =>
            COMComponent.RemoveSchedule();

        /// <summary>
        /// Retrieves the base height of the component from the X dimension offset.
        /// This value is the measured in mm.
        /// </summary>
        public long GetBaseHeight() =>
            COMComponent.GetBaseHeight();

        /// <summary>
        /// Retrieves the base width of the component from the axis orthogonal to the X dimension offset.
        /// This value is the measured in mm.
        /// </summary>
        public long GetBaseWidth() =>
            COMComponent.GetBaseWidth();

        /// <summary>
        /// Retrieves the direction in which the component flows, this is always <see cref="tpdDirection.tpdIn"/>.
        /// </summary>
        public tpdDirection GetDirection() =>
            (tpdDirection)COMComponent.GetDirection();

        /// <summary>
        /// Sets the direction in which the component flows, this is always <see cref="tpdDirection.tpdIn"/>.
        /// </summary>
        public void SetDirection(tpdDirection direction) =>
            COMComponent.SetDirection((int)direction);

        /// <summary>
        /// Retrieves the x and y offset position of the component respectively, relative to the SystemZones left-bottom corner.
        /// </summary>
        public TasPosition GetPosition() =>
            new TasPosition(COMComponent.GetPosition());

        /// <summary>
        /// Sets the x and y offset position of the component.
        /// </summary>
        public void SetPosition(int x, int y) =>
            COMComponent.SetPosition(x, y);

        /// <summary>
        /// Retrieves the air side system that this system component resides in if it has been placed.
        /// </summary>
        public AirSideSystem GetSystem() =>
            new AirSideSystem(COMComponent.GetSystem());

        /// <summary>
        /// Gets the <see cref="ComponentGroup"/> that this <see cref="SystemComponent"/> resides in,
        /// or returns null if none is found.
        /// </summary>
        public ComponentGroup GetGroup()
        {
            // Assigning the dynamic result to a typed local converts it at runtime, so a non-null
            // value of another type throws here instead of further on.
            TPD.ComponentGroup comGroup = COMComponent.GetGroup();
            if (comGroup == null)
                return null;
            return new ComponentGroup(comGroup);
        }

        #region Main Room Assignment

        /// <summary>
        /// Gets the <see cref="HeatingGroup"/> asociated with this component or returns null if none are found
        /// </summary>
        protected CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.HeatingGroup GetHeatingGroup()
        {
            // A null result means no heating group is assigned; it is returned as null rather than
            // as an empty wrapper. The other group getters follow the same rule.
            TPD.HeatingGroup comGroup = COMComponent.GetHeatingGroup();
            if (comGroup == null)
                return null;
            return new CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.HeatingGroup(comGroup);
        }

        /// <summary>
        /// Sets the heating group for this component
        /// </summary>
        protected void SetHeatingGroup(CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.HeatingGroup group)
        {
            // group is dereferenced without a check, so a null group throws; callers use the
            // Remove method to clear an assignment instead.
            COMComponent.SetHeatingGroup(group.COMComponent);
        }

        /// <summary>
        /// Removes the heating group from this component
        /// </summary>
        protected void RemoveHeatingGroup()
        {
            COMComponent.RemoveHeatingGroup();
        }

        /// <summary>
        /// Gets the <see cref="CoolingGroup"/> asociated with this component or returns null if none are found
        /// </summary>
        protected CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.CoolingGroup GetCoolingGroup()
        {
            // Returns null when no cooling group is assigned.
            TPD.CoolingGroup comGroup = COMComponent.GetCoolingGroup();
            if (comGroup == null)
                return null;
            return new CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.CoolingGroup(comGroup);
        }

        /// <summary>
        /// Sets the cooling group for this component
        /// </summary>
        protected void SetCoolingGroup(CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.CoolingGroup group)
        {
            COMComponent.SetCoolingGroup(group.COMComponent);
        }

        /// <summary>
        /// Removes the cooling group from this component
        /// </summary>
        protected void RemoveCoolingGroup()
        {
            COMComponent.RemoveCoolingGroup();
        }

        /// <summary>
        /// Gets the <see cref="DHWGroup"/> asociated with this component or returns null if none are found
        /// </summary>
        protected CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.DHWGroup GetDHWGroup()
        {
            TPD.DHWGroup comGroup = COMComponent.GetDHWGroup();
            if (comGroup == null)
                return null;
            return new CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.DHWGroup(comGroup);
        }

        /// <summary>
        /// Sets the DHW group for this component
        /// </summary>
        protected void SetDHWGroup(CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.DHWGroup group)
        {
            COMComponent.SetDHWGroup(group.COMComponent);
        }

        /// <summary>
        /// Removes the DHW group from this component
        /// </summary>
        protected void RemoveDHWGroup()
        {
            COMComponent.RemoveDHWGroup();
        }

        /// <summary>
        /// Gets the <see cref="RefrigerantGroup"/> asociated with this component or returns null if none are found
        /// </summary>
        protected CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.RefrigerantGroup GetRefrigerantGroup()
        {
            TPD.RefrigerantGroup comGroup = COMComponent.GetRefrigerantGroup();
            if (comGroup == null)
                return null;
            return new CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.RefrigerantGroup(comGroup);
        }

        /// <summary>
        /// Sets the refrigerant group for this component
        /// </summary>
        protected void SetRefrigerantGroup(CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.RefrigerantGroup group)
        {
            COMComponent.SetRefrigerantGroup(group.COMComponent);
        }

        /// <summary>
        /// Removes the refrigerant group from this component
        /// </summary>
        protected void RemoveRefrigerantGroup()
        {
            COMComponent.RemoveRefrigerantGroup();
        }

        /// <summary>
        /// Gets the <see cref="SteamGroup"/> asociated with this component or returns null if none are found
        /// </summary>
        protected CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.SteamGroup GetSteamGroup()
        {
            TPD.SteamGroup comGroup = COMComponent.GetSteamGroup();
            if (comGroup == null)
                return null;
            return new CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.SteamGroup(comGroup);
        }

        /// <summary>
        /// Sets the steam group for this component
        /// </summary>
        protected void SetSteamGroup(CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.SteamGroup group)
        {
            COMComponent.SetSteamGroup(group.COMComponent);
        }

        /// <summary>
        /// Removes the steam group from this component
        /// </summary>
        protected void RemoveSteamGroup()
        {
            COMComponent.RemoveSteamGroup();
        }

        /// <summary>
        /// Gets the <see cref="FuelGroup"/> asociated with this component or returns null if none are found
        /// </summary>
        protected CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.FuelGroup GetFuelGroup()
        {
            TPD.FuelGroup comGroup = COMComponent.GetFuelGroup();
            if (comGroup == null)
                return null;
            return new CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.FuelGroup(comGroup);
        }

        /// <summary>
        /// Sets the fuel group for this component
        /// </summary>
        protected void SetFuelGroup(CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.FuelGroup group)
        {
            COMComponent.SetFuelGroup(group.COMComponent);
        }

        /// <summary>
        /// Removes the fuel group from this component
        /// </summary>
        protected void RemoveFuelGroup()
        {
            COMComponent.RemoveFuelGroup();
        }

        /// <summary>
        /// Gets the first <see cref="ElectricalGroup"/> asociated with this component or returns null if none are found
        /// </summary>
        protected CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.ElectricalGroup GetElectricalGroup1()
        {
            // Group slot 1 is the electrical group used for heating and for electrical components;
            // slot 2 is separate and is not read by the heating logic.
            TPD.ElectricalGroup comGroup = COMComponent.GetElectricalGroup1();
            if (comGroup == null)
                return null;
            return new CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.ElectricalGroup(comGroup);
        }

        /// <summary>
        /// Sets the first electrical group for this component
        /// </summary>
        protected void SetElectricalGroup1(CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.ElectricalGroup group)
        {
            COMComponent.SetElectricalGroup1(group.COMComponent);
        }

        /// <summary>
        /// Removes the first electrical group from this component
        /// </summary>
        protected void RemoveElectricalGroup1()
        {
            COMComponent.RemoveElectricalGroup1();
        }

        /// <summary>
        /// Gets the second <see cref="ElectricalGroup"/> asociated with this component or returns null if none are found
        /// </summary>
        protected CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.ElectricalGroup GetElectricalGroup2()
        {
            // Slot 2 is independent of slot 1; nothing in this class sets both together.
            TPD.ElectricalGroup comGroup = COMComponent.GetElectricalGroup2();
            if (comGroup == null)
                return null;
            return new CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.ElectricalGroup(comGroup);
        }

        /// <summary>
        /// Sets the second electrical group for this component
        /// </summary>
        protected void SetElectricalGroup2(CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.ElectricalGroup group)
        {
            COMComponent.SetElectricalGroup2(group.COMComponent);
        }

        /// <summary>
        /// Removes the second electrical group from this component
        /// </summary>
        protected void RemoveElectricalGroup2()
        {
            COMComponent.RemoveElectricalGroup2();
        }
        #endregion
        #region Zone Management

        /// <summary>
        /// Returns the number of zone loads present on this component. 
        /// Note that this operation is only valid for a system controller component which sets control on the system. 
        /// </summary>
        public int GetZoneLoadCount() =>
            COMComponent.GetZoneLoadCount();

        /// <summary>
        /// Returns the zone load at the specified index
        /// Note that this operation is only valid for a system controller component which sets control on the system. 
        /// </summary>
        public ZoneLoad GetZoneLoad(int index) =>
            new ZoneLoad(COMComponent.GetZoneLoad(index));

        /// <summary>
        /// Adds the given zone load
        /// Note that this operation is only valid for a system controller component which sets control on the system. 
        /// </summary>
        public void AddZoneLoad(ZoneLoad zone) =>
            COMComponent.AddZoneLoad(zone.COMZone);

        /// <summary>
        /// Removes the zone that the given load resides in from the system
        /// Note that this operation is only valid for a system controller component which sets control on the system. 
        /// </summary>
        /// <param name="zone"></param>
        public void RemoveZoneLoad(ZoneLoad zone) =>
            COMComponent.RemoveZoneLoad(zone.COMZone);

        #endregion

        #region Port Management

        /// <summary>
        /// Retrieves the current number of input ports available to this component
        /// </summary>
        public int GetInputPortCount() =>
            COMComponent.GetInputPortCount();

        /// <summary>
        /// Retrieves the current number of input ducts configured to the specified port
        /// </summary>
        public int GetInputDuctCount(int port) =>
            COMComponent.GetInputDuctCount(port);

        /// <summary>
        /// Retrieves the input duct that resides on the specified port.
        /// </summary>
        public Duct GetInputDuct(int port, int index)
        {
            // The underlying call may give null for an empty slot; that is passed on as null
            // rather than as a wrapper around nothing.
            TPD.Duct comDuct = COMComponent.GetInputDuct(port, index);
            if (comDuct == null)
                return null;
            return new Duct(comDuct);
        }

        /// <summary>
        /// Retrieves the current number of output ports available to the component.
        /// </summary>
        public int GetOutputPortCount() =>
            COMComponent.GetOutputPortCount();

        /// <summary>
        /// Retrieves the current number of output ducts configured to the specified port
        /// </summary>
        public int GetOutputDuctCount(int port) =>
            COMComponent.GetOutputDuctCount(port);

        /// <summary>
        /// Retrieves the output duct that resides on the specified port.
        /// </summary>
        public Duct GetOutputDuct(int port, int index)
        {
            // Same as GetInputDuct: an empty output slot comes back as null, not as a Duct
            // wrapper.
            TPD.Duct comDuct = COMComponent.GetOutputDuct(port, index);
            if (comDuct == null)
                return null;
            return new Duct(comDuct);
        }

        #endregion
        #region Control Arc Management

        /// <summary>
        /// Retrieves the current number of control ports available to this system component
        /// </summary>
        public int GetControlPortCount() =>
            COMComponent.GetControlPortCount();

        /// <summary>
        /// Retrieves the current number of control arcs configured to the specified port
        /// </summary>
        public int GetControlArcCount(int port) =>
            COMComponent.GetControlArcCount(port);

        /// <summary>
        /// Retrieves the control arc that resides on the specified port.
        /// </summary>
        public ControlArc GetControlArc(int port, int index)
        {
            // Returns null when no arc is present at that port and index, so callers should check
            // before use.
            TPD.ControlArc comArc = COMComponent.GetControlArc(port, index);
            if (comArc == null)
                return null;
            return new ControlArc(comArc);
        }

        #endregion
        #region Sensor Arc Management

        /// <summary>
        /// Retrieves the current number of sensor ports available to this component.
        /// </summary>
        public int GetSensorPortCount() =>
            COMComponent.GetSensorPortCount();

        /// <summary>
        /// Retrieves the current number of sensor arcs configured to the specified port
        /// </summary>
        public int GetSensorArcCount(int port) =>
            COMComponent.GetSensorArcCount(port);

        /// <summary>
        /// Deletes all currently configured controllers for this component.
        /// </summary>
        public void DeleteAllControllers() =>
            COMComponent.DeleteAllControllers();

        /// <summary>
        /// Retrieves the sensor arc that resides on the specified port.
        /// </summary>
        public SensorArc GetSensorArc(int port, int index)
        {
            // Returns null when no sensor arc is present at that port and index.
            TPD.SensorArc comArc = COMComponent.GetSensorArc(port, index);
            if (comArc == null)
                return null;
            return new SensorArc(comArc);
        }
        #endregion
        /// <summary>
        /// Gets the index of the data column that contains the result for this system
        /// </summary>
        /// <param name="result"></param>
        protected int GetAirSideBaseColumnIndex(SystemsResultType result)
        {
            // The column index depends only on the result type: FlowRate is column 1 through
            // Pollutant at column 8, so Temperature maps to 3. Any result outside these eight
            // throws, so subclasses must handle their extra results before calling this.
            switch(result)
            {
                case SystemsResultType.FlowRate:
                    return 1;
                case SystemsResultType.Pressure:
                    return 2;
                case SystemsResultType.Temperature:
                    return 3;
                case SystemsResultType.HumidityRatio:
                    return 4;
                case SystemsResultType.RelativeHumidity:
                    return 5;
                case SystemsResultType.Wetbulb:
                    return 6;
                case SystemsResultType.Enthalpy:
                    return 7;
                case SystemsResultType.Pollutant:
                    return 8;
                default:
                    throw new ArgumentException(result.ToFullString() + " is not listed a base result for the plant room.");
            }
        }

        /// <summary>
        /// Gets the <see cref="PlantGroup"/> that's present on this component and controls heating.
        /// This function only checks for <see cref="HeatingGroup"/>, <see cref="ElectricalGroup"/>,
        /// and <see cref="FuelGroup"/> collections, returning the first assigned collection or null, and ignoring all else.
        /// </summary>
        protected PlantGroup GetCollectionForHeating()
        {
            // Get the list of collections that control this component
            // First check for the HeatingGroup
            PlantGroup coll;
            // The order is the priority: a HeatingGroup wins over ElectricalGroup1, which wins
            // over a FuelGroup. If more than one is assigned, only the first found is returned.
            // ElectricalGroup2 and the other group kinds are never consulted.
            if ((coll = GetHeatingGroup()) != null)
                return coll;
            // Then check for the Electrical Group
            if ((coll = GetElectricalGroup1()) != null)
                return coll;
            // Then check for the FuelGroup
            if ((coll = GetFuelGroup()) != null)
                return coll;
            return null;
        }

        /// <summary>
        /// Sets the <see cref="PlantGroup"/> as the primary collection of heating for this component.
        /// This function only sets <see cref="HeatingGroup"/>, <see cref="ElectricalGroup"/>,
        /// and <see cref="FuelGroup"/> collection as appropriate
        /// </summary>
        /// <exception cref="ArgumentException">Occurs when the argument to the group is not one of the 
        /// listed approved types</exception>
        protected void SetCollectionForHeating(PlantGroup collection)
        {
            switch (collection)
            {
                // Setting one heating source clears the other two, so at most one of HeatingGroup,
                // ElectricalGroup1 and FuelGroup stays assigned after this call. That keeps
                // GetCollectionForHeating's first match the one just set.
                case CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.HeatingGroup cast:
                    SetHeatingGroup(cast);
                    RemoveElectricalGroup1();
                    RemoveFuelGroup();
                    break;
                case CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.ElectricalGroup cast:
                    RemoveHeatingGroup();
                    SetElectricalGroup1(cast);
                    RemoveFuelGroup();
                    break;
                case CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.FuelGroup cast:
                    RemoveHeatingGroup();
                    RemoveElectricalGroup1();
                    SetFuelGroup(cast);
                    break;
                default:
                    // A null collection does not match any type pattern and lands in the default
                    // branch; it is treated as a request to clear all three heating groups, not as
                    // an error.
                    if (collection is null)
                    {
                        RemoveHeatingGroup();
                        RemoveElectricalGroup1();
                        RemoveFuelGroup();
                    }
                    else // Collection is an invalid type, throw an exception
                    {
                        // Any other PlantGroup subtype, for example a CoolingGroup or SteamGroup,
                        // is refused here rather than being silently ignored.
                        throw new ArgumentException("Cannot set a " + collection.Type.ToFullString() + " as the primary collection of a " + Type.ToFullString() + ".");
                    }
                    break;
            }
        }

        /// <summary>
        /// Sets the <see cref="PlantGroup"/> as the primary collection of a electrical component for this component
        /// </summary>
        /// <exception cref="ArgumentException">Occurs when the argument to the group is not one of the 
        /// listed approved types</exception>
        protected void SetCollectionForElectricalComponent(PlantGroup collection)
        {
            switch (collection)
            {
                case CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.ElectricalGroup cast:
                    SetElectricalGroup1(cast);
                    break;
                default:
                    // As in SetCollectionForHeating, null clears ElectricalGroup1 and any
                    // non-electrical group throws. Only ElectricalGroup1 is touched;
                    // ElectricalGroup2 is left unchanged.
                    if (collection is null)
                    {
                        RemoveElectricalGroup1();
                    }
                    else // Collection is an invalid type, throw an exception
                    {
                        throw new ArgumentException("Cannot set a " + collection.Type.ToFullString() + " as the primary collection of a " + Type.ToFullString() + ".");
                    }
                    break;
            }
        }

        /// <summary>
        /// Gets the <see cref="PlantGroup"/> that represents the primary collection of this component.
        /// </summary>
        public abstract PlantGroup GetPrimaryCollection();

        /// <summary>
        /// Sets the <see cref="PlantGroup"/> as the primary collection of this component.
        /// This function only sets the <see cref="PlantGroup"/> as the primary collection of this component.
        /// </summary>
        /// <exception cref="ArgumentException">Occurs when the argument to the group is not one of the 
        /// listed approved types</exception>
        public abstract void SetPrimaryCollection(PlantGroup collection);

        /// <summary>
        /// The base implementation of the <see cref="GetPrimaryCollection"/> method
        /// </summary>
        protected PlantGroup BaseGetGroupMethod(Func<PlantGroup> groupMethod)
        {
            // Get the list of collections that control this component
            PlantGroup coll;
            // Returns whatever the delegate yields, null included, so a subclass picks which group
            // getter acts as its primary collection.
            if ((coll = groupMethod()) != null)
                return coll;
            return null;
        }

        /// <summary>
        /// Retrieves an array containing the specified data from a system component
        /// </summary>
        /// <param name="result">The result that will be retrieved</param>
        /// <param name="period">The period per which the result value will be retrieved</param>
        /// <param name="combiner">The method by which the values are combined when there are multiple results</param>
        public abstract double[] GetResultsData(SystemsResultType result, tpdResultsPeriod period, tpdCombinerType combiner);

        #region Constructors

        /// <summary>
        /// Type is fixed here and is otherwise set only by subclasses, so the wrapper's declared
        /// kind does not change when the COM object is modified.
        /// </summary>
        public SystemComponent(SystemsComponentType type, object comComponent)
        {
            Type = type;
            // A null COM object is rejected here, so every member may assume COMComponent is set;
            // the null-conditional reads in Name, Description, GUID and Schedule never see null
            // through this constructor.
            COMComponent = comComponent ?? throw new ArgumentNullException(nameof(comComponent));
        }

        /// <summary>
        /// Maps a raw COM object to its wrapper by runtime type. With throwException false, an
        /// unlisted type yields null instead of an exception, so callers passing false must handle
        /// a null result. A null argument always throws, whatever the flag.
        /// </summary>
        public static SystemComponent FindComponentType(object comComponent, bool throwException = true)
        {
            if (comComponent == null)
                throw new ArgumentNullException(nameof(comComponent));
            // Note this call is allowed to return null
            return comComponent switch
            {
                TPD.HeatingCoil comp => new HeatingCoil(comp),
                TPD.ComponentGroup comp => new ComponentGroup(comp),
                TPD.CoolingCoil comp => new CoolingCoil(comp),
                TPD.DXCoil comp => new DXCoil(comp),
                TPD.Damper comp => new Damper(comp),
                TPD.DesiccantWheel comp => new DesiccantWheel(comp),
                TPD.Exchanger comp => new Exchanger(comp),
                TPD.Fan comp => new Fan(comp),
                TPD.GroupJunction comp => new GroupJunction(comp),
                TPD.Junction comp => new Junction(comp),
                TPD.LoadComponent comp => new LoadComponent(comp),
                TPD.Optimiser comp => new Optimiser(comp),
                TPD.SprayHumidifier comp => new SprayHumidifier(comp),
                TPD.SteamHumidifier comp => new SteamHumidifier(comp),
                TPD.SystemZone comp => new SystemZone(comp),
                // These are zone components
                TPD.Radiator or TPD.FanCoilUnit or TPD.DXCoilUnit or TPD.ChilledBeam 
                    => ZoneComponent.FindZoneComponentType((dynamic)comComponent),
                // This throw exception indicates that there is some functionality that has not been implemented yet
                _ => throwException ? throw new NotImplementedException($"The type of {nameof(comComponent)} has not been accounted for in the {nameof(FindComponentType)} method") : (SystemComponent)null,
            };
            
        }

        #endregion

        /// <summary>
        /// Uses the dynamic name, which includes manufacturer and product when present, so debugger
        /// and list displays match GetDynamicName.
        /// </summary>
        public override string ToString() =>
            GetDynamicName();
    }
}
