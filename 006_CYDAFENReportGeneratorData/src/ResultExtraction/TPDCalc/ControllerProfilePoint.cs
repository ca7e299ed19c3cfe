using System;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc
{
    /// <summary>
    /// The C# wrapper for a <c>ControllerProfilePoint</c> COM instance
    /// </summary>
    public class ControllerProfilePoint
    {
        /// <summary>
        /// The COM <c>ControllerProfilePoint</c> instance that this object wraps
        /// </summary>
        public TPD.ControllerProfilePoint COMPoint { get; }

        /// <summary>
        /// Returns the X value of the point
        /// </summary>
        public double X
        {
            // Reads and writes go straight to the COM point, so a change is seen at once by
            // anything else holding the same point, including the profile that owns it.
            get => COMPoint.x;
            set => COMPoint.x = value;
        }

        /// <summary>
        /// Returns the Y value of the point
        /// </summary>
        public double Y
        {
            get => COMPoint.y;
            set => COMPoint.y = value;
        }

        /// <summary>
        /// Initialises a new instance of the <c>ControllerProfilePoint</c> wrapper class to wrap the specified COM object
        /// </summary>
        /// <param name="point">The COM <c>ControllerProfilePoint</c> instance to wrap</param>
        /// <exception cref="ArgumentNullException">Thrown if a "null" value is passed in for the COM object</exception>
        public ControllerProfilePoint(TPD.ControllerProfilePoint point)
        {
            // Rejecting null here means X and Y can read and write COMPoint without a null check.
            COMPoint = point ?? throw new ArgumentNullException(nameof(point));
        }
    }
}
