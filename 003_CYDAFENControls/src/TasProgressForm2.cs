/*
 * Enumerations that name progress stages, message codes and outcomes for daylight calculation,
 * analysis-model building, simulation and export; Description attributes attach readable stage
 * text to the two stage enums.
 */
using System;
using System.ComponentModel;

namespace CYDAFEN.Controls
{
    /// <summary>
    /// Some members share one Description, so distinct stages such as DirectSubprocess and
    /// Direct_Process show the same text.
    /// </summary>
    public enum TasDaylightStage
    {
        [Description("Initialising Calculation")] AutomationCalcInit,
        [Description("Pre-Meshing")] PreMeshing,
        [Description("Calculating Meshing")] InitialMeshing,
        [Description("Calculating Sky and Sun Lighting")] DirectSubprocess,
        [Description("Calculating Sky and Sun Lighting")] Direct_Process,
        [Description("Starting Convergence")] Converging_A,
        [Description("Convergence")] Converging_B,
        [Description("Preparing Solution for Image")] Remove_Direct,
        [Description("Calculating sky/sun light at grid points")] SkySunGridPoints,
        [Description("Calculating sky/sun light at grid points")] Automation_Direct,
        [Description("Calculating reflected light at grid points")] Automation_NonDirect
    }
    public enum TasAnalysisModelStage
    {
        [Description("Checking Intersections")] CheckingIntersections,
        [Description("Creating Storeys")] CreatingFloor,
        [Description("Merging Storeys")] MergingFloor,
        [Description("Validating Storeys")] ValidatingFloor
    }
    /// <summary>
    /// Start through Done take 0 to 5; Error jumps to 11, and Cancel, HDD and CDD follow at 12, 13
    /// and 14.
    /// </summary>
    public enum tbdSimulationMessage
    {
        Start,
        Range,
        Precondition,
        Day,
        Saving,
        Done,
        Error = 11,
        Cancel = 12,
        HDD = 13,
        CDD = 14
    }
    public enum tasMessageType
    {
        T3DModelCreation = 1034,
        /// <summary>
        /// Implicitly 1035, with T3DShaddowCalc at 1036.
        /// </summary>
        T3DZoneExport,
        T3DShaddowCalc,
        T3DDaylightCalcMessage = 1044,
        T3DExportComplete = 1074,
        T3DAborted = 1075,
        T3DFailed = 1076,
        TBDSimulation = 1025,
        TPDGenerate = 1126,
        TPDxGenerate = 1137,
        TPDSimulate = 1125
    }
    public enum TasExportResult
    {
        Success,
        Failure,
        Aborted
    }
    /// <summary>
    /// Same names as TasAnalysisModelStage in another order, so matching names have different
    /// values: ValidatingFloor is 0 here but 3 there.
    /// </summary>
    public enum tasT3DModelCreationMessage
    {
        ValidatingFloor,
        CreatingFloor,
        CheckingIntersections,
        MergingFloor
    }
}
