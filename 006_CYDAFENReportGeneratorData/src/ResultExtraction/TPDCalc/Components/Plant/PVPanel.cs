/*
 * Wraps a PV panel object from the TPD COM model as a plant component. Its attribute properties
 * read and write straight through COMComponent. Flag attributes are turned into bool whether the
 * COM side returns an int or a bool, and profile or sized attributes are wrapped in a new helper
 * object on each read. GetResultsData turns a result type into a numeric index and hands the
 * extraction to COMHelpers.GetResultsDataFromSystems.
 */
using System;
using System.Collections.Generic;
using CYDAFEN.ReportGenerator.Data.HelperMethods;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant
{
    public class PVPanel : PlantComponent
    {

        /// <summary>
        /// A new list is built on each read, holding exactly the two result types that the switch
        /// in GetResultsData accepts.
        /// </summary>
        public override List<Enums.SystemsResultType> AvailableResults { get { return new List<Enums.SystemsResultType> { Enums.SystemsResultType.GeneratedElectricity,
                                                                                                            Enums.SystemsResultType.Temperature }; } }

        #region Attributes

        public double Multiplicity
        {
            get { return COMComponent.Multiplicity; }
            set { COMComponent.Multiplicity = value; }
        }
        public double Area
        {
            get { return COMComponent.Area; }
            set { COMComponent.Area = value; }
        }
        public double Reflectance
        {
            get { return COMComponent.Reflectance; }
            set { COMComponent.Reflectance = value; }
        }
        public double MinIrradiance
        {
            get { return COMComponent.MinIrradiance; }
            set { COMComponent.MinIrradiance = value; }
        }
        public double NOCT
        {
            get { return COMComponent.NOCT; }
            set { COMComponent.NOCT = value; }
        }
        public double PowerTempCoeff
        {
            get { return COMComponent.PowerTempCoeff; }
            set { COMComponent.PowerTempCoeff = value; }
        }
        public bool UseZoneSurface
        {
            get
            {
                // The COM attribute may come back as an int or as a bool
                dynamic useZoneSurface = COMComponent.UseZoneSurface;
                // A nonzero int counts as true, so 1 or -1 gives true and 0 gives false. Any other
                // value is returned as is, and the dynamic value must convert to bool at runtime.
                if (useZoneSurface is int)
                    return !(useZoneSurface == 0);
                return useZoneSurface;
            }
            set { COMComponent.UseZoneSurface = value; }
        }
        /// <summary>
        /// Each read wraps the current COM value in a new ProfileData, and there is no setter here.
        /// The same holds for the other ProfileData and SizedVariable properties below.
        /// </summary>
        public ProfileData PanelEfficiency
        {
            get { return new ProfileData(COMComponent.PanelEfficiency); }
        }

        public SizedVariable InverterSize
        {
            get { return new SizedVariable(COMComponent.InverterSize); }
        }
        public ProfileData InverterEfficiency
        {
            get { return new ProfileData(COMComponent.InverterEfficiency); }
        }
        public ProfileData Inclination
        {
            get { return new ProfileData(COMComponent.Inclination); }
        }
        public ProfileData Orientation
        {
            get { return new ProfileData(COMComponent.Orientation); }
        }
        public bool UseSTC
        {
            get
            {
                // The COM attribute may come back as an int or as a bool
                dynamic useSTC = COMComponent.UseSTC;
                // The int is handled the same way as in UseZoneSurface, so 0 gives false and any
                // other int gives true.
                if (useSTC is int)
                    return !(useSTC == 0);
                return useSTC;
            }
            set { COMComponent.UseSTC = value; }
        }
        public double OutputAtSTC
        {
            get { return COMComponent.OutputAtSTC; }
            set { COMComponent.OutputAtSTC = value; }
        }
        public double DeratingFactor
        {
            get { return COMComponent.DeratingFactor; }
            set { COMComponent.DeratingFactor = value; }
        }
        #endregion

        /// <summary>
        /// The result type picks the index passed to the COM extraction: GeneratedElectricity maps
        /// to 1 and Temperature maps to 2. Period and combiner are passed through unchanged.
        /// </summary>
        public override double[] GetResultsData(Enums.SystemsResultType result, TPD.tpdResultsPeriod period, TPD.tpdCombinerType combiner)
        {
            int resultIndex;

            switch (result)
            {
                case Enums.SystemsResultType.Temperature:
                    resultIndex = 2;
                    break;
                case Enums.SystemsResultType.GeneratedElectricity:
                    resultIndex = 1;
                    break;
                default:
                    // Result types not in AvailableResults end here, with a message naming both
                    // the requested result and this component's type.
                    throw new ArgumentException(result.ToFullString() + " is not listed as a result for a " + Type.ToFullString());
            }

            // Call method that actually extracts results, returning an array of values.
            return COMHelpers.GetResultsDataFromSystems(COMComponent, resultIndex, period, combiner);
        }

        /// <summary>
        /// Passes the COM object, together with the PV component type, to the base class.
        /// </summary>
        public PVPanel(TPD.PVPanel comComponent) : base(Enums.SystemsComponentType.PV, comComponent)
        { }
    }
}
