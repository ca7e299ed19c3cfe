namespace CYDAFEN.Controls.TasDrawZones
{
    /// <summary>The result grids a zone plan can show.</summary>
    public enum ZoneResultDisplays
    {
        None,
        DaylightFactor,
        Lux,
        CBDM_UDIs,
        CBDM_UDIa,
        CBDM_UDIt,
        CBDM_UDIe,
        CBDM_DFa,
        Existing,
        Proposed,
        /// <summary>The LEED compliance flag of each point (1 compliant, 0 not).</summary>
        Compliant
    }

    /// <summary>Dynamic takes the colour range from the data; Static keeps the range set on the colour bar.</summary>
    public enum RangeMode
    {
        Dynamic,
        Static
    }

    public enum RightClickMenuType
    {
        None,
        Default,
        Custom
    }

    public enum SurfaceTypes
    {
        Wall,
        Window
    }

    public enum ContourPlotMode
    {
        CurrentResult,
        ExistingProposedCompare
    }
}
