// Stand-in for the simulation host's 3D-model library (TAS3D): the enumerations asked for.
// The two spellings of each daylight accuracy share one number.
namespace TAS3D
{
    public enum DaylightAccuracyType
    {
        DD_PREVIEW = 0, PREVIEW_ACCURACY = 0,
        DD_NO_BOUNCE = 1, NO_BOUNCE_ACCURACY = 1,
        DD_ONE_BOUNCE = 2, ONE_BOUNCE_ACCURACY = 2,
        DD_ACCURATE = 3, DETAILED_ACCURACY = 3, t3dDaylightHighAccuracy = 3,
        DD_DAYLIGHT_FACTORS = 4, FACTORS_ACCURACY = 4,
        dlaMeshCentres = 5,
    }

    public enum DaylightMaterialType { tBuildingElement = 0, tBuildEleType = 1, tGlazing = 2, tShadeFins = 3 }
    public enum DaylightSkyType { t3dDaylightBlendedSkyAndSun = 0 }
    public enum DaylightSkyCloudiness { t3dDaylightSkyVariable = 0 }
    public enum DaylightSunSky { t3dExtractedSunDiffuseSky = 0 }
    public enum ExportFormat { tTBD = 1 }
    public enum ExportSurfaceMethod { tMVSurfaces = 1 }
    public enum TasBoolean { TRUE = 1 }
    public enum WINDOW_TYPES { W_VARIABLE_GLOBAL = 6 }
}
