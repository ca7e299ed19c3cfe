using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;
using System;
using System.Collections.Generic;
using TPD;
using CoolingGroup = CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.CoolingGroup;
using HeatingGroup = CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.HeatingGroup;
using PlantGroup = CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.PlantGroup;
using static CYDAFEN.ReportGenerator.Data.HelperMethods.COMHelpers;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide
{
    public class ChilledBeam : ZoneComponent
    {
        /// <summary>
        /// A list of the allowed results that may be extracted for the specific type on the system
        /// </summary>
        public override List<SystemsResultType> AvailableResults => new List<SystemsResultType>()
        {
            SystemsResultType.SensibleCoolingLoad,
            SystemsResultType.LatentCoolingLoad,
            SystemsResultType.SensibleHeatingLoad,
            SystemsResultType.Consumption,
            SystemsResultType.Condensation,
        };

        /// <summary>
        /// Gets or sets whether this chilled beam is combined with heating
        /// </summary>
        public bool IsChilledBeamWithHeating
        {
            // Any non-zero Flags value counts as heating, while the setter only ever writes 0 or
            // 1.
            get => COMComponent.Flags != 0;
            set
            {
                // Flags and Type are changed together so the reported component type always
                // matches the heating setting written to the model.
                if (value)
                {
                    COMComponent.Flags = 1;
                    Type = SystemsComponentType.ChilledBeamWithHeating;
                }
                else
                {
                    COMComponent.Flags = 0;
                    Type = SystemsComponentType.ChilledBeam;   
                }
            }
        }
        /// <summary>
        /// Gets or sets whether this chilled beam is in the zone or in the terminal unit
        /// </summary>
        public bool IsPassiveChilledBeam
        {
            // Passive means positioned in the zone; any position other than in-zone reads as not
            // passive.
            get => (tpdZoneComponentPosition)COMComponent.ZonePosition == tpdZoneComponentPosition.tpdZoneComponentInZone;
            set
            {
                // Setting false always moves the beam to the terminal unit position, whatever
                // position it held before.
                if (value)
                    COMComponent.ZonePosition = tpdZoneComponentPosition.tpdZoneComponentInZone;
                else
                    COMComponent.ZonePosition = tpdZoneComponentPosition.tpdZoneComponentTerminalUnit;
            }
        }

        /// <summary>
        /// Gets a sized variable representing the heating needed of the system
        /// </summary>
        public SizedVariable HeatingDuty => new SizedVariable(COMComponent.HeatingDuty);
        /// <summary>
        /// Gets a sized variable representing the cooling needed of the system
        /// </summary>
        public SizedVariable CoolingDuty => new SizedVariable(COMComponent.CoolingDuty);

        /// <summary>
        /// Each read builds a new wrapper around the current profile of the model.
        /// </summary>
        public ProfileData BypassFactor => new ProfileData(COMComponent.BypassFactor);
        public ProfileData HeatingEfficiency => new ProfileData(COMComponent.HeatingEfficiency);

        /// <summary>
        /// The getter casts the stored value back to tpdFlowRateType; the setter writes the enum
        /// straight to the model.
        /// </summary>
        public tpdFlowRateType DesignFlowType
        {
            get => (tpdFlowRateType)COMComponent.DesignFlowType;
            set => COMComponent.DesignFlowType = value;
        }
        public SizedFlowVariable DesignFlowRate => new SizedFlowVariable(COMComponent.DesignFlowRate);


        /// <summary>
        /// Gets the group representing the cooling 
        /// </summary>
        public override PlantGroup GetPrimaryCollection()
        {
            return BaseGetGroupMethod(() => GetCoolingGroup());
        }
        /// <summary>
        /// Gets the heating group that is applied to the system
        /// </summary>
        public HeatingGroup GetHeatingCollection()
        {
            // Returns null if the group found is not a HeatingGroup.
            return BaseGetGroupMethod(() => GetHeatingGroup()) as HeatingGroup;
        }
        /// <summary>
        /// Gets the result data for the cooling and heating system loads and energy
        /// </summary>
        public override double[] GetResultsData(SystemsResultType result, tpdResultsPeriod period, tpdCombinerType combiner)
        {
            int baseCode = 1;

            int resultOffset;

            // Only the types listed in AvailableResults map to a code; any other type throws
            // rather than reading an unrelated result.
            switch (result)
            {
                case SystemsResultType.SensibleCoolingLoad:
                    resultOffset = 1;
                    break;
                case SystemsResultType.LatentCoolingLoad:
                    resultOffset = 2;
                    break;
                case SystemsResultType.SensibleHeatingLoad:
                    resultOffset = 3;
                    break;
                case SystemsResultType.Consumption: //system energy
                    resultOffset = 4;
                    break;
                case SystemsResultType.Condensation:
                    resultOffset = 8;
                    break;
                default:
                    throw new ArgumentException(result.ToFullString() + " is not listed as a result for a " + Type.ToFullString());
            }

            // The result code passed to the model is 1 plus the offset, for example Condensation
            // gives 1 + 8 = 9 and SensibleCoolingLoad gives 2.
            int resultInt = baseCode + resultOffset;

            return COMHelpers.GetResultsDataFromSystems(COMComponent, resultInt, period, combiner);
        }

        public override void SetPrimaryCollection(PlantGroup collection)
        {
            // A null collection removes the cooling group; any non-cooling group is rejected with
            // an exception.
            if (collection is CoolingGroup)
                SetCoolingGroup((CoolingGroup)collection);
            else if (collection == null)
                RemoveCoolingGroup();            
            else
                throw new ArgumentException("Cannot set a " + collection.Type.ToFullString() + " as the primary collection of a " + Type.ToFullString() + ".");
        }
        /// <summary>
        /// Applies a heating group to ths system
        /// </summary>
        public void SetHeatingCollection(HeatingGroup group)
        {
            // Passing null detaches the heating group instead of setting an empty one.
            if (group == null)
                RemoveHeatingGroup();
            else
                SetHeatingGroup(group);
        }


        /// <summary>
        /// Starts as ChilledBeam and switches to ChilledBeamWithHeating when the wrapped object's
        /// Flags are non-zero, so Type reflects the loaded model rather than the base constructor
        /// argument.
        /// </summary>
        public ChilledBeam(TPD.ChilledBeam beam) : base(SystemsComponentType.ChilledBeam, (TPD.ZoneComponent)beam)
        {
            if (IsChilledBeamWithHeating)
                Type = SystemsComponentType.ChilledBeamWithHeating;
        }
    }
}
