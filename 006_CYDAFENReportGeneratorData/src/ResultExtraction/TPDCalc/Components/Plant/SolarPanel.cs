using System;
using System.Collections.Generic;
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using TPD;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant
{
    /// <summary>
    /// COM component "SolarPanel" wraped in C# - for external COM components, not the COM components built into TPD
    /// </summary>
    public class SolarPanel : PlantComponent
    {
        /// <summary>
        /// Get the available results for this component - mostly as in the Results >> Systems page in TAS
        /// </summary>
        public override List<SystemsResultType> AvailableResults => new List<SystemsResultType>()
        {
            SystemsResultType.Temperature,
            SystemsResultType.FlowRate,
            SystemsResultType.Pressure,
            SystemsResultType.Generated
        };

        /// <summary>
        /// EtaZero: proportion at zero difference between fluid temperature and ambient temperature
        /// </summary>
        public double EtaZero { get => COMComponent.EtaZero; set => COMComponent.EtaZero = value; }

        /// <summary>
        /// AlphaOne: heat loss multiplier
        /// </summary>
        public double AlphaOne { get => COMComponent.AlphaOne; set => COMComponent.AlphaOne = value; }

        /// <summary>
        /// AlphaTwo: heat loss multiplier related to difference between fluid temperature and ambient temperature
        /// </summary>
        public double AlphaTwo { get => COMComponent.AlphaTwo; set => COMComponent.AlphaTwo = value; }

        /// <summary>
        /// Multiplicity: how many of this solar panel have been set up in parallel. 1 for warm up, calculated for Milp after simulation.
        /// </summary>
        public double Multiplicity { get => COMComponent.Multiplicity; set => COMComponent.Multiplicity = value; }

        /// <summary>
        /// Capacity of a single unit
        /// </summary>
        public double Capacity { get => COMComponent.Capacity; set => COMComponent.Capacity = value; }

        /// <summary>
        /// Design pressure drop. Used to calculate pump power required
        /// </summary>
        public double DesignPressureDrop { get => COMComponent.DesignPressureDrop; set => COMComponent.DesignPressureDrop = value; }

        /// <summary>
        /// NoNegativeLoad: whether negative load is allowed for this solar panel
        /// </summary>
        public bool NoNegativeLoad
        {
            get
            {
                // Read through dynamic so the runtime type can be tested before converting.
                dynamic obj = COMComponent.NoNegativeLoad;
                // The COM property may come back as an int instead of a bool, so any non-zero int
                // is read as true. A non-int value is returned as it stands and must convert to
                // bool at run time, or the dynamic binder throws.
                return obj is int ? (obj != 0) : obj;
            }
            // Writes a bool straight to COM; only the getter allows for an int coming back.
            set => COMComponent.NoNegativeLoad = value;
        }

        /// <summary>
        /// UseZoneSurface: whether zone surface area should be used. Used if the surface is being added on to a building (added to a zone) without any tilt or orientation.
        /// </summary>
        public bool UseZoneSurface
        {
            get
            {
                // Read through dynamic so the runtime type can be tested before converting.
                dynamic obj = COMComponent.UseZoneSurface;
                // Same int-or-bool handling as NoNegativeLoad: non-zero means true, zero means
                // false.
                return obj is int ? (obj != 0) : obj;
            }
            set => COMComponent.UseZoneSurface = value;
        }

        /// <summary>
        /// Area of one single collector
        /// </summary>
        public double Area { get => COMComponent.Area; set => COMComponent.Area = value; }

        /// <summary>
        /// Inclination of panel
        /// </summary>
        public ProfileData Inclination => new ProfileData(COMComponent.Inclination);

        /// <summary>
        /// Orientation of panel
        /// </summary>
        public ProfileData Orientation => new ProfileData(COMComponent.Orientation);

        /// <summary>
        /// Reflectance of panel
        /// </summary>
        public double Reflectance { get => COMComponent.Reflectance; set => COMComponent.Reflectance = value; }

        /// <summary>
        /// DesignFlowPerM2: flow rate per m2, used to calculate design flow rate through the panel for pump power calculation,
        /// as well as the flow rate through the panel for a zero flow condition before a sensible profile can be obtained
        /// </summary>
        public double DesignFlowPerM2 { get => COMComponent.DesignFlowPerM2; set => COMComponent.DesignFlowPerM2 = value; }

        /// <summary>
        /// Tags the wrapper as SystemsComponentType.SolarPanel, so error text and type-based
        /// lookups in the base class refer to this component type.
        /// </summary>
        public SolarPanel(TPD.SolarPanel comComponent) : base(SystemsComponentType.SolarPanel, comComponent)
        {
        }

        /// <summary>
        /// Get a double array of results for this component over a given period
        /// </summary>
        /// <param name="result">System result required</param>
        /// <param name="period">Period type (eg month, full year, zone start)</param>
        /// <param name="combiner">Combiner type (eg sum of results, average of results)</param>
        /// <returns></returns>
        public override double[] GetResultsData(SystemsResultType result, tpdResultsPeriod period, tpdCombinerType combiner)
        {
            // Temperature, FlowRate and Pressure use the plant base column mapping; Generated has
            // no base column, so it is fixed at column 4 here. Any other result type throws,
            // keeping this switch in step with AvailableResults.
            int columnIndex = result switch
            {
                SystemsResultType.Temperature or
                SystemsResultType.FlowRate or
                SystemsResultType.Pressure => GetPlantBaseColumnIndex(result),
                SystemsResultType.Generated => 4,//Generated is calculated separately
                _ => throw new ArgumentException(result.ToFullString() + " is not listed as a result for a " + Type.ToFullString()),
            };
            // The column index, period and combiner are passed on unchanged; the helper reads the
            // values from the systems results.
            return COMHelpers.GetResultsDataFromSystems(COMComponent, columnIndex, period, combiner);
        }
    }
}
