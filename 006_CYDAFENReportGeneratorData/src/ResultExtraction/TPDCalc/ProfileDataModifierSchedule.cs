namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc
{
public class ProfileDataModifierSchedule : ProfileDataModifier
{
    ///<summary>
    /// Degree by which the plant's systems setpoint temperatures are reduced during night-setback.
    /// Unit: K
    ///</summary>
    public double Setback
    {
      get { return this.COMComponent.Setback; }
      set { this.COMComponent.Setback = value; }
    }

    ///<summary>
    /// Schedule reference
    ///</summary>
    public PlantSchedule Schedule
    {
      // Each read wraps the current COM schedule in a new PlantSchedule, so two reads give
      // distinct wrapper objects even when they refer to the same schedule.
      get { return new PlantSchedule(this.COMComponent.Schedule); }
      // Only the wrapped COM schedule is stored; a null value throws here.
      set { this.COMComponent.Schedule = value.COMSchedule; }
    }

    ///<summary>Initializes a new instance of the ProfileDataModifierSchedule class</summary>
    public ProfileDataModifierSchedule(TPD.ProfileDataModifierSchedule comComponent) : base(comComponent) { }
}
}
