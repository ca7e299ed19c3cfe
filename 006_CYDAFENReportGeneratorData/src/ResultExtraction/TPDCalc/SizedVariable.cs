/*
 * Adds the sizing settings of a COM sized variable to profile data. These are its type, size
 * fraction and method, plus a list of design condition loads that callers can count, read by
 * index, add to and remove from.
 */
namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc;
/// <summary>
/// Managed object for Sized variable
/// </summary>
public class SizedVariable : ProfileData
{
    public TPD.tpdSizedVariable Type
    {
        get => COMData.Type;
        set => COMData.Type = value;
    }


    public double SizeFraction
    {
        get => COMData.SizeFraction;
        set => COMData.SizeFraction = value;
    }

    public TPD.tpdSizeMethod Method
    {
        get => COMData.Method;
        set => COMData.Method = value;
    }


    public int GetDesignConditionCount()
    {
        return COMData.GetDesignConditionCount();
    }

    /// <summary>
    /// Add and remove pass the wrapped COMLoad, so the COM list holds the underlying objects, not
    /// the managed wrappers.
    /// </summary>
    public void RemoveDesignCondition(DesignConditionLoad design)
    {
        COMData.RemoveDesignCondition(design.COMLoad);
    }

    public void AddDesignCondition(DesignConditionLoad design)
    {
        COMData.AddDesignCondition(design.COMLoad);
    }

    public DesignConditionLoad GetDesignCondition(int index)
    {
        // Each call builds a new wrapper, so two calls with the same index return separate managed
        // objects.
        return new DesignConditionLoad(COMData.GetDesignCondition(index));
    }

    public SizedVariable(TPD.SizedVariable data) : base(data) { }
}
