using System;
using System.Collections.Generic;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;
using CYDAFEN.ReportGenerator.Data.HelperMethods;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc
{
    /// <summary>
    /// The plant contains  plant components (boilers, chillers, pipes, pumps)
    /// connected together to meet the heating and cooling demands of the building. 
    /// A plant may have one or more 'heating systems' pushing heated water around the plant,
    /// and similarly one or more 'chilled water systems'. The plant also may be connected
    /// to the energy centre, and may use the heat networks (primary circuit)
    /// </summary>
    public class PlantRoom
    {
        #region Properties (inc COM Interface Instance)

        /// <summary>
        /// The COM plant room this wrapper forwards every call to. It is set once in the
        /// constructor and is never null.
        /// </summary>
        public TPD.PlantRoom COMPlant { get; }

        /// <summary>
        /// Gets or sets the name
        /// </summary>
        public string Name
        {
            get
            {
                return COMPlant.Name;
            }
            set
            {
                COMPlant.Name = value;
            }
        }

        /// <summary>
        /// Gets or sets the description
        /// </summary>
        public string Description
        {
            get
            {
                return COMPlant.Description;
            }
            set
            {
                COMPlant.Description = value;
            }
        }

        /// <summary>
        /// Returns the GUID attached to this object
        /// </summary>
        public string GUID
        {
            get
            {
                // GUID is a method on the COM object, so each read asks the engine again rather
                // than returning a cached value.
                return COMPlant.GUID();
            }
        }

        #endregion

        #region Methods

        /// <summary>
        /// Gets the energy centre connected to this plant.
        /// </summary>
        public EnergyCentre GetEnergyCentre()
        {
            // The result is wrapped without a null check, unlike the Get methods below, so a plant
            // with no energy centre reaches the EnergyCentre constructor with whatever the engine
            // returned.
            return new EnergyCentre(this.COMPlant.GetEnergyCentre());
        }

        /// <summary>
        /// Gets a system by index or name. Returns NULL if none.
        /// </summary>
        public AirSideSystem GetSystem(object index)
        {
            // The index is passed through as an object, so an integer position or a name string
            // both reach the engine unchanged.
            var resultComSystem = COMPlant.GetSystem(index);

            // A null from the engine means no match for the index or name, and it is passed on as
            // null rather than wrapped.
            if(resultComSystem == null)
            {
                return null;
            }
            else
            {
                return new AirSideSystem(resultComSystem);
            }
        }

        /// <summary>
        /// Gets the count of systems attached to this plant model
        /// </summary>
        public int GetSystemCount()
        {
            return COMPlant.GetSystemCount();
        }

        /// <summary>
        /// Creates a new system and attaches it to this plant model
        /// </summary>
        public AirSideSystem AddSystem()
        {
            // The new system is created inside the engine first, and the wrapper only holds a
            // reference to it.
            var comSystem = COMPlant.AddSystem();
            return new AirSideSystem(comSystem);
        }

        /// <summary>
        /// Removes a system by its GUID. Removes
        /// all inter-object pipes connected to this system
        /// </summary>
        /// <param name="guid"></param>
        public void RemoveSystem(string guid)
        {
            // The engine also removes every pipe between objects that joins this system, so pipe
            // counts and pipe indexes taken earlier are stale after this call.
            COMPlant.RemoveSystem(guid);
        }

        /// <summary>
        /// Gets a heating group contained in this plant
        /// </summary>
        /// <param name="index">Heating Group Index to grab</param>
        /// <returns>The heating group data</returns>
        public CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.HeatingGroup GetHeatingGroup(object index)
        {
            // The index may be a position or a name. Null is returned when the engine finds no
            // group.
            var resultComObject = COMPlant.GetHeatingGroup(index);

            if (resultComObject == null)
            {
                return null;
            }
            else
            {
                return new CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.HeatingGroup(resultComObject);
            }
        }

        /// <summary>
        /// Gets the count of all heating groups used by this plant model
        /// </summary>
        public int GetHeatingGroupCount()
        {
            return COMPlant.GetHeatingGroupCount();
        }

        /// <summary>
        /// Adds a heating group to a plant model
        /// </summary>
        public CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.HeatingGroup AddHeatingGroup()
        {
            var heatingGroup = COMPlant.AddHeatingGroup();
            return new CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.HeatingGroup(heatingGroup);
        }

        /// <summary>
        /// Gets a cooling group contained in this plant
        /// </summary>
        /// <param name="index">Cooling Group Index to grab</param>
        /// <returns>The cooling group data</returns>
        public CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.CoolingGroup GetCoolingGroup(object index)
        {
            var resultComObject = COMPlant.GetCoolingGroup(index);

            if (resultComObject == null)
            {
                return null;
            }
            else
            {
                return new CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.CoolingGroup(resultComObject);
            }
        }

        /// <summary>
        /// Gets the count of all cooling groups used by this plant model
        /// </summary>
        public int GetCoolingGroupCount()
        {
            return COMPlant.GetCoolingGroupCount();
        }

        /// <summary>
        /// Adds a cooling group to a plant model
        /// </summary>
        public CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.CoolingGroup AddCoolingGroup()
        {
            var coolingGroup = COMPlant.AddCoolingGroup();
            return new CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.CoolingGroup(coolingGroup);
        }

        /// <summary>
        /// Gets a dhw group contained in this plant
        /// </summary>
        /// <param name="index">DHW Group Index to grab</param>
        /// <returns>The dhw group data</returns>
        public CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.DHWGroup GetDHWGroup(object index)
        {
            // Same pattern as the other groups: an object index, and null when nothing matches.
            var resultComObject = COMPlant.GetDHWGroup(index);

            if (resultComObject == null)
            {
                return null;
            }
            else
            {
                return new CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.DHWGroup(resultComObject);
            }
        }

        /// <summary>
        /// Gets the count of all dhw groups used by this plant model
        /// </summary>
        public int GetDHWGroupCount()
        {
            return COMPlant.GetDHWGroupCount();
        }

        /// <summary>
        /// Adds a dhw group to a plant model
        /// </summary>
        public CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.DHWGroup AddDHWGroup()
        {
            var dhwGroup = COMPlant.AddDHWGroup();
            return new CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.DHWGroup(dhwGroup);
        }

        /// <summary>
        /// Gets a refrigerant group contained in this plant
        /// </summary>
        /// <param name="index">Refrigerant Group Index to grab</param>
        /// <returns>The refrigerant group data</returns>
        public CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.RefrigerantGroup GetRefrigerantGroup(object index)
        {
            var resultComObject = COMPlant.GetRefrigerantGroup(index);

            if (resultComObject == null)
            {
                return null;
            }
            else
            {
                return new CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.RefrigerantGroup(resultComObject);
            }
        }

        /// <summary>
        /// Gets the count of all refrigerant groups used by this plant model
        /// </summary>
        public int GetRefrigerantGroupCount()
        {
            return COMPlant.GetRefrigerantGroupCount();
        }

        /// <summary>
        /// Adds a refrigerant group to a plant model
        /// </summary>
        public CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.RefrigerantGroup AddRefrigerantGroup()
        {
            var refrigerantGroup = COMPlant.AddRefrigerantGroup();
            return new CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.RefrigerantGroup(refrigerantGroup);
        }

        /// <summary>
        /// Gets a steam group contained in this plant
        /// </summary>
        /// <param name="index">Steam Group Index to grab</param>
        /// <returns>The steam group data</returns>
        public CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.SteamGroup GetSteamGroup(object index)
        {
            // The steam, fuel and electrical getters test for non-null first, but they behave
            // exactly like the groups above.
            var result = COMPlant.GetSteamGroup(index);

            if (result != null)
            {
                return new CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.SteamGroup(result);
            }
            else
            {
                return null;
            }
        }

        /// <summary>
        /// Gets the count of all steam groups used by this plant model
        /// </summary>
        public int GetSteamGroupCount()
        {
            return COMPlant.GetSteamGroupCount();
        }

        /// <summary>
        /// Adds a steam group to a plant model
        /// </summary>
        public CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.SteamGroup AddSteamGroup()
        {
            var steamGroup = COMPlant.AddSteamGroup();
            return new CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.SteamGroup(steamGroup);
        }

        /// <summary>
        /// Gets a fuel group contained in this plant
        /// </summary>
        /// <param name="index">Fuel Group Index to grab</param>
        /// <returns>The fuel group data</returns>
        public CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.FuelGroup GetFuelGroup(object index)
        {
            var result = COMPlant.GetFuelGroup(index);

            if (result != null)
            {
                return new CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.FuelGroup(result);
            }
            else
            {
                return null;
            }
        }

        /// <summary>
        /// Gets the count of all fuel groups used by this plant model
        /// </summary>
        public int GetFuelGroupCount()
        {
            return COMPlant.GetFuelGroupCount();
        }

        /// <summary>
        /// Adds a fuel group to a plant model
        /// </summary>
        public CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.FuelGroup AddFuelGroup()
        {
            var fuelGroup = COMPlant.AddFuelGroup();
            return new CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.FuelGroup(fuelGroup);
        }

        /// <summary>
        /// Gets a electrical group contained in this plant
        /// </summary>
        /// <param name="index">Electrical Group Index to grab</param>
        /// <returns>The electrical group data</returns>
        public CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.ElectricalGroup GetElectricalGroup(object index)
        {
            var result = COMPlant.GetElectricalGroup(index);

            if (result != null)
            {
                return new CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.ElectricalGroup(result);
            }
            else
            {
                return null;
            }
        }

        /// <summary>
        /// Gets the count of all electrical groups used by this plant model
        /// </summary>
        public int GetElectricalGroupCount()
        {
            return COMPlant.GetElectricalGroupCount();
        }

        /// <summary>
        /// Adds a electrical group to a plant model
        /// </summary>
        public CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.ElectricalGroup AddElectricalGroup()
        {
            var electricalGroup = COMPlant.AddElectricalGroup();
            return new CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.ElectricalGroup(electricalGroup);
        }

        /// <summary>
        /// Returns the 'index'th component in the list of components attached to this plant model
        /// type of returned object is a class based on PlantComponent
        /// </summary>
        public PlantComponent GetComponent(object index)
        {
            // Component slots hold many concrete kinds of component. FindComponentType picks the
            // matching PlantComponent subclass, so callers can downcast the result.
            var result = COMPlant.GetComponent(index);

            if (result != null)
            {
                // The true flag is passed on the same way in PlantSensorArc.GetComponent, so both
                // paths build the same wrapper type.
                return PlantComponent.FindComponentType(result, true);
            }
            else
            {
                return null;
            }
        }

        /// <summary>
        /// Gets a count of all components contained in this plant
        /// </summary>
        public int GetComponentCount()
        {
            return COMPlant.GetComponentCount();
        }

        /// <summary>
        /// Gets the ith label present in this plant
        /// </summary>
        /// <param name="index">Index to grab</param>
        /// <returns>Label from this plant</returns>
        public PlantLabel GetLabel(int index)
        {
            // Unlike the other getters, this takes only an int, so labels cannot be looked up by
            // name.
            TPD.PlantLabel temp = COMPlant.GetLabel(index);
            if (temp != null)
                return new PlantLabel(temp);
            else
                return null;
        }

        /// <summary>
        /// Gets a count of all labels contained in this plant model
        /// </summary>
        public int GetLabelCount()
        {
            return COMPlant.GetLabelCount();
        }


        /// <summary>
        /// Gets a controller, by index or name, from this plant
        /// </summary>
        /// <param name="index">Index or Name</param>
        /// <returns>PlantController</returns>
        public PlantController GetController(object index)
        {
            // The index may be a position or a controller name.
            var resultObject = COMPlant.GetController(index);

            if (resultObject != null)
            {
                return new PlantController(resultObject);
            }
            else
            {
                return null;
            }
        }

        /// <summary>
        /// Gets a count of all 'controllers' used by this plant model
        /// </summary>
        public int GetControllerCount()
        {
            return COMPlant.GetControllerCount();
        }

        /// <summary>
        /// Adds a new controller to this plant model
        /// </summary>
        public PlantController AddController()
        {
            TPD.PlantController temp = COMPlant.AddController();
            return new PlantController(temp);
        }

        /// <summary>
        /// Gets the 'ith' pipe in the list of pipes added to the plant
        /// </summary>
        /// <param name="index">Index of pipe to grab</param>
        /// <returns>Pipe in the plant</returns>
        public Pipe GetPipe(int index)
        {
            // The int is boxed to object because the COM signature takes a variant index, even
            // though this wrapper only accepts positions.
            var pipeTemp = COMPlant.GetPipe((object)index);

            if(pipeTemp != null)
            {
                return new Pipe(pipeTemp);
            }
            else
            {
                return null;
            }
        }

        /// <summary>
        /// Gets a count of all pipes used by this plant model
        /// </summary>
        public int GetPipeCount()
        {
            return COMPlant.GetPipeCount();
        }

        /// <summary>
        /// Adds a new boiler to the Plant Room model
        /// </summary>
        public CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.Boiler AddBoiler()
        {
            var boiler = COMPlant.AddBoiler();
            return new CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.Boiler(boiler);
        }

        /// <summary>
        /// Adds a new chiller to the Plant Room model
        /// </summary>
        public CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.Chiller AddChiller()
        {
            var chiller = COMPlant.AddChiller();
            return new CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.Chiller(chiller);
        }

        /// <summary>
        /// Adds a ice storage chiller to the Plant Room model
        /// </summary>
        public CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.IceStorageChiller AddIceStorageChiller()
        {
            var iceStorageChiller = COMPlant.AddIceStorageChiller();
            return new CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.IceStorageChiller(iceStorageChiller);
        }

        /// <summary>
        /// Adds a new chp to the Plant Room model
        /// </summary>
        public CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.CHP AddChp()
        {
            var chp = COMPlant.AddChp();
            return new CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.CHP(chp);
        }

        /// <summary>
        /// Adds a new Valve to the Plant Room model
        /// </summary>
        public CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.Valve AddValve()
        {
            var valve = COMPlant.AddValve();
            return new CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.Valve(valve);
        }

        /// <summary>
        /// Adds a new Pump to the Plant Room model
        /// </summary>
        public CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.Pump AddPump()
        {
            var pump = COMPlant.AddPump();
            return new CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.Pump(pump);
        }

        /// <summary>
        /// Adds a new Tank to the Plant Room model
        /// </summary>
        public CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.Tank AddTank()
        {
            var tank = COMPlant.AddTank();
            return new CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.Tank(tank);
        }

        /// <summary>
        /// Adds a new Junction to the Plant Room model
        /// </summary>
        public CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.PlantJunction AddJunction()
        {
            var junction = COMPlant.AddJunction();
            return new CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.PlantJunction(junction);
        }

        /// <summary>
        /// Adds a new CoolingTower to the Plant Room model
        /// </summary>
        public CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.CoolingTower AddCoolingTower()
        {
            var coolingTower = COMPlant.AddCoolingTower();
            return new CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.CoolingTower(coolingTower);
        }

        /// <summary>
        /// Adds a new SolarPanel to the Plant Room model
        /// </summary>
        public CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.SolarPanel AddSolarPanel()
        {
            var solarPanel = COMPlant.AddSolarPanel();
            return new CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.SolarPanel(solarPanel);
        }

        /// <summary>
        /// Adds a new PVPanel to the Plant Room model
        /// </summary>
        public CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.PVPanel AddPVPanel()
        {
            var pvPanel = COMPlant.AddPVPanel();
            return new CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.PVPanel(pvPanel);
        }

        /// <summary>
        /// Adds a new WindTurbine to the Plant Room model
        /// </summary>
        public CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.WindTurbine AddWindTurbine()
        {
            var WindTurbine = COMPlant.AddWindTurbine();
            return new CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.WindTurbine(WindTurbine);
        }

        /// <summary>
        /// Adds a new HeatPump to the Plant Room model
        /// </summary>
        public CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.HeatPump AddHeatPump()
        {
            var heatPump = COMPlant.AddHeatPump();
            return new CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.HeatPump(heatPump);
        }

        /// <summary>
        /// Adds a new AirSourceHeatPump to the Plant Room model
        /// </summary>
        public CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.AirSourceHeatPump AddAirSourceHeatPump()
        {
            var airSourceHeatPump = COMPlant.AddAirSourceHeatPump();
            return new CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.AirSourceHeatPump(airSourceHeatPump);
        }

        /// <summary>
        /// Adds a new WaterToWaterHeatPump to the Plant Room model
        /// </summary>
        public CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.WaterToWaterHeatPump AddWaterToWaterHeatPump()
        {
            var waterToWaterHeatPump = COMPlant.AddWaterToWaterHeatPump();
            return new CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.WaterToWaterHeatPump(waterToWaterHeatPump);
        }

        /// <summary>
        /// Adds a Water Source Chiller to the Plant
        /// </summary>
        public CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.WaterSourceChiller AddWaterSourceChiller()
        {
            var waterSourceChiller = COMPlant.AddWaterSourceChiller();
            return new CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.WaterSourceChiller(waterSourceChiller);
        }

        /// <summary>
        /// Adds a new heat exchanger to the Plant Room model
        /// </summary>
        public CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.HeatExchanger AddHeatExchanger()
        {
            var heatExchanger = COMPlant.AddHeatExchanger();
            return new CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.HeatExchanger(heatExchanger);
        }

        /// <summary>
        /// Adds a new multi-boiler to the Plant Room model
        /// </summary>
        public CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.MultiBoiler AddMultiBoiler()
        {
            var multiBoiler = COMPlant.AddMultiBoiler();
            return new CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.MultiBoiler(multiBoiler);
        }

        /// <summary>
        /// Adds a new multi-chiller to the Plant Room model
        /// </summary>
        public CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.MultiChiller AddMultiChiller()
        {
            var multiChiller = COMPlant.AddMultiChiller();
            return new CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.MultiChiller(multiChiller);
        }

        /// <summary>
        /// Adds a new AbsorptionChiller to the Plant Room model
        /// </summary>
        public CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.AbsorptionChiller AddAbsorptionChiller()
        {
            var AbsorptionChiller = COMPlant.AddAbsorptionChiller();
            return new CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.AbsorptionChiller(AbsorptionChiller);
        }

        /// <summary>
        /// Adds a new vertical borehole ground source to the Plant Room model
        /// </summary>
        public CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.VerticalBorehole AddVerticalBorehole()
        {
            // The engine method is named AddGroundSource, but the object it returns is wrapped
            // here as a vertical borehole.
            var groundSourceHeatPump = COMPlant.AddGroundSource();
            return new CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.VerticalBorehole(groundSourceHeatPump);
        }

        /// <summary>
        /// Adds a slinky coil ground ground exchanger to the plant
        /// </summary>
        public Components.Plant.SlinkyCoil AddSlinkyCoil()
        {
            var slinky = COMPlant.AddSlinkyCoil();

            return new Components.Plant.SlinkyCoil(slinky);
        }

        /// <summary>
        /// Adds a new DryCooler to the Plant Room model
        /// </summary>
        public CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.DryCooler AddDryCooler()
        {
            var dryCooler = COMPlant.AddDryCooler();
            return new CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.DryCooler(dryCooler);
        }

        /// <summary>
        /// Adds a new PipeLossComponent to the Plant Room model
        /// </summary>
        public CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.PipeLossComponent AddPipeLossComponent()
        {
            var pipeLossComponent = COMPlant.AddPipeLossComponent();
            return new CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.PipeLossComponent(pipeLossComponent);
        }

        /// <summary>
        /// Adds a new surface water exchanger to this model
        /// </summary>
        /// <remarks>Only available from 3.2.40 onwards</remarks>
        public CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.SurfaceWaterExchanger AddSurfaceWaterExchanger()
        {
            // Calling this on an engine build without this method fails at the COM call.
            var surfaceWaterExchanger = COMPlant.AddSurfaceWaterExchanger();
            return new CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.SurfaceWaterExchanger(surfaceWaterExchanger);
        }


        /// <summary>
        /// Adds a horizontal ground heat exchanger to this model
        /// </summary>
        public CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.HorizontalGHE AddHorizontalGHE()
        {
            var groudSource = COMPlant.AddHorizontalGHE();
            return new CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.HorizontalGHE(groudSource);
        }

        /// <summary>
        /// Generates schedules based on logic in the system that this plant model is attached to
        /// </summary>
        public void GenerateSystemSchedules()
        {
            // The schedules come from the attached systems, so run this after the systems are in
            // place.
            COMPlant.GenerateSystemSchedules();
        }

        /// <summary>
        /// Gets a plant sketch diagram as a bitmap
        /// </summary>
        public bool GetBitmap(string strPath)
        {
            // The engine returns a COM VT_BOOL, where true is -1 and not 1, so it goes through the
            // helper instead of a plain cast.
            return COMHelpers.ConvertVT_BOOLToBool(COMPlant.GetBitmap(strPath));
        }


        /// <summary>
        /// Returns the tpdSimulationData type associated with this plant. You can use this structure
        /// To access the heat flow data calculated from results by TPD
        /// </summary>
        ///<remarks>Thie structure does NOT exist after you close this model (in run mode). You should copy/nclone all data in it if you want it to persist.</remarks>
        public TPD.tpdSimulationData GetSimulationData()
        {
            // The returned structure belongs to the engine and lasts only while the model stays
            // open. Copy any values you need before closing.
            return (TPD.tpdSimulationData)COMPlant.GetSimulationData();
        }

        /// <summary>
        /// Aggregates components and controllers together into a group
        /// </summary>
        /// <param name="components">Components to aggregate</param>
        /// <param name="controllers">controllers to aggregate</param>
        /// <returns>Aggregated group</returns>
        public CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.PlantComponentGroup AddGroup(List<CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.PlantComponent> components, List<PlantController> controllers)
        {
            // An empty list throws the same way as null, because a group needs at least one
            // component.
            if(components == null || components.Count == 0)
                throw new ArgumentNullException("components");

            // The COM call takes plain arrays of the raw COM interfaces, so each wrapper is
            // unwrapped into its own slot, keeping the list order.
            TPD.PlantComponent[] tempComponents = new TPD.PlantComponent[components.Count];
            for (int i = 0; i < components.Count; i++)
                tempComponents[i] = components[i].COMComponent;

            TPD.PlantController[] tempControllers;
            // Controllers are optional. An empty list becomes null, which is what the engine
            // receives when there are no controllers.
            if (controllers == null || controllers.Count == 0)
                tempControllers = null;
            else
            {
                tempControllers = new TPD.PlantController[controllers.Count];
                for (int i = 0; i < controllers.Count; i++)
                    tempControllers[i] = controllers[i].COMCont;
            }
                

            var comObject = COMPlant.AddGroup(tempComponents, tempControllers);
            // A null result from the engine is passed back to the caller rather than raising an
            // error.
            if (comObject == null)
                return null;
            return new PlantComponentGroup(comObject);
        }

        /// <summary>
        /// Adds upstream and downstream pipes to this plant model
        /// </summary>
        /// <param name="upstreamComponent">Component that will be upstream of this pipe</param>
        /// <param name="upstreamPort">Port index to connect up</param>
        /// <param name="downstreamComponent">Component that will be downstream of this pipe</param>
        /// <param name="downstreamPort">Port index to connect down</param>
        public CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Pipe AddPipe(CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.PlantComponent upstreamComponent,
            int upstreamPort, CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.PlantComponent downstreamComponent, int downstreamPort)
        {
            if (upstreamComponent == null)
                throw new ArgumentNullException("upstreamComponent");

            if (downstreamComponent == null)
                throw new ArgumentNullException("downstreamComponent");

            // The explicit casts are needed because COMComponent may be typed loosely, and AddPipe
            // expects the exact interface.
            var upComp = (TPD.PlantComponent)upstreamComponent.COMComponent;
            var downComp = (TPD.PlantComponent)downstreamComponent.COMComponent;

            // Ports are indexes on each component, and the engine validates them.
            var returnObject = this.COMPlant.AddPipe(upComp, upstreamPort, downComp, downstreamPort);
            // The result is wrapped without a null check, so a failed connection surfaces in the
            // Pipe constructor.
            return new Pipe(returnObject);
        }

        /// <summary>
        /// Performs a calculation on this plant model. Hour indexing is done from 1
        /// </summary>
        /// <param name="startHour">Start Hour</param>
        /// <param name="endHour">End Hour</param>
        /// <param name="hWnd">Provided should come from calling Process.MainWindowHandle on the TPDGUI to receive progress updates</param>
        /// <returns></returns>
        public string Simulate(int startHour, int endHour, int hWnd)
        {
            // Hours count from 1, so a full year of 8760 hours is Simulate(1, 8760, hWnd). The
            // string returned is the engine's own result text.
            return COMPlant.Simulate(startHour, endHour, hWnd);
        }

        /// <summary>
        /// Every member dereferences COMPlant, so a null plant is rejected here rather than on
        /// first use.
        /// </summary>
        public PlantRoom(TPD.PlantRoom plant)
        {
            COMPlant = plant ?? throw new ArgumentNullException("plant");
        }
        #endregion
    }
}
