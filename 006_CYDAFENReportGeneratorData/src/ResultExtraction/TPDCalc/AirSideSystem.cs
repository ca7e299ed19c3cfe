using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide;
using System;
using System.Collections.Generic;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc
{
    /// <summary>
    /// Wraps one COM air-side system; every property and method reads or writes through to the COM
    /// object, so edits apply directly to the underlying model and nothing is cached here.
    /// </summary>
    public class AirSideSystem
    {
        public TPD.System COMSystem { get; }

        public string Name { get => COMSystem.Name; set => COMSystem.Name = value; }

        public string Description { get => COMSystem.Description; set => COMSystem.Description = value; }

        public string GUID { get => COMSystem.GUID; set => COMSystem.GUID = value; }

        public int Multiplicity { get => COMSystem.Multiplicity; set => COMSystem.Multiplicity = value; }

        public AirSideSystem(TPD.System sys)
        {
            // A null COM object is rejected here, so every other member can dereference COMSystem
            // without checking.
            COMSystem = sys ?? throw new ArgumentNullException("sys");
        }

        /// <summary>
        /// The COM result is passed straight to the PlantRoom constructor without a null check,
        /// unlike the component, label, controller and duct getters.
        /// </summary>
        public PlantRoom GetPlantRoom()
        {
            return new PlantRoom(COMSystem.GetPlantRoom());
        }

        /// <summary>
        /// The GetComponent method retrieves a component in the system.
        /// </summary>
        /// <param name="index">The index of the component to retrieve. This can either be the 0 based index or the name of the component.</param>
        /// <returns>A SystemComponent object if successful or null if no component (of the specified name or 0 based index) exists.</returns>
        public SystemComponent GetComponent(object index)
        {
            // The index is passed through untyped, so either a 0 based int or a component name
            // reaches the COM lookup unchanged.
            var com = COMSystem.GetComponent(index);
            // FindComponentType picks the concrete wrapper type for the COM component, so callers
            // can cast the result to the matching subclass.
            return com == null ? null : SystemComponent.FindComponentType(com, true);
        }

        public SystemComponent GetComponentByGUID(string guid)
        {
            var com = COMSystem.GetComponentByGUID(guid);
            // A GUID that matches nothing yields null rather than an exception, the same as
            // GetComponent.
            return com == null ? null : SystemComponent.FindComponentType(com, true);
        }

        /// <summary>
        /// The GetComponentCount method returns the count of components in the system.
        /// </summary>
        /// <returns>A integer representing the number of components in the system or -1 if an error occurred.</returns>
        public int GetComponentCount()
        {
            // The count comes straight from COM and can be -1 on error, so it should not be used
            // as a loop bound before that is checked.
            return COMSystem.GetComponentCount();
        }

        /// <summary>
        /// The GetLabel method returns a system labels from the zero based index specified.
        /// </summary>
        /// <param name="index">Zero based index of component.</param>
        /// <returns>A SystemLabel object if successful.</returns>
        public SystemLabel GetLabel(int index)
        {
            var lbl = COMSystem.GetLabel(index);
            // A missing label is returned as null instead of being wrapped, because the
            // SystemLabel constructor throws on null.
            return lbl == null ? null : new SystemLabel(lbl);
        }

        /// <summary>
        /// The GetLabelCount method returns the count of System Labels in the system.
        /// </summary>
        /// <returns>A int representing the number of System Labels in the system or -1 if an error occurred.</returns>
        public int GetLabelCount()
        {
            return COMSystem.GetLabelCount();
        }

        /// <summary>
        /// The GetController method retrieves an existing controller in the system.
        /// </summary>
        /// <param name="index">The index of the controller to retrieve. This can either be the 0 based index or the name of the controller.</param>
        /// <returns>A Controller object if successful or null if the controller does not exists.</returns>
        public Controller GetController(object index)
        {
            var con = COMSystem.GetController(index);
            // A missing controller is returned as null instead of being wrapped, because the
            // Controller constructor throws on null.
            return con == null ? null : new Controller(con);
        }

        /// <summary>
        /// The GetControllerCount method returns the count of Controllers in the system.
        /// </summary>
        /// <returns>A int representing the number of Controllers in the system or -1 if an error occurred.</returns>
        public int GetControllerCount()
        {
            return COMSystem.GetControllerCount();
        }

        /// <summary>
        /// The GetDuct method retrieves a duct in the system.
        /// </summary>
        /// <param name="index">The index of the duct to retrieve. This can either be the 0 based index or the name of the duct.</param>
        /// <returns>A Duct object if successful or null if the duct does not exists.</returns>
        public Duct GetDuct(object index)
        {
            var duct = COMSystem.GetDuct(index);
            // A missing duct is returned as null instead of being wrapped, because the Duct
            // constructor throws on null.
            return duct == null ? null : new Duct(duct);
        }

        /// <summary>
        /// The GetDuctCount method returns the count of ducts in the system.
        /// </summary>
        /// <returns>A integer representing the number of ducts in the system or -1 if an error occurred.</returns>
        public int GetDuctCount()
        {
            return COMSystem.GetDuctCount();
        }

        /// <summary>
        /// The AddSystemZone method creates a new System Zone component.
        /// </summary>
        /// <returns>A SystemZone component if successful.</returns>
        public SystemZone AddSystemZone()
        {
            // The Add methods wrap the COM result without a null check, so any constructor that
            // rejects null will throw if COM returns nothing.
            return new SystemZone(COMSystem.AddSystemZone());
        }

        /// <summary>
        /// The AddOptimiser method creates a new Optimiser component.
        /// </summary>
        /// <returns>A Optimiser component if successful.</returns>
        public Optimiser AddOptimiser()
        {
            return new Optimiser(COMSystem.AddOptimiser());
        }

        /// <summary>
        /// The AddExchanger method creates a new Heat Exchanger component.
        /// </summary>
        /// <returns>A Exchanger component if successful.</returns>
        public Exchanger AddExchanger()
        {
            return new Exchanger(COMSystem.AddExchanger());
        }

        /// <summary>
        /// The AddCoolingCoil method creates a new Cooling Coil component.
        /// </summary>
        /// <returns>A CoolingCoil component if successful.</returns>
        public CoolingCoil AddCoolingCoil()
        {
            return new CoolingCoil(COMSystem.AddCoolingCoil());
        }

        /// <summary>
        /// The AddDamper method creates a new Damper component.
        /// </summary>
        /// <returns>A Damper component if successful.</returns>
        public Damper AddDamper()
        {
            return new Damper(COMSystem.AddDamper());
        }

        /// <summary>
        /// The AddDXCoil method creates a new DX Coil component.
        /// </summary>
        /// <returns>A DXCoil component if successful.</returns>
        public DXCoil AddDXCoil()
        {
            return new DXCoil(COMSystem.AddDXCoil());
        }

        /// <summary>
        /// The AddFan method creates a new Fan component.
        /// </summary>
        /// <returns>A Fan component if successful.</returns>
        public Fan AddFan()
        {
            return new Fan(COMSystem.AddFan());
        }

        /// <summary>
        /// The AddHeatingCoil method creates a new Heating Coil component.
        /// </summary>
        /// <returns>A HeatingCoil component if successful.</returns>
        public HeatingCoil AddHeatingCoil()
        {
            return new HeatingCoil(COMSystem.AddHeatingCoil());
        }

        /// <summary>
        /// The AddJunction method creates a new Junction component.
        /// </summary>
        /// <returns>A Junction component if successful.</returns>
        public Junction AddJunction()
        {
            return new Junction(COMSystem.AddJunction());
        }

        /// <summary>
        /// The AddSprayHumidifier method creates a new SprayHumidifier component.
        /// </summary>
        /// <returns>A SprayHumidifier component if successful.</returns>
        public SprayHumidifier AddSprayHumidifier()
        {
            return new SprayHumidifier(COMSystem.AddSprayHumidifier());
        }

        /// <summary>
        /// The AddSteamHumidifier method creates a new SteamHumidifier component.
        /// </summary>
        /// <returns>A SteamHumidifier component if successful.</returns>
        public SteamHumidifier AddSteamHumidifier()
        {
            return new SteamHumidifier(COMSystem.AddSteamHumidifier());
        }

        /// <summary>
        /// The AddDesiccantWheel method creates a new DesiccantWheel component.
        /// </summary>
        /// <returns>A DesiccantWheel component if successful.</returns>
        public DesiccantWheel AddDesiccantWheel()
        {
            return new DesiccantWheel(COMSystem.AddDesiccantWheel());
        }

        /// <summary>
        /// The AddLoadComponent method creates a new LoadComponent component.
        /// </summary>
        /// <returns>A LoadComponent component if successful.</returns>
        public LoadComponent AddLoadComponent()
        {
            return new LoadComponent(COMSystem.AddLoadComponent());
        }

        /// <summary>
        /// The AddController method adds a new Controller to the system.
        /// </summary>
        /// <returns>A Controller object if successful.</returns>
        public Controller AddController()
        {
            return new Controller(COMSystem.AddController());
        }

        /// <summary>
        /// The SetSystemSchedule method assigns a schedule to the system inlet conditions.
        /// </summary>
        /// <param name="schedule"> The PlantSchedule object to assign.</param>
        public void SetSystemSchedule(PlantSchedule schedule)
        {
            // Passing a null schedule throws NullReferenceException here, since COMSchedule is
            // read before the COM call.
            COMSystem.SetSystemSchedule(schedule.COMSchedule);
        }


        /// <summary>
        /// The GetBitmap method generates an internal bitmap of the system.
        /// </summary>
        public bool GetBitmap(string strPath)
        {
            var result = COMSystem.GetBitmap(strPath);
            // COM returns a VT_BOOL style value, which the helper converts to a .NET bool.
            return COMHelpers.ConvertVT_BOOLToBool(result);
        }
        /// <summary>
        /// The GetSimulationData method retrieves simulation data associated with this system.
        /// </summary>
        public TPD.tpdSimulationData GetSimulationData()
        {
            // The COM call returns an untyped object, so the cast throws InvalidCastException if
            // it is not a tpdSimulationData.
            return (TPD.tpdSimulationData)COMSystem.GetSimulationData();
        }

        /// <summary>
        /// The GenerateSchedule method generates a weekly schedule based on the parameters set in the TPDOptions.
        /// </summary>
        /// <param name="occupancyOnly">If true then only generate the occupancy schedule; if false generate all the schedules</param>
        /// <returns>A PlantSchedule object if successful or a null object if an error occurred.</returns>
        public PlantSchedule GenerateSchedule(bool occupancyOnly)
        {
            // The flag is converted to a COM VT_BOOL before the call; a null result means schedule
            // generation failed.
            var result = COMSystem.GenerateSchedule(COMHelpers.ConvertBoolToVT_BOOL(occupancyOnly));
            return result == null ? null : new PlantSchedule(result);
        }

        /// <summary>
        /// The Simulate method performs a simulation of the system.
        /// </summary>
        /// <param name="startHour">The hour to start the simulation. 0 is start of day, 23 is end of day.</param>
        /// <param name="endHour"> The hour to end the simulation. 0 is start of day, 23 is end of day.</param>
        /// <param name="hWnd">Handle to window (value of parent window handle or 0)</param>
        /// <returns>A String containing the results if successful, otherwise a message indicating error(s) occurred during simulation.</returns>
        public string Simulate(int startHour, int endHour, int hWnd)
        {
            // Errors are reported in the returned string rather than thrown, so callers must
            // inspect the text to tell success from failure.
            return COMSystem.Simulate(startHour, endHour, hWnd);
        }

        /// <summary>
        /// The AddGroup method adds the collection of components as a group with specified controllers.
        /// </summary>
        /// <param name="components">A collection of SystemComponents.</param>
        /// <param name="controllers">A collection of controllers.</param>
        /// <returns>A ComponentGroup object if successful.</returns>
        public ComponentGroup AddGroup(List<SystemComponent> components, List<Controller> controllers)
        {

            // An empty list is rejected the same way as null, because a group needs at least one
            // component.
            if (components == null || components.Count == 0)
                throw new ArgumentNullException("components");

            // COM needs a typed array rather than a List, so the components are copied into one in
            // their list order.
            var addArray = new TPD.SystemComponent[components.Count];
            for (int i = 0; i < components.Count; i++)
            {
                addArray[i] = components[i].COMComponent;
            }

            // When there are no controllers, null is sent to COM instead of an empty array.
            TPD.Controller[] controlArray = null;
            if (controllers != null && controllers.Count > 0)
            {
                controlArray = new TPD.Controller[controllers.Count];
                for (int i = 0; i < controllers.Count; i++)
                {
                    controlArray[i] = controllers[i].COMController;
                }
            }

            // A null result from COM is passed back as null rather than wrapped.
            var result = COMSystem.AddGroup(addArray, controlArray);
            return result == null ? null : new ComponentGroup(result);
        }
        /// <summary>
        /// The AddDuct method adds a duct between two components for specified ports.
        /// </summary>
        /// <param name="upstreamComponent">The upstream component.</param>
        /// <param name="upstreamPort">The upstream port on the component</param>
        /// <param name="downstreamComponent">The downstream component.</param>
        /// <param name="downstreamPort">The downstream port on the component</param>
        /// <returns>A Duct object if successful or null if a duct could not be created</returns>
        /// <remarks>If the component being connected to (upstream or downstream) is contained within a component group or 
        /// is a supply air damper, then port 1 is always assumed to be the air inlet (return in the case of a damper). 
        /// This parameter does not apply in these cases.</remarks>
        public Duct AddDuct(SystemComponent upstreamComponent, int upstreamPort, SystemComponent downstreamComponent, int downstreamPort)
        {
            if (upstreamComponent == null)
                throw new ArgumentNullException("upstreamComponent");
            if (downstreamComponent == null)
                throw new ArgumentNullException("downstreamComponent");

            // The casts throw InvalidCastException if a wrapper holds a COM object that is not a
            // TPD.SystemComponent.
            var uComp = (TPD.SystemComponent)upstreamComponent.COMComponent;
            var dComp = (TPD.SystemComponent)downstreamComponent.COMComponent;

            // The null result described in the summary is returned as null instead of being
            // wrapped, because the Duct constructor throws on null.
            var duct = COMSystem.AddDuct(uComp, upstreamPort, dComp, downstreamPort);
            return duct == null ? null : new Duct(duct);
        }

    }
}
