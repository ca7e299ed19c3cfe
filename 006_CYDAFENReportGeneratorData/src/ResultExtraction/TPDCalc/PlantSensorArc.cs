using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;
using System;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc
{
    /// <summary>
    /// A sensor arc connects a point to a sensor
    /// </summary>
    public class PlantSensorArc
    {
        #region Properties
        /// <summary>
        /// The actual COM interface represented by this object
        /// </summary>
        public TPD.PlantSensorArc COMArc { get; }

        /// <summary>
        /// Returns or sets the sensor port
        /// </summary>
        public int SensorPort
        {
            get
            {
                // The port is an index on the sensor end of the arc.
                return COMArc.SensorPort;
            }
            set
            {
                COMArc.SensorPort = value;
            }
        }
        #endregion

        #region Methods

        /// <summary>
        /// Gets the count of nodes in this arc. These nodes represents coordinates
        /// within the window attached to this plant model
        /// </summary>
        public int GetNodeCount() => COMArc.GetNodeCount();

        /// <summary>
        /// Gets the x position of the 'ith' node
        /// </summary>
        /// <param name="i"></param>
        /// <returns></returns>
        public int GetNodePosX(int i) => COMArc.GetNodePosX(i);

        /// <summary>
        /// Gets the y position of the 'ith' node
        /// </summary>
        public int GetNodePosY(int i) => COMArc.GetNodePosY(i);

        /// <summary>
        /// Adds a new display node
        /// </summary>
        public void AddNode(int x, int y)
        {
            // Nodes are appended to the end, so the arc is drawn in the order the nodes were
            // added.
            COMArc.AddNode(x, y);
        }

        /// <summary>
        /// Gets an attached controller
        /// </summary>
        public PlantController GetController()
        {
            // An arc may link a controller, a pipe or a component. The getters for whichever ends
            // are not attached return null.
            var comCont = COMArc.GetController();

            if (comCont == null)
            {
                return null;
            }
            else
            {
                return new PlantController(comCont);
            }
        }

        /// <summary>
        /// Gets an attached pipe
        /// </summary>
        public Pipe GetPipe()
        {
            var pipeTemp = COMArc.GetPipe();
            if (pipeTemp == null)
            {
                return null;
            }
            else
            {
                return new Pipe(pipeTemp);
            }
        }

        /// <summary>
        /// Gets an attached component
        /// </summary>
        public PlantComponent GetComponent()
        {
            var compTemp = COMArc.GetComponent();
            if (null == compTemp)
            {
                return null;
            }
            else
            {
                // This is resolved to its concrete subclass in the same way as
                // PlantRoom.GetComponent.
                return PlantComponent.FindComponentType(compTemp, true);
            }
        }

        #endregion

        #region Constructor
        public PlantSensorArc(TPD.PlantSensorArc arc)
        {
            COMArc = arc ?? throw new ArgumentNullException("arc");
        }
        #endregion
    }
}
