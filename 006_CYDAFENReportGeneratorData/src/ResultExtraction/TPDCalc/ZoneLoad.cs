/*
 * Wraps a TPD.ZoneLoad, reading and writing its descriptive and size values straight through to
 * the underlying zone. Counts and index lookups also go straight to that zone, and every fetched
 * item is wrapped in a new object on each call. System and plant components are returned by the
 * FindComponentType methods of SystemComponent and PlantComponent, and a null component comes back
 * as null rather than wrapped. The underlying zone is public so that ZoneLoadGroup.AddZoneLoad can
 * pass it on.
 */
using System;
using TPD;
using PlantComponent = CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.PlantComponent;
using SystemComponent = CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide.SystemComponent;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc
{
    public class ZoneLoad
    {
        /// <summary>
        /// Assigned only in the constructor and never null; ZoneLoadGroup.AddZoneLoad reads it to
        /// hand the underlying zone to the group.
        /// </summary>
        public TPD.ZoneLoad COMZone
        {
            get;
        }

        public string Name
        {
            get { return COMZone.Name; }
            set { COMZone.Name = value; }
        }

        public string Description
        {
            get { return COMZone.Description; }
            set { COMZone.Description = value; }
        }

        public string GUID
        {
            get { return COMZone.GUID; }
            set { COMZone.GUID = value; }
        }

        public double FloorArea
        {
            get { return COMZone.FloorArea; }
            set { COMZone.FloorArea = value; }
        }

        public double Volume
        {
            get { return COMZone.Volume; }
            set { COMZone.Volume = value; }
        }

        public int GetZoneLoadGroupCount()
        {
            return COMZone.GetZoneLoadGroupCount();
        }

        public int GetSystemComponentCount()
        {
            return COMZone.GetSystemComponentCount();
        }

        public int GetPlantComponentCount()
        {
            return COMZone.GetPlantComponentCount();
        }

        public int GetSurfaceCount()
        {
            return COMZone.GetSurfaceCount();
        }

        public SurfaceLoad GetSurface(int index)
        {
            // No null test here, so a null surface is passed directly to the SurfaceLoad
            // constructor.
            return (new SurfaceLoad(COMZone.GetSurface((object)index)));
        }

        public SystemComponent GetSystemComponent(int index)
        {
            var systemComponent = COMZone.GetSystemComponent((object)index);
            // A null component returns null before FindComponentType is called, so callers must
            // check the result.
            if (systemComponent == null)
                return null;
            else
                return (SystemComponent.FindComponentType(systemComponent, true));
        }

        public PlantComponent GetPlantComponent(int index)
        {
            var plantComponent = COMZone.GetPlantComponent((object)index);
            if (plantComponent == null)
                return null;
            else
                return PlantComponent.FindComponentType(plantComponent, true);
        }

        public TSDData GetTSDData()
        {
            // A null from the zone makes the TSDData constructor throw ArgumentNullException.
            return (new TSDData(COMZone.GetTSDData()));
        }

        public ZoneLoadGroup GetZoneLoadGroup(object index)
        {
            // The index is passed on unchanged as object, and the lookup is made twice: once for
            // the null test and once for the value that is wrapped.
            if (COMZone.GetZoneLoadGroup(index) == null)
                return null;
            return (new ZoneLoadGroup(COMZone.GetZoneLoadGroup(index)));
        }

        public ZoneLoad(TPD.ZoneLoad zone)
        {
            // A null zone throws ArgumentNullException, which keeps every member free of null
            // checks on the underlying zone.
            COMZone = zone ?? throw new ArgumentNullException("zone");
        }
    }
}
