/*
 * Holds zone fields shared by TM59 results; the derived result reads IsBedroom to decide whether
 * bedroom-only checks apply.
 */
namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs.TM59
{
    public abstract class TM59ResultBase
    {
        public string ZoneName { get; set; }
        public bool IsBedroom { get; set; }
        public string RoomUse { get; set; }
        public bool IncorrectZoneSetup { get; set; }
    }
}
