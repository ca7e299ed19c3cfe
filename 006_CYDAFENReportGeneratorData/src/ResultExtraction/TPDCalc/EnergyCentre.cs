using System;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using TPD;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc
{
    /// <summary>
    /// The C# wrapper for an <c>EnergyCentre</c> COM instance.
    /// </summary>
    public class EnergyCentre
    {
        #region ~~~~~~Attributes~~~~~~

        /// <summary>
        /// The COM <c>EnergyCentre</c> instance that this object wraps
        /// </summary>
        public TPD.EnergyCentre COMEnergyCentre { get; }

        /// <summary>
        /// Gets or sets the name of this Energy Centre
        /// </summary>
        /// <value>The name of the Energy Centre</value>
        public string Name
        {
            get => COMEnergyCentre.Name;
            set => COMEnergyCentre.Name = value;
        }

        /// <summary>
        /// Gets or sets the description of this Energy Centre
        /// </summary>
        /// <value>The description of the Energy Centre</value>
        public string Description
        {
            get => COMEnergyCentre.Description;
            set => COMEnergyCentre.Description = value;
        }

        /// <summary>
        /// Gets or sets the source for the external conditions
        /// </summary>
        /// <value>The source of the external conditions</value>
        public tpdExternalConditionsSource ExternalConditionsSource
        {
            get => COMEnergyCentre.ExternalConditionsSource;
            set => COMEnergyCentre.ExternalConditionsSource = value;
        }

        /// <summary>
        /// Gets or sets the model flags for the Energy Centre. These flags affect the operation of the tool
        /// </summary>
        /// <value>The model flags for the Energy Centre</value>
        public tpdEnergyCentreFlags Flags
        {
            // COM stores the flags as a plain int, so they are cast to and from the flags enum;
            // several flags may be combined in one value.
            get => (tpdEnergyCentreFlags) COMEnergyCentre.Flags;
            set => COMEnergyCentre.Flags = (int) value;
        }


        //Things that have get methods in COM
        /// <summary>
        /// Returns a <see cref="ProfileData"/> instance encapsulating the external temperature for the Energy Centre
        /// </summary>
        /// <value>A <c>ProfileData</c> instance</value>
        public ProfileData ExternalTemp => new ProfileData(COMEnergyCentre.ExternalTemp);

        /// <summary>
        /// Returns a <see cref="ProfileData"/> instance encapsulating the external humidity ratio for the Energy Centre
        /// </summary>
        /// <value>A <c>ProfileData</c> instance</value>
        public ProfileData ExternalHumRat => new ProfileData(COMEnergyCentre.ExternalHumRat);

        /// <summary>
        /// Returns a <see cref="ProfileData"/> instance encapsulating the external CO2 concentration for the Energy Centre
        /// </summary>
        /// <value>A <c>ProfileData</c> instance</value>
        public ProfileData ExternalPollutant => new ProfileData(COMEnergyCentre.ExternalPollutant);

        /// <summary>
        /// Returns a <see cref="ProfileData"/> instance encapsulating the external water temperature for the Energy Centre
        /// </summary>
        /// <value>A <c>ProfileData</c> instance</value>
        public ProfileData ExternalWaterTemp => new ProfileData(COMEnergyCentre.ExternalWaterTemp);
        
        /// <summary>
        /// Returns a <see cref="AdditionalDataStore"/> object containing additional data used by the Energy Centre
        /// </summary>
        public AdditionalDataStore DataStore => new AdditionalDataStore(COMEnergyCentre.DataStore);

        #endregion-------------------------

        #region ~~~~~~Methods~~~~~~~~~~~~~

        //Plants
        public int GetPlantRoomCount() => COMEnergyCentre.GetPlantRoomCount();

        /// <summary>
        /// The index is typed as object and handed to COM untouched, so its accepted kinds and base
        /// are set by the COM call; when COM returns null, null is returned instead of throwing in
        /// the wrapper constructor.
        /// </summary>
        public PlantRoom GetPlantRoom(object index)
        {
            TPD.PlantRoom val = COMEnergyCentre.GetPlantRoom(index);

            if (val != null)
                return new PlantRoom(val);
            return null;
        }

        public PlantRoom AddPlantRoom() => new PlantRoom(COMEnergyCentre.AddPlantRoom());


        //TSD's
        public int GetTSDDataCount() => COMEnergyCentre.GetTSDDataCount();

        public TSDData GetTSDData(object index)
        {
            TPD.TSDData val = COMEnergyCentre.GetTSDData(index);

            if (val != null)
                return new TSDData(val);
            return null;
        }

        /// <summary>
        /// The hWnd is passed through to COM as a window handle; this wrapper returns nothing to
        /// show whether the file was added.
        /// </summary>
        public void AddTSDData(string filename, int hWnd) => COMEnergyCentre.AddTSDData(filename, hWnd);


        //Schedules
        public int GetScheduleCount() => COMEnergyCentre.GetScheduleCount();

        public PlantSchedule GetSchedule(object index)
        {
            TPD.PlantSchedule val = COMEnergyCentre.GetSchedule(index);

            if (val != null)
                return new PlantSchedule(val);
            return null;
        }

        /// <summary>
        /// A null from COM becomes null here, so callers must check the result before use.
        /// </summary>
        public PlantSchedule AddSchedule(TPD.tpdScheduleType type)
        {
            TPD.PlantSchedule schedule = COMEnergyCentre.AddSchedule(type);

            return schedule != null ? new PlantSchedule(schedule) : null;
        }


        //DesignConditions
        public int GetDesignConditionCount() => COMEnergyCentre.GetDesignConditionCount();

        public DesignConditionLoad GetDesignCondition(object index)
        {
            TPD.DesignConditionLoad val = COMEnergyCentre.GetDesignCondition(index);
            if (val != null)
                return new DesignConditionLoad(val);
            return null;
        }

        /// <summary>
        /// Checking for null first keeps the wrapper constructor from throwing
        /// ArgumentNullException when COM creates nothing.
        /// </summary>
        public DesignConditionLoad AddDesignCondition()
        {
            TPD.DesignConditionLoad designCondition = COMEnergyCentre.AddDesignCondition();
            if (designCondition != null)
                return new DesignConditionLoad(designCondition);

            return null;
        }


        //Calendar
        public PlantCalendar GetCalendar() => new PlantCalendar(COMEnergyCentre.GetCalendar());


        //FuelSources
        public int GetFuelSourceCount() => COMEnergyCentre.GetFuelSourceCount();

        public FuelSource GetFuelSource(object index)
        {
            TPD.FuelSource val = COMEnergyCentre.GetFuelSource(index);

            if (val != null)
                return new FuelSource(val);
            return null;
        }

        public FuelSource AddFuelSource()
        {
            TPD.FuelSource fuelSource = COMEnergyCentre.AddFuelSource();
            if (fuelSource != null)
                return new FuelSource(fuelSource);

            return null;
        }

        /// <summary>
        /// fs must not be null, since its COMFuel is read before the COM call.
        /// </summary>
        public FuelSource AddFuelSourceFromLib(FuelSource fs)
        {
            TPD.FuelSource fuelSource = COMEnergyCentre.AddFuelSourceFromLib(fs.COMFuel);
            if (fuelSource != null)
                return new FuelSource(fuelSource);

            return null;
        }
        //Fluids
        public int GetFluidCount() => COMEnergyCentre.GetFluidCount();

        public Fluid GetFluid(object index)
        {
            // The COM type is named fluid in lower case and is wrapped by the Fluid class.
            TPD.fluid val = COMEnergyCentre.GetFluid(index);

            if (val != null)
                return new Fluid(val);
            return null;
        }
        public Fluid AddFluid()
        {
            TPD.fluid val = COMEnergyCentre.AddFluid();

            if (val != null)
                return new Fluid(val);
            return null;
        }


        //Various hours
        public int GetPrecondHours() => COMEnergyCentre.GetPrecondHours();
        /// <summary>
        /// These hours come back exactly as COM gives them, without the 1-based shift that
        /// DesignConditionLoad applies to its own start and end hours.
        /// </summary>
        public int GetStartHour() => COMEnergyCentre.GetStartHour();
        public int GetEndHour() => COMEnergyCentre.GetEndHour();
        public int GetSimPrecondHours() => COMEnergyCentre.GetSimPrecondHours();
        public int GetSimStartHour() => COMEnergyCentre.GetSimStartHour();
        public int GetSimEndHour() => COMEnergyCentre.GetSimEndHour();


        //New methods
        public DesignConditionLoad GetNullDesignCondition() => new DesignConditionLoad(COMEnergyCentre.GetNullDesignCondition());
        #endregion-------------------------

        #region Get Results Methods
        /// <summary>
        /// Generates a results graph as a bitmap for this Energy Centre
        /// </summary>
        /// <param name="strPath">The path for the bitmap image to be saved to</param>
        /// <param name="x">The x size of the results graph</param>
        /// <param name="y">The y size of the results graph</param>
        /// <param name="iType">The graph type</param>
        /// <param name="iPeriod">The results period</param>
        /// <param name="RegulatedEnergyOnly">True if only to include regulated energy in the result, false otherwise</param>
        /// <returns>True if bitmap is successfully added, false otherwise</returns>
        public bool GetResultBitmap(string strPath, int x, int y, tpdGraphType iType,
            tpdResultsPeriod iPeriod, bool RegulatedEnergyOnly) =>
            COMHelpers.ConvertVT_BOOLToBool(COMEnergyCentre.GetResultBitmap(strPath, x, y, iType, iPeriod,
                COMHelpers.ConvertBoolToVT_BOOL(RegulatedEnergyOnly)));


        /// <summary>
        /// Generates a result graph as a CSV file for this Energy Centre
        /// </summary>
        /// <param name="strPath">The path of the CSV file to be generated</param>
        /// <param name="iType">The graph type</param>
        /// <param name="iPeriod">The results period</param>
        /// <param name="RegulatedEnergyOnly">True if only to include regulated energy in the result, false otherwise</param>
        /// <param name="PerUnitArea">True if the result is to be <i>Per Unit Area</i>, false otherwise</param>
        /// <returns>True if CSV file is successfully generated, false otherwise</returns>
        public bool GetResultCSV(string strPath, tpdGraphType iType, tpdResultsPeriod iPeriod, bool RegulatedEnergyOnly,
            bool PerUnitArea) =>
            COMHelpers.ConvertVT_BOOLToBool(COMEnergyCentre.GetResultCSV(strPath, iType, iPeriod,
                COMHelpers.ConvertBoolToVT_BOOL(RegulatedEnergyOnly), COMHelpers.ConvertBoolToVT_BOOL(PerUnitArea)));


        /// <summary>
        /// Returns a result set for this Energy Centre, specified by the parameters
        /// </summary>
        /// <param name="iPeriod">TPD Results period</param>
        /// <param name="detailedCatView">True if the categorised consumption results are required for the detailed result, false for small result</param>
        /// <param name="arrPlantRooms">
        /// An array of plant rooms to include for the results. 
        /// If an Empty array is given, then all plant rooms are included. 
        /// If a null value is given, then it is assumed that only Null Plant is included.
        /// </param>
        /// <returns>The result set object</returns>
        public object GetResultSet(tpdResultsPeriod iPeriod, bool perUnitArea, bool detailedCatView, bool regulatedEnergyOnly,
            object arrPlantRooms) =>
            COMEnergyCentre.GetResultSet(iPeriod, COMHelpers.ConvertBoolToVT_BOOL(perUnitArea),
                COMHelpers.ConvertBoolToVT_BOOL(detailedCatView), COMHelpers.ConvertBoolToVT_BOOL(regulatedEnergyOnly),
                arrPlantRooms);
        #endregion

        #region ~~~~~~Constructors~~~~~~~
        /// <summary>
        /// Initialises a new instance of the <c>EnergyCentre</c> wrapper class to wrap the specified COM object
        /// </summary>
        /// <param name="centre">The COM <c>EnergyCentre</c> instance to wrap</param>
        /// <exception cref="ArgumentNullException">Thrown if a "null" value is passed in for the COM object</exception>
        public EnergyCentre(TPD.EnergyCentre centre)
        {
            // Every member reaches COMEnergyCentre, so refusing null here keeps all later calls
            // from failing with a null reference.
            COMEnergyCentre = centre ?? throw new ArgumentNullException(nameof(centre));
        }
        #endregion
    }
}
