/*
 * Wraps a COM sensor arc so callers work with managed types. The sensor port and node positions
 * pass straight through to the COM object. The linked duct, controller and component come back as
 * new managed wrappers, or as null when the COM side has none.
 */
using System;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc;

/// <summary>
/// Public interface to TPD component
/// </summary>
public class SensorArc
{
    /// <summary>
    /// Get handle to COM interface
    /// </summary>
    public TPD.SensorArc COMArc { get; }

    public SensorArc(TPD.SensorArc sensorArc)
    {
        // A null COM arc is rejected here, so every member can use COMArc without its own null
        // check.
        COMArc = sensorArc ?? throw new ArgumentNullException(nameof(sensorArc));
    }

    public int SensorPort
    {
        get => COMArc.SensorPort; 
        set => COMArc.SensorPort = value;
    }

    public Duct GetDuct()
    {
        return new Duct(COMArc.GetDuct());
    }

    public int GetNodeCount()
    {
        return COMArc.GetNodeCount();
    }

    public int GetNodePosX(int i)
    {
        return COMArc.GetNodePosX(i);
    }

    public int GetNodePosY(int i)
    {
        return COMArc.GetNodePosY(i);
    }

    public void AddNode(int x, int y)
    {
        COMArc.AddNode(x, y);
    }

    public Controller GetController()
    {
        // The COM getter is called twice, once to test for null and once to wrap the result. A
        // missing controller gives null rather than a wrapper around null.
        if (COMArc.GetController() == null)
        {
            return null;
        }
        return new Controller(COMArc.GetController());
    }

    public SystemComponent GetComponent()
    {
        var comp = COMArc.GetComponent();
        if (comp == null)
        {
            return null;
        }

        // SystemComponent.FindComponentType turns the COM component into a managed one, and the
        // check above means it only ever gets a non-null component.
        return SystemComponent.FindComponentType(comp, true);
    }
}
