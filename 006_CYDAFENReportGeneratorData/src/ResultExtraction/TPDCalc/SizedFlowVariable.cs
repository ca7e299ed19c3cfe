using System;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc;

/// <summary>
/// Managed object for Sized flow variable
/// </summary>
public class SizedFlowVariable
{
    /// <summary>
    /// Every member forwards straight to this handle, and the constructor never lets it be null.
    /// </summary>
    protected TPD.SizedFlowVariable COMData { get; }

    /// <summary>
    /// Gets or sets the Value (OA, Ret, Sup, OAE, EA, Recirc?)
    /// </summary>
    public double Value
    {
        get => COMData.Value;
        set => COMData.Value = value;
    }

    /// <summary>
    /// Gets or sets the flow type - Sup, OA, Ret, or "RA" is OA + Recirc
    /// </summary>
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

    public TPD.tpdSizeFlowMethod Method
    {
        get => COMData.Method;
        set => COMData.Method = value;
    }

    public double SizeValue1
    {
        get => COMData.SizeValue1;
        set => COMData.SizeValue1 = value;
    }

    public double SizeValue2
    {
        get => COMData.SizeValue2;
        set => COMData.SizeValue2 = value;
    }

    public int GetDesignConditionCount()
    {
        return COMData.GetDesignConditionCount();
    }

    /// <summary>
    /// The index is passed through unchecked; its range is whatever the COM side accepts, bounded
    /// by GetDesignConditionCount.
    /// </summary>
    public DesignConditionLoad GetDesignCondition(int index)
    {
        return new DesignConditionLoad(COMData.GetDesignCondition(index));
    }

    public void AddDesignCondition(DesignConditionLoad design)
    {
        // Only the wrapped COM load is passed, so the managed wrapper does not have to be the same
        // instance for add and remove to match.
        COMData.AddDesignCondition(design.COMLoad);
    }

    public void RemoveDesignCondition(DesignConditionLoad design)
    {
        COMData.RemoveDesignCondition(design.COMLoad);
    }


    /// <summary>
    /// A null handle is rejected at construction.
    /// </summary>
    public SizedFlowVariable(TPD.SizedFlowVariable var)
    {
        COMData = var ?? throw new ArgumentNullException(nameof(var));
    }
}
