/*
 * Wraps a COM plant group object. Its capacity, design pressure drop, design delta T and
 * distribution efficiency are read/write properties that go straight to the COM object, and
 * callers can walk its child components by index. Each subclass must supply its own result
 * extraction.
 */
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant
{
    public abstract class PlantGroup : PlantComponent
    {
        public double Capacity
        {
            get => COMComponent.Capacity;
            set => COMComponent.Capacity = value;
        }
        public double DesignPressureDrop
        {
            get => COMComponent.DesignPressureDrop;
            set => COMComponent.DesignPressureDrop = value;
        }
        public ProfileData DistributionEfficiency
        {
            // A new ProfileData wrapper is built on every read, and the setter hands back only the
            // value's COMData, so assigning null throws.
            get => new ProfileData(COMComponent.DistributionEfficiency);
            set => COMComponent.DistributionEfficiency = value.COMData;
        }
        public double DesignDeltaT
        {
            get => COMComponent.DesignDeltaT;
            set => COMComponent.DesignDeltaT = value;
        }
        public int GetComponentCount()
        {
            return COMComponent.GetComponentCount();
        }
        public SystemComponent GetComponent(int index)
        {
            // The raw COM child is passed to SystemComponent.FindComponentType to get a wrapper;
            // use GetComponentCount for the index range.
            return SystemComponent.FindComponentType(COMComponent.GetComponent(index));
        }
        public PlantGroup(SystemsComponentType type, TPD.PlantGroup comGroup) : base(type, comGroup)
        {

        }


        public abstract override double[] GetResultsData(SystemsResultType result, TPD.tpdResultsPeriod period, TPD.tpdCombinerType combiner);
    }
}
