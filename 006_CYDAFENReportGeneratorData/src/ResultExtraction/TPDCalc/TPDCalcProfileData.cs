using System;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc
{
    /// <summary>
    /// Defines a modifier that modifies a profile curve, and that is subordinate 
    /// to a PlantProfileModifier.
    /// </summary>
    public class ProfileDataModifierCurve : ProfileDataModifier
    {
        /// <summary>
        /// Gets or sets the name of the curve.
        /// </summary>
        public new string Name
        {
            // The new modifier hides the inherited Name, so the curve name is used only when the
            // reference is typed as ProfileDataModifierCurve.
            get { return COMComponent.Name; }
            set { COMComponent.Name = value; }
        }

        /// <summary>
        /// Gets or sets the curve type.
        /// </summary>
        public TPD.tpdProfileDataCurveType CurveType
        {
            get { return COMComponent.CurveType; }
            set { COMComponent.CurveType = value; }
        }

        /// <summary>
        /// Gets a variable.
        /// </summary>
        /// <param name="index">The variable index, between 1 and 3.</param>
        /// <returns>The value of the given variable.</returns>
        public TPD.tpdProfileDataVariableType GetVariable(int index)
        {
            // Variable indices are 1-based, so 1 to 3 are valid and 0 is rejected; the check runs
            // before the engine is called.
            if (index < 1 || index > 3)
                throw new ArgumentException("Index must be between 1 and 3.");
            return COMComponent.GetVariable(index);
        }

        /// <summary>
        /// Sets a variable.
        /// </summary>
        /// <param name="index">The variable index, between 1 and 3.</param>
        /// <param name="type">The new variable value.</param>
        public void SetVariable(int index, TPD.tpdProfileDataVariableType type)
        {
            if (index < 1 || index > 3)
                throw new ArgumentException("Index must be between 1 and 3.");
            COMComponent.SetVariable(index, type);
        }

        /// <summary>
        /// Gets a parameter value.
        /// </summary>
        /// <param name="index">The parameter index, between 1 and 10.</param>
        /// <returns>The value of the given parameter.</returns>
        public double GetParameter(int index)
        {
            // Parameter indices are also 1-based, with ten slots, so 1 and 10 are accepted while 0
            // and 11 throw.
            if (index < 1 || index > 10)
                throw new ArgumentException("Index must be between 1 and 10.");
            return COMComponent.GetParameter(index);
        }

        /// <summary>
        /// Sets a parameter value.
        /// </summary>
        /// <param name="index">The parameter index, between 1 and 10.</param>
        /// <param name="type">The new parameter value.</param>
        public void SetParameter(int index, double type)
        {
            // This uses the same 1 to 10 range as GetParameter, so a value set at an index can be
            // read back through the same index.
            if (index < 1 || index > 10)
                throw new ArgumentException("Index must be between 1 and 10.");
            COMComponent.SetParameter(index, type);
        }

        public ProfileDataModifierCurve(TPD.ProfileDataModifierCurve comComponent)
            : base(comComponent)
        { }
    }


    /// <summary>
    /// Defines a modifier with 24-hour profile data, that is subordinate
    /// to a PlantProfileModifier.
    /// </summary>
    public class ProfileDataModifierHourly : ProfileDataModifier
    {
        /// <summary>
        /// Returns a day.
        /// </summary>
        /// <param name="index">Index of the day to be returned, 1 for the Monday of the
        /// first week, 2 for the Tuesday of the first week, 8 for the Monday of the
        /// second week, etc.</param>
        public ProfileDataModifierHourlyDay GetDay(int index)
        {
            // Unlike the other index arguments in this file, index is not range-checked here and
            // goes to the engine as given, so 9 asks for the Tuesday of the second week.
            return new ProfileDataModifierHourlyDay(COMComponent.GetDay(index));
        }

        public ProfileDataModifierHourly(TPD.ProfileDataModifierHourly comComponent)
            : base(comComponent)
        { }
    }

    /// <summary>
    /// This wraps one day of an hourly modifier and holds 24 hourly values.
    /// </summary>
    public class ProfileDataModifierHourlyDay
    {
        private TPD.ProfileDataModifierHourlyDay _ComDay;

        public PlantDayType GetDayType()
        {
            // Each call wraps the engine's day type in a new PlantDayType.
            return new PlantDayType(_ComDay.GetDayType());
        }

        public double GetValue(int hour)
        {
            // Hours are numbered 1 to 24 rather than 0 to 23, so hour 24 is the last hour of the
            // day and 0 throws.
            if (hour < 1 || hour > 24)
                throw new ArgumentException("hour must be between 1 and 24.");
            return _ComDay.GetValue(hour);
        }

        public void SetValue(int hour, double val)
        {
            // This uses the same 1 to 24 range as GetValue, so any hour that can be read can also
            // be written.
            if (hour < 1 || hour > 24)
                throw new ArgumentException("hour must be between 1 and 24.");
            _ComDay.SetValue(hour, val);
        }

        public ProfileDataModifierHourly GetModifier()
        {
            // Each call builds a new wrapper around the component the engine returns, so two calls
            // give two distinct wrapper objects.
            return new ProfileDataModifierHourly(_ComDay.GetModifier());
        }

        public ProfileDataModifierHourlyDay(TPD.ProfileDataModifierHourlyDay day)
        {
            // A null day is rejected here so that every later call on _ComDay has a component to
            // use.
            _ComDay = day ?? throw new ArgumentNullException("day");
        }
    }

    public class ProfileDataModifierLua : ProfileDataModifier
    {
        /// <summary>
        /// Gets or sets the Lua code.
        /// </summary>
        public string Code
        {
            get { return COMComponent.Code; }
            set { COMComponent.Code = value; }
        }

        /// <summary>
        /// Gets or sets flags that specify the behavior of the Lua code.
        /// </summary>
        public int Flags
        {
            get { return COMComponent.Flags; }
            set { COMComponent.Flags = value; }
        }

        public ProfileDataModifierLua(TPD.ProfileDataModifierLua comComponent)
            : base(comComponent)
        { }
    }
}
