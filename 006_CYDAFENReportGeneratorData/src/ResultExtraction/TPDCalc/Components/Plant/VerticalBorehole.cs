/*
 * Presents a ground-source COM object as a vertical-borehole plant component. Each design property
 * reads and writes the matching member of the wrapped COM component directly, so nothing is cached
 * here. GetResultsData turns a requested result type into a results column index and hands the
 * lookup to COMHelpers with the caller's period and combiner.
 */
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.Enums;
using System.Collections.Generic;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant
{
    public class VerticalBorehole : PlantComponent
    {
        /// <summary>
        /// A new list is built on every read, so callers can change it without affecting the
        /// component. It names exactly the five result types that GetResultsData accepts, and the
        /// two must be kept in step.
        /// </summary>
        public override List<SystemsResultType> AvailableResults => 
            new List<SystemsResultType> {
                SystemsResultType.FlowRate,
                SystemsResultType.Pressure,
                SystemsResultType.Temperature,
                SystemsResultType.Load,
                SystemsResultType.BoreholeTemp };


        /// <summary>
        /// Reads return the COM component's current value, and writes take effect on it
        /// immediately.
        /// </summary>
        public double DesignPressureDrop
        {
            get { return COMComponent.DesignPressureDrop; }
            set { COMComponent.DesignPressureDrop = value; }
        }

        public double Capacity
        {
            get { return COMComponent.Capacity; }
            set { COMComponent.Capacity = value; }
        }
        
        public double BhLength
        {
            get { return COMComponent.Bhlength; }
            set { COMComponent.Bhlength = value; }
        }
        
        public double BhDiameter
        {
            get { return COMComponent.Bhdiameter; }
            set { COMComponent.Bhdiameter = value; }
        }
        
        public double GroundConductivity
        {
            get { return COMComponent.GroundConductivity; }
            set { COMComponent.GroundConductivity = value; }
        }
        
        public double GroundHeatCapacity
        {
            get { return COMComponent.GroundHeatCapacity; }
            set { COMComponent.GroundHeatCapacity = value; }
        }
        
        public double GroundDensity
        {
            get { return COMComponent.GroundDensity; }
            set { COMComponent.GroundDensity = value; }
        }
        
        public double NumBoreholes
        {
            get { return COMComponent.NumBoreholes; }
            set { COMComponent.NumBoreholes = value; }
        }
        
        /// <summary>
        /// This property is read-only. Each read wraps the COM component's current Gfunction in a
        /// new ControllerProfileData instance.
        /// </summary>
        public ControllerProfileData Gfunction
        {
            get { return new ControllerProfileData(COMComponent.Gfunction); }
        }
        
        public double GfunctionReferenceRatio
        {
            get { return COMComponent.GfunctionReferenceRatio; }
            set { COMComponent.GfunctionReferenceRatio = value; }
        }
        
        public double PipeInDiameter
        {
            get { return COMComponent.PipeInDiameter; }
            set { COMComponent.PipeInDiameter = value; }
        }
        
        public double PipeOutDiameter
        {
            get { return COMComponent.PipeOutDiameter; }
            set { COMComponent.PipeOutDiameter = value; }
        }

        public double PipeConductivity
        {
            get { return COMComponent.PipeConductivity; }
            set { COMComponent.PipeConductivity = value; }
        }

        public double GroutConductivity
        {
            get { return COMComponent.GroutConductivity; }
            set { COMComponent.GroutConductivity = value; }
        }
        
        public double GroundTemp
        {
            get { return COMComponent.GroundTemp; }
            set { COMComponent.GroundTemp = value; }
        }

        /// <summary>
        /// Any result type not in AvailableResults reaches the default branch and throws instead of
        /// returning data.
        /// </summary>
        public override double[] GetResultsData(SystemsResultType result, TPD.tpdResultsPeriod period, TPD.tpdCombinerType combiner)
        {

            int index;
            switch (result)
            {
                // These three shared results take their column from the base plant lookup, so
                // their position is defined in one place for all plant components.
                case SystemsResultType.FlowRate:
                case SystemsResultType.Pressure:
                case SystemsResultType.Temperature:
                    index = GetPlantBaseColumnIndex(result);
                    break;
                // Load and BoreholeTemp belong only to this component, so they use the fixed
                // columns 4 and 5.
                case SystemsResultType.Load:
                    index = 4;
                    break;
                case SystemsResultType.BoreholeTemp:
                    index = 5;
                    break;
                default:
                    // The message names both the rejected result and this component's type, to
                    // help trace a bad request.
                    throw new System.ArgumentException($"{result.ToFullString()} is not listed as a result for a {Type.ToFullString()}");
            }
            // The same index, period and combiner are used for every result type, so only the
            // column differs between them.
            return COMHelpers.GetResultsDataFromSystems(COMComponent, index, period, combiner);
        }

        /// <summary>
        /// The VerticalBorehole component type is passed to the base together with the
        /// ground-source object.
        /// </summary>
        public VerticalBorehole(TPD.GroundSource comComponent) : base(SystemsComponentType.VerticalBorehole, comComponent) { }
    }
}
