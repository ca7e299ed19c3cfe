/*
 * Serves as the abstract base for components that sit in a zone, wrapping a TPD zone component COM
 * object. It exposes the owning zone as a new SystemZone and provides a factory that turns an
 * untyped COM object into the matching wrapper. Concrete subclasses must supply their own result
 * extraction and primary plant-group handling.
 */
using System;
using System.Windows.Forms;

using TAS3D;
using TBD;
using TPD;
using PlantGroup = CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.PlantGroup;
using CYDAFEN.ReportGenerator.Data;
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;
using CYDAFEN.ReportGenerator.Data.HelperMethods;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide
{
    public abstract class ZoneComponent : SystemComponent
    {
        /// <summary>
        /// Each call wraps the zone returned by the COM object in a new SystemZone.
        /// </summary>
        public SystemZone GetZone()
        {
            return new SystemZone(this.COMComponent.GetZone());
        }

        public ZoneComponent(SystemsComponentType type, TPD.ZoneComponent comComponent) : base(type, comComponent)
        {
        }

        /// <summary>
        /// A null argument throws ArgumentNullException. Otherwise the type checks run in order and
        /// the first match is returned. A COM object that is not one of these four types throws
        /// NotImplementedException, so each new zone component type needs its own branch here.
        /// </summary>
        public static ZoneComponent FindZoneComponentType(Object comComponent)
        {
            if(comComponent == null)
            {
                throw new ArgumentNullException(nameof(comComponent));
            }

            if(comComponent is TPD.Radiator radiator) { return new Radiator(radiator); }
            if(comComponent is TPD.FanCoilUnit fcu) { return new FanCoilUnit(fcu); }
            if(comComponent is TPD.DXCoilUnit dxu) { return new DXCoilUnit(dxu); }
            if(comComponent is TPD.ChilledBeam beam) { return new ChilledBeam(beam); }

            throw new NotImplementedException("The type of comComponent has not been accounted for in the " +
                "FindZoneComponentType method");
        }

        /// <summary>
        /// Redeclaring these overrides as abstract forces every concrete zone component to
        /// implement them itself.
        /// </summary>
        public abstract override PlantGroup GetPrimaryCollection();
        public abstract override double[] GetResultsData(SystemsResultType result, tpdResultsPeriod period, tpdCombinerType combiner);
        public abstract override void SetPrimaryCollection(PlantGroup collection);
    }
}
