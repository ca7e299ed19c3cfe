/*
 * Wraps a late-bound COM profile-data object, forwarding its value and modifier list to it and
 * returning typed wrappers around the modifier objects it hands back. Modifiers are addressed by a
 * 1-based index, and the count is re-read from COM on each lookup. The wrapper keeps no other
 * state.
 */
using System;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc
{
    public class ProfileData
    {
        /// <summary>
        /// The raw COM object.
        /// </summary>
        public dynamic COMData { get; }


        /// <summary>
        /// Each read or write goes straight to the COM object, so the value always reflects the
        /// current COM state.
        /// </summary>
        public double Value { get => COMData.Value; set => COMData.Value = value; }


        public int GetModifierCount()
        {
            return COMData.GetModifierCount();
        }


        public TPD.tpdProfileDataModifierType GetModifierType(int index)
        {
            // Valid indices run from 1 to the count: with 3 modifiers, 0 and 4 throw here before
            // any COM call.
            if (index < 1 || index > GetModifierCount())
                throw new ArgumentException("No modifer corresponds to the index " + index.ToString());

            return (TPD.tpdProfileDataModifierType)COMData.GetModifierType(index);
        }


        public ProfileDataModifier GetModifier(int index)
        {
            if (index < 1 || index > GetModifierCount())
                throw new ArgumentException("No modifer corresponds to the index " + index.ToString());

            object tpdObject = COMData.GetModifier(index);
            // The wrapper is chosen by the runtime type of the returned object; anything that
            // matches none of the six cases throws NotImplementedException.
            switch (tpdObject)
            {
                case TPD.ProfileDataModifierHourly hourly: return new ProfileDataModifierHourly(hourly);
                case TPD.ProfileDataModifierYearly year: return new ProfileDataModifierYearly(year);
                case TPD.ProfileDataModifierSchedule sched: return new ProfileDataModifierSchedule(sched);
                case TPD.ProfileDataModifierTable table: return new ProfileDataModifierTable(table);
                case TPD.ProfileDataModifierCurve curve: return new ProfileDataModifierCurve(curve);
                case TPD.ProfileDataModifierLua lua: return new ProfileDataModifierLua(lua);
                default: throw new NotImplementedException("Unknown modifier type.");
            }
        }


        /// <summary>
        /// Each Add call creates the modifier on the COM side and wraps the returned object in the
        /// wrapper of the same kind.
        /// </summary>
        public ProfileDataModifierYearly AddModifierYearly() => new ProfileDataModifierYearly(COMData.AddModifierYearly());
        public ProfileDataModifierHourly AddModifierHourly() => new ProfileDataModifierHourly(COMData.AddModifierHourly());
        public ProfileDataModifierSchedule AddModifierSchedule() => new ProfileDataModifierSchedule(COMData.AddModifierSchedule());
        public ProfileDataModifierTable AddModifierTable() => new ProfileDataModifierTable(COMData.AddModifierTable());
        public ProfileDataModifierCurve AddModifierCurve() => new ProfileDataModifierCurve(COMData.AddModifierCurve());
        public ProfileDataModifierLua AddModifierLua() => new ProfileDataModifierLua(COMData.AddModifierLua());

        /// <summary>
        /// The index goes to the COM object without the range check that GetModifier applies.
        /// </summary>
        public void RemoveModifier(int index) => COMData.RemoveModifier(index);

        public void ClearModifiers() => COMData.ClearModifiers();

        public ProfileData(dynamic data)
        {
            // Rejecting null here means COMData is never null afterwards.
            COMData = data ?? throw new ArgumentNullException(nameof(data));
        }
    }
}
