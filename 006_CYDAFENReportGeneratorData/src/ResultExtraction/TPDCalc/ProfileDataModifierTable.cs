/*
 * Wraps a TPD table profile-data modifier so that each member forwards directly to the underlying
 * COM component, converting only boolean and enum values at that boundary.
 */
using CYDAFEN.ReportGenerator.Data.HelperMethods;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc
{
    public class ProfileDataModifierTable : ProfileDataModifier
    {
        public new string Name { get => COMComponent.Name; set => COMComponent.Name = value; }
        /// <summary>
        /// Declared with new, so it hides the base member only when accessed through this type; the
        /// COM VT_BOOL value is converted to and from a .NET bool.
        /// </summary>
        public new bool Extrapolate
        {
            get => COMHelpers.ConvertVT_BOOLToBool((COMComponent as TPD.ProfileDataModifierTable).Extrapolate);
            set => (COMComponent as TPD.ProfileDataModifierTable).Extrapolate = COMHelpers.ConvertBoolToVT_BOOL(value);
        }

        public int GetAxisSize(int axis) { return COMComponent.GetAxisSize(axis); }
        public void SetSize(int x, int y, int z) { COMComponent.SetSize(x,y,z); }

        public void Clear() { COMComponent.Clear(); }
        public void AddPoint(double x, double y) { COMComponent.AddPoint(x,y); }

        /// <summary>
        /// The raw value the component returns is cast to the TPD variable-type enum.
        /// </summary>
        public TPD.tpdProfileDataVariableType GetVariable(int axis) { return (TPD.tpdProfileDataVariableType)COMComponent.GetVariable(axis); }
        public void SetVariable(int axis, TPD.tpdProfileDataVariableType type) { COMComponent.SetVariable(axis,type); }

        public double GetAxisValue(int axis, int index) { return COMComponent.GetAxisValue(axis,index); }
        public void SetAxisValue(int axis, int index, double val) { COMComponent.SetAxisValue(axis,index,val); }

        public double GetDataValue(int x, int y, int z) { return COMComponent.GetDataValue(x,y,z); }
        public void SetDataValue(int x, int y, int z, double val) { COMComponent.SetDataValue(x,y,z,val); }

        /// <summary>
        /// Base receives the TPD table, which the as casts in Extrapolate expect COMComponent to
        /// be.
        /// </summary>
        public ProfileDataModifierTable(TPD.ProfileDataModifierTable comComponent): base(comComponent) { }
    }
}
