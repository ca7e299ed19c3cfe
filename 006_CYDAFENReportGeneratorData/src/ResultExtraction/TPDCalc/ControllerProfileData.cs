using System;
using TPD;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc
{
    /// <summary>
    /// The C# wrapper for a <c>ControllerProfileData</c> COM instance
    /// </summary>
    public class ControllerProfileData
    {
        /// <summary>
        /// The COM <c>ControllerProfileData</c> instance that this object wraps
        /// </summary>
        public dynamic COMProfile { get; }

        /// <summary>
        /// Returns the count of points in this profile
        /// </summary>
        /// <returns>The count of points in this profile</returns>
        public int Size() => COMProfile.Size();

        /// <summary>
        /// Removes all points from this profile
        /// </summary>
        public void Clear() => COMProfile.Clear();

        /// <summary>
        /// Creates and adds a new point to the profile
        /// </summary>
        /// <param name="x">The X value of the point</param>
        /// <param name="y">The Y value of the point</param>
        /// <returns>the created point</returns>
        public ControllerProfilePoint AddPoint(double x, double y)
            => new ControllerProfilePoint(COMProfile.AddPoint(x, y));

        /// <summary>
        /// Returns a point at a particular index
        /// </summary>
        /// <param name="index">the index of the point to be returned (0 based)</param>
        /// <returns>a profile point</returns>
        public ControllerProfilePoint GetAt(int index)
            => new ControllerProfilePoint(COMProfile.GetAt(index));
            
        /// <summary>
        /// Initialises a new instance of the <c>ControllerProfileData</c> wrapper class to wrap the specified COM object
        /// </summary>
        /// <param name="profile">The COM <c>ControllerProfileData</c> instance to wrap</param>
        /// <exception cref="ArgumentNullException">Thrown if a "null" value is passed in for the COM object</exception>
        public ControllerProfileData(TPD.ControllerProfileData profile)
        {
            // The wrapped object is held as dynamic, so calls on COMProfile such as Size, Clear,
            // AddPoint and GetAt are bound at run time; a misspelt member or wrong argument type
            // fails with a runtime binder exception, not a compile error.
            COMProfile = profile ?? throw new ArgumentNullException(nameof(profile));
        }
    }
}
