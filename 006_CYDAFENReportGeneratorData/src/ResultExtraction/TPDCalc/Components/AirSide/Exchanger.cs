/*
 * Wraps a TPD COM exchanger as an air-side system component whose settings, flags and profiles
 * read and write straight through to COMComponent. GetResultsData turns each generic result kind
 * listed in AvailableResults into a TPD exchanger result code and hands it to COMHelpers to fetch
 * the series. The two flag properties read the COM Flags integer, change one bit and write the
 * whole integer back. Collection membership goes through the electrical-group helpers, so the
 * primary collection is an electrical group.
 */
using CYDAFEN.ReportGenerator.Data.Enums;
using System;
using System.Collections.Generic;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide
{
    public class Exchanger : SystemComponent
    {
        /// <summary>
        /// A new list is built on every access, so a caller that edits it changes nothing here. Its
        /// sixteen entries match the sixteen cases handled in GetResultsData one for one.
        /// </summary>
        public override List<SystemsResultType> AvailableResults => new List<SystemsResultType>()
        {
            SystemsResultType.FlowRate,
            SystemsResultType.FlowRate2,
            SystemsResultType.Pressure,
            SystemsResultType.Pressure2,
            SystemsResultType.Temperature,
            SystemsResultType.Temperature2,
            SystemsResultType.HumidityRatio,
            SystemsResultType.HumidityRatio2,
            SystemsResultType.RelativeHumidity,
            SystemsResultType.RelativeHumidity2,
            SystemsResultType.Enthalpy,
            SystemsResultType.Enthalpy2,
            SystemsResultType.Pollutant,
            SystemsResultType.Pollutant2,
            SystemsResultType.Load,
            SystemsResultType.ElectricalLoad,
        };

        /// <summary>
        /// Both getter and setter re-read COMComponent.Flags on each call, so setting one flag
        /// keeps whatever other bits are currently set on the COM object.
        /// </summary>
        public bool HeatingOnly { get => GetFlag((TPD.tpdExchangerFlags)COMComponent.Flags, TPD.tpdExchangerFlags.tpdExchangerFlagHeatingOnly); set => SetFlag((TPD.tpdExchangerFlags)COMComponent.Flags, TPD.tpdExchangerFlags.tpdExchangerFlagHeatingOnly, value); }
        public bool AdjustForOptimiser { get => GetFlag((TPD.tpdExchangerFlags)COMComponent.Flags, TPD.tpdExchangerFlags.tpdExchangerFlagAdjustForOptimiser); set => SetFlag((TPD.tpdExchangerFlags)COMComponent.Flags, TPD.tpdExchangerFlags.tpdExchangerFlagAdjustForOptimiser, value); }
        /// <summary>
        /// These hide inherited members of the same name and cast the COM values to the
        /// exchanger-specific TPD enums.
        /// </summary>
        public new TPD.tpdExchangerCalcMethod ExchCalcType { get => (TPD.tpdExchangerCalcMethod)COMComponent.ExchCalcType; set => COMComponent.ExchCalcType = value; }
        public new TPD.tpdExchangerType ExchangerType { get => (TPD.tpdExchangerType)COMComponent.ExchangerType; set => COMComponent.ExchangerType = value; }
        public new TPD.tpdExchangerLatentType ExchLatType { get => (TPD.tpdExchangerLatentType)COMComponent.ExchLatType; set => COMComponent.ExchLatType = value; }
        public new TPD.tpdSetpointMethod SetpointMethod { get => (TPD.tpdSetpointMethod)COMComponent.SetpointMethod; set => COMComponent.SetpointMethod = value; }

        public double HeatTransSurfArea { get => COMComponent.HeatTransSurfArea; set => COMComponent.HeatTransSurfArea = value; }
        public double HeatTransCoeff { get => COMComponent.HeatTransCoeff; set => COMComponent.HeatTransCoeff = value; }

        /// <summary>
        /// Each access builds a fresh ProfileData wrapper around the COM profile, so hold on to the
        /// result rather than re-reading the property in a loop.
        /// </summary>
        public ProfileData SensibleEfficiency => new ProfileData(COMComponent.SensibleEfficiency);
        public ProfileData LatentEfficiency => new ProfileData(COMComponent.LatentEfficiency);
        public ProfileData Setpoint => new ProfileData(COMComponent.Setpoint);
        public ProfileData ElectricalLoad => new ProfileData(COMComponent.ElectricalLoad);
        /// <summary>
        /// Duty is a sized quantity, so it is wrapped as a SizedVariable rather than a ProfileData.
        /// </summary>
        public SizedVariable Duty => new SizedVariable(COMComponent.Duty);
        public ProfileData BypassFactor => new ProfileData(COMComponent.BypassFactor);


        /// <summary>
        /// The primary group is resolved as the component's first electrical group.
        /// </summary>
        public override PlantGroup GetPrimaryCollection()
        {
            return BaseGetGroupMethod(() => GetElectricalGroup1());
        }

        public override double[] GetResultsData(SystemsResultType result, TPD.tpdResultsPeriod period, TPD.tpdCombinerType combiner)
        {
            int resultsOption;
            // Each supported result maps to its own TPD code; the "2" variants map to the
            // second-side codes of the same quantity.
            switch (result)
            {
                case SystemsResultType.FlowRate: resultsOption = (int)TPD.tpdExchangerResults.tpdExchangerFlowRate; break;
                case SystemsResultType.FlowRate2: resultsOption = (int)TPD.tpdExchangerResults.tpdExchangerFlowRate2; break;
                case SystemsResultType.Pressure: resultsOption = (int)TPD.tpdExchangerResults.tpdExchangerPressureLoss; break;
                case SystemsResultType.Pressure2: resultsOption = (int)TPD.tpdExchangerResults.tpdExchangerPressureLoss2; break;
                case SystemsResultType.Temperature: resultsOption = (int)TPD.tpdExchangerResults.tpdExchangerDryBulb; break;
                case SystemsResultType.Temperature2: resultsOption = (int)TPD.tpdExchangerResults.tpdExchangerDryBulb2; break;
                case SystemsResultType.HumidityRatio: resultsOption = (int)TPD.tpdExchangerResults.tpdExchangerHumidityRatio; break;
                case SystemsResultType.HumidityRatio2: resultsOption = (int)TPD.tpdExchangerResults.tpdExchangerHumidityRatio2; break;
                case SystemsResultType.RelativeHumidity: resultsOption = (int)TPD.tpdExchangerResults.tpdExchangerRelHumidity; break;
                case SystemsResultType.RelativeHumidity2: resultsOption = (int)TPD.tpdExchangerResults.tpdExchangerRelHumidity2; break;
                case SystemsResultType.Enthalpy: resultsOption = (int)TPD.tpdExchangerResults.tpdExchangerEnthalpy; break;
                case SystemsResultType.Enthalpy2: resultsOption = (int)TPD.tpdExchangerResults.tpdExchangerEnthalpy2; break;
                case SystemsResultType.Pollutant: resultsOption = (int)TPD.tpdExchangerResults.tpdExchangerPollutant; break;
                case SystemsResultType.Pollutant2: resultsOption = (int)TPD.tpdExchangerResults.tpdExchangerPollutant2; break;
                // Load passes the raw code 15 instead of a named enum member.
                case SystemsResultType.Load: resultsOption = 15; break;
                case SystemsResultType.ElectricalLoad: resultsOption = (int)TPD.tpdExchangerResults.tpdExchangerElectricalLoad; break;
                // Any result not listed in AvailableResults ends here and throws, naming both the
                // result and this component type.
                default: throw new ArgumentException($"{result.ToFullString()} is not listed as a result for a {Type.ToFullString()}");
            }

            // The chosen code, period and combiner go unchanged to the shared COM helper, which
            // returns the data series.
            return COMHelpers.GetResultsDataFromSystems(COMComponent, resultsOption, period, combiner);
        }

        /// <summary>
        /// Assigns the component to an electrical group, mirroring GetPrimaryCollection.
        /// </summary>
        public override void SetPrimaryCollection(PlantGroup collection)
        {
            SetCollectionForElectricalComponent(collection);
        }

        #region Privates

        /// <summary>
        /// The enum argument is a value copy, so changing it alone has no effect; the write to
        /// COMComponent.Flags at the end is what applies it. For example, flags 0101 with flag 0100
        /// and isSet false gives 0101 &amp; 1011 = 0001.
        /// </summary>
        private void SetFlag(TPD.tpdExchangerFlags flags, TPD.tpdExchangerFlags flag, bool isSet)
        {
            if (isSet)
            {
                flags = flags | flag;
            }
            else
            {
                flags = flags & ~flag;
            }

            COMComponent.Flags = (int)flags;
        }

        /// <summary>
        /// HasFlag returns true only when every bit of flag is set in flags.
        /// </summary>
        private bool GetFlag(TPD.tpdExchangerFlags flags, TPD.tpdExchangerFlags flag)
        {
            return flags.HasFlag(flag);
        }

        #endregion

        /// <summary>
        /// The base constructor tags this component as an air-side exchanger and keeps the COM
        /// object used by every property above.
        /// </summary>
        public Exchanger(TPD.Exchanger exchanger) : base(SystemsComponentType.AirSideExchanger, exchanger)
        {

        }

    }
}
