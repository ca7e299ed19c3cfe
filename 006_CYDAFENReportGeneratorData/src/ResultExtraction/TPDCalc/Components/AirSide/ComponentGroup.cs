/*
 * Wraps a COM component group so callers can walk its child components, ducts, controllers and
 * group control arcs as managed wrapper objects. Counts come straight from the COM object. Each
 * indexed getter casts the COM item to the expected type and returns null when the cast fails,
 * otherwise a new wrapper. The group reports no result types, no results data and no primary
 * collection.
 */
using System;
using System.Collections.Generic;
using TPD;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide
{
    public class ComponentGroup : SystemComponent
    {
        /// <summary>
        /// A new empty list is built on every read, so a caller that modifies it does not affect
        /// the group.
        /// </summary>
        public override List<Enums.SystemsResultType> AvailableResults
        {
            get { return new List<Enums.SystemsResultType>(); }
        }
        public int GetComponentCount()
        {
            return COMComponent.GetComponentCount();
        }

        public SystemComponent GetComponent(int index)
        {
            // Items that are not a TPD.SystemComponent yield null; the rest are mapped to their
            // concrete wrapper by FindComponentType.
            TPD.SystemComponent comp = COMComponent.GetComponent(index) as TPD.SystemComponent;
            if (comp == null)
                return null;
            return SystemComponent.FindComponentType(comp, true);
        }
        public int GetDuctCount()
        {
            return COMComponent.GetDuctCount();
        }
        public Duct GetDuct(int index)
        {
            TPD.Duct comp = COMComponent.GetDuct(index) as TPD.Duct;
            if (comp == null)
                return null;
            // A fresh wrapper is created on each call, so two calls with the same index give
            // distinct objects.
            return new Duct(comp);
        }
        public long GetControllerCount()
        {
            return COMComponent.GetControllerCount();
        }
        public Controller GetController(int index)
        {
            TPD.Controller comp = COMComponent.GetController(index) as TPD.Controller;
            if (comp == null)
                return null;
            return new Controller(comp);
        }
        public void SetMultiplicity(int multiplicity)
        {
            COMComponent.SetMultiplicity(multiplicity);
        }
        public int GetMultiplicity()
        {
            return COMComponent.GetMultiplicity();
        }
        public int GetBaseComponentCount()
        {
            return COMComponent.GetBaseComponentCount();
        }
        public int GetBaseDuctCount()
        {
            return COMComponent.GetBaseDuctCount();
        }
        public int GetBaseControllerCount()
        {
            return COMComponent.GetBaseControllerCount();
        }
        public int GetGroupControlPortCount()
        {
            return COMComponent.GetGroupControlPortCount();
        }
        public int GetGroupControlArcCount(int port)
        {
            return COMComponent.GetGroupControlArcCount(port);
        }
        public long SetZoneLoadGroup(ZoneLoadGroup zlg)
        {
            // Null is rejected here because zlg.COMZoneLoadGroup is dereferenced on the next line.
            if (zlg == null)
                throw new ArgumentNullException("zlg");
            
            // The COM call's return value is passed back unchanged.
            return COMComponent.SetZoneLoadGroup(zlg.COMZoneLoadGroup);
        }
        public ControlArc GetGroupControlArc(int port, int index)
        {
            TPD.ControlArc comp = COMComponent.GetGroupControlArc(port, index) as TPD.ControlArc;
            if (comp == null)
                return null;
            return new ControlArc(comp);
        }

        public override double[] GetResultsData(Enums.SystemsResultType result, tpdResultsPeriod period, tpdCombinerType combiner)
        {
            // Callers must handle a null array, since a group has no results of its own.
            return null;
        }

        public override Plant.PlantGroup GetPrimaryCollection()
        {
            return null;
        }

        /// <summary>
        /// The collection is ignored, so GetPrimaryCollection still returns null afterwards.
        /// </summary>
        public override void SetPrimaryCollection(Plant.PlantGroup collection)
        {
           
        }
        

        /// <summary>
        /// Tags the base with the ComponentGroup type alongside the COM object.
        /// </summary>
        public ComponentGroup(TPD.ComponentGroup comComponent) : base(Enums.SystemsComponentType.ComponentGroup, comComponent)
        {

        }
    }
}
