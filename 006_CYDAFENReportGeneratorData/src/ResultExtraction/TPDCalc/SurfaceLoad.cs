/*
 * Wraps a TPD.SurfaceLoad COM object so that each property reads and writes straight through to
 * it. Integer codes on the COM side are cast to and from enum types. GetZoneLoad wraps the
 * surface's zone in a ZoneLoad.
 */
using CYDAFEN.ReportGenerator.Data.Enums;
using System;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc
{

    public class SurfaceLoad
    {
        /// <summary>
        /// Nothing is cached here, so a change made through any other reference to the same COM
        /// object shows up at once.
        /// </summary>
        public TPD.SurfaceLoad COMSurface { get; }

        public string GUID { get { return COMSurface.GUID; } set { COMSurface.GUID = value; } }

        public string BEName { get { return COMSurface.BEName; } set { COMSurface.BEName = value; } }

        public string Orientation { get { return COMSurface.Orientation; } set { COMSurface.Orientation = value; } }

        public int SurfaceNumber { get { return COMSurface.SurfaceNumber; } set { COMSurface.SurfaceNumber = value; } }

        public float Area { get { return COMSurface.Area; } set { COMSurface.Area = value; } }

        public float InternalArea { get { return COMSurface.InternalArea; } set { COMSurface.InternalArea = value; } }

        /// <summary>
        /// These three values are stored as int on the COM side. The casts do not check the value,
        /// so an int with no named member still passes through.
        /// </summary>
        public TPD.tpdSurfaceMarkSpec Marked { get { return (TPD.tpdSurfaceMarkSpec)COMSurface.Marked; } set { COMSurface.Marked = (int)value; } }

        public tpdOutputSpec OutputSpec { get { return (tpdOutputSpec)COMSurface.OutputSpec; } set { COMSurface.OutputSpec = (int)value; } }

        public Enums.tpdSurfaceType BEType { get { return (tpdSurfaceType)COMSurface.BEType; } set { COMSurface.BEType = (int)value; } }

        public SurfaceLoad(TPD.SurfaceLoad surface)
        {
            // Rejecting null here lets every property use COMSurface without its own null check.
            COMSurface = surface ?? throw new ArgumentNullException("surface");

        }


        /// <summary>
        /// The GetZoneLoad method retrieves the global zone associated with the surface.
        /// </summary>
        /// <returns>A ZoneLoad object.</returns>
        public ZoneLoad GetZoneLoad()
        {
            // Each call builds a new ZoneLoad wrapper around whatever the COM call returns.
            return new ZoneLoad(COMSurface.GetZoneLoad());
        }
    }
}
