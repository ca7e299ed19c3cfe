/*
 * Wraps a TPD control arc, exposing its control port, its path nodes as integer x/y positions, and
 * the controller, chain controller, component or group it links to. Each linked object is wrapped
 * in its matching class, and a null from the wrapped arc comes back as null rather than as a
 * wrapper.
 */
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide;
using System;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc
{
    public class ControlArc
    {
        public TPD.ControlArc COMArc { get; }

        public Int32 ControlPort
        {
            get
            {
                return COMArc.ControlPort;
            }
            set
            {
                COMArc.ControlPort = value;
            }
        }


        public Controller GetController()
        {
            return ReturnCOMController(COMArc.GetController());
        }
        public Controller GetChainController()
        {
            return ReturnCOMController(COMArc.GetChainController());
        }

        /// <summary>
        /// The count comes back as Int64, while AddNode and the position getters take Int32 values.
        /// </summary>
        public Int64 GetNodeCount()
        {
            return COMArc.GetNodeCount();
        }
        public void AddNode(Int32 x, Int32 y)
        {
            COMArc.AddNode(x, y);
        }
        public Int32 GetNodePosX(Int32 i)
        {
           return COMArc.GetNodePosX(i);
        }
        public Int32 GetNodePosY(Int32 i)
        {
            return COMArc.GetNodePosY(i);
        }


        /// <summary>
        /// SystemComponent.FindComponentType picks the concrete wrapper class for the raw
        /// component; this method only guards against null.
        /// </summary>
        public CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide.SystemComponent GetComponent()
        {
            var comp = COMArc.GetComponent();
            if (comp == null)
            { return null; }

            return SystemComponent.FindComponentType(comp, true);
        }

        public CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide.ComponentGroup GetGroup()
        {
            var comp = COMArc.GetGroup();
            if (comp == null)
            { return null; }

            return new CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide.ComponentGroup(comp);
        }

        /// <summary>
        /// Shared by GetController and GetChainController so that a null controller maps to null
        /// instead of reaching the Controller constructor, which throws ArgumentNullException on
        /// null.
        /// </summary>
        private Controller ReturnCOMController(TPD.Controller COMContorller)
        {
            if (COMContorller == null)
            {
                return null;
            }

            return new Controller(COMContorller);
        }

        public ControlArc(TPD.ControlArc arc)
        {
            COMArc = arc ?? throw new ArgumentNullException(nameof(arc));
        }
    }
}
