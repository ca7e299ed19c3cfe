/*
 * Wraps a TPD COM heat exchanger so its design settings can be read and written through typed
 * properties and its simulation results fetched by result type. Each design property forwards
 * straight to the underlying COM component, enum properties cast the COM value on read, and each
 * profile property wraps a fresh ProfileData. Result requests are checked against flow rate,
 * pressure and temperature, mapped to a column by the base class, then read through a shared
 * helper with the caller's period and combiner.
 */
using TPD;
namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant
{
    using System.Collections.Generic;
    using Data.Enums;
    using Data.HelperMethods;

    public class HeatExchanger : PlantComponent
    {
        #region inherited

        /// <summary>
        /// A new list is built on every read, so a caller may change it freely; it must stay in
        /// step with the cases accepted in GetResultsData.
        /// </summary>
        public override List<SystemsResultType> AvailableResults => new List<SystemsResultType>()
        {
            SystemsResultType.FlowRate,
            SystemsResultType.Pressure,
            SystemsResultType.Temperature
        };

        #endregion

        #region This Components Properties

        /// <summary>
        /// Nothing is cached here; each get and set goes to the COM object, so reads reflect any
        /// change made on it elsewhere.
        /// </summary>
        public double DesignPressureDrop1
        {
            get => COMComponent.DesignPressureDrop1;
            set => COMComponent.DesignPressureDrop1 = value;
        }

        public double DesignPressureDrop2
        {
            get => COMComponent.DesignPressureDrop2;
            set => COMComponent.DesignPressureDrop2 = value;
        }

        public double Capacity1
        {
            get => COMComponent.Capacity1;
            set => COMComponent.Capacity1 = value;
        }

        public double Capacity2
        {
            get => COMComponent.Capacity2;
            set => COMComponent.Capacity2 = value;
        }

        public TPD.tpdExchangerType ExchangerType
        {
            // The getter casts the value returned by the COM object to tpdExchangerType, while the
            // setter assigns the enum unchanged.
            get => (tpdExchangerType)COMComponent.ExchangerType;
            set => COMComponent.ExchangerType = value;
        }

        public double HeatTransSurfArea
        {
            get => COMComponent.HeatTransSurfArea;
            set => COMComponent.HeatTransSurfArea = value;
        }

        public double HeatTransCoeff
        {
            get => COMComponent.HeatTransCoeff;
            set => COMComponent.HeatTransCoeff = value;
        }

        public tpdExchangerCalcMethod ExchCalcType
        {
            get => (tpdExchangerCalcMethod)COMComponent.ExchCalcType;
            set => COMComponent.ExchCalcType = value;
        }

        public tpdExchangerPosition BypassPosition
        {
            get => (tpdExchangerPosition)COMComponent.BypassPosition;
            set => COMComponent.BypassPosition = value;
        }

        public tpdExchangerPosition SetpointPosition
        {
            get => (tpdExchangerPosition)COMComponent.SetpointPosition;
            set => COMComponent.SetpointPosition = value;
        }

        /// <summary>
        /// Each access builds a new ProfileData around the COM profile, so two reads give two
        /// distinct wrapper objects.
        /// </summary>
        public ProfileData Efficiency => new ProfileData(COMComponent.Efficiency);

        public ProfileData Setpoint => new ProfileData(COMComponent.Setpoint);

        public ProfileData Setpoint2 => new ProfileData(COMComponent.Setpoint2);

        #endregion

        #region Retrieving Results


        /// <inheritdoc />
        public override double[] GetResultsData(
            SystemsResultType result,
            TPD.tpdResultsPeriod period,
            tpdCombinerType combiner)
        {

            int col;
            // Only the three types listed in AvailableResults get a column; any other value throws
            // ArgumentException naming the result and this component's type before any COM read.
            switch (result)
            {
                case SystemsResultType.Pressure:
                case SystemsResultType.Temperature:
                case SystemsResultType.FlowRate:
                    // The index comes from the base class's plant column mapping rather than being
                    // fixed in this class.
                    col = GetPlantBaseColumnIndex(result);
                    break;

                default:
                    throw new System.ArgumentException(
                        $"{result.ToFullString()} is not listed as a result for a " +
                        $"{Type.ToFullString()}");
            }

            // The COM component, column, period and combiner go to the shared helper, and its
            // array is returned as is.
            return Data.HelperMethods.COMHelpers.GetResultsDataFromSystems(COMComponent, col, period, combiner);

        }

        #endregion

        /// <summary>
        /// Passes PlantHeatExchanger as the component type along with the COM object to the base
        /// constructor.
        /// </summary>
        public HeatExchanger(TPD.HeatExchanger comComponent)
            : base(SystemsComponentType.PlantHeatExchanger, comComponent)
        {
        }
    }
}
