using System;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc
{
    /// <summary>
    /// Wraps one COM layout label, which may be attached to a system, component, duct or
    /// controller; the matching getter returns null for any other kind.
    /// </summary>
    public class SystemLabel
    {
        public TPD.SystemLabel COMLabel { get; }

        public string Label { get { return COMLabel.Label; } set { COMLabel.Label = value; } }

        public SystemLabel(TPD.SystemLabel label)
        {
            COMLabel = label ?? throw new ArgumentNullException("label");
        }



        /// <summary>
        /// The GetDirection method retrieve the location of the layout label.
        /// </summary>
        /// <returns>The direction of the layout label.</returns>
        public TPD.tpdDirection GetDirection() { return COMLabel.GetDirection(); }


        /// <summary>
        /// The SetDirection method sets the direction of the layout label.
        /// </summary>
        public void SetDirection(TPD.tpdDirection direction) { COMLabel.SetDirection(direction); }

        /// <summary>
        /// The GetWidth method returns the width of the attached component
        /// </summary>
        /// <returns>The width of the attached component</returns>
        public int GetWidth() { return COMLabel.GetWidth(); }

        /// <summary>
        /// The GetHeight method returns the height of the attached component
        /// </summary>
        /// <returns>The height of the attached component</returns>
        public int GetHeight() { return COMLabel.GetHeight(); }

        /// <summary>
        /// The SetSize method sets the dimensions of the attached component
        /// </summary>
        /// <param name="width">The width to set</param>
        /// <param name="height">The height to set</param>
        public void SetSize(int width, int height) { COMLabel.SetSize(width, height); }

        /// <summary>
        /// The GetPosition method retrieves the position of the layout label.
        /// </summary>
        /// <returns>A TasPosition object.</returns>
        public TasPosition GetPosition()
        {
            // A new wrapper is created on each call, so X and Y edits act on whatever the COM
            // object returned.
            return new TasPosition(COMLabel.GetPosition());
        }

        /// <summary>
        /// The SetPosition method sets the position of the layout label.
        /// </summary>
        /// <param name="x">The x-axis coordinate of the label.</param>
        /// <param name="y">The y-axis coordinate of the label.</param>
        public void SetPosition(int x, int y)
        {
            COMLabel.SetPosition(x, y);
        }

        /// <summary>
        /// The GetSystem method returns the system that the label is attached to.
        /// </summary>
        /// <returns>A System object if the label is attached to a system, otherwise null.</returns>
        public AirSideSystem GetSystem()
        {
            var result = COMLabel.GetSystem();
            // Null is checked before wrapping because the AirSideSystem constructor throws on
            // null.
            return result == null ? null : new AirSideSystem(result);
        }

        /// <summary>
        /// The GetComponent method returns the component that the label is attached to.
        /// </summary>
        /// <returns>A SystemComponent object if the label is attached to a component, otherwise null.</returns>
        public Components.AirSide.SystemComponent GetComponent()
        {
            var result = COMLabel.GetComponent();
            // FindComponentType returns the concrete component subclass rather than the base type.
            return result == null ? null : Components.AirSide.SystemComponent.FindComponentType(result, true);
        }

        /// <summary>
        /// The GetDuct method returns the duct that the label is attached to.
        /// </summary>
        /// <returns>A Duct object if the label is attached to a duct, otherwise null.</returns>
        public Duct GetDuct()
        {
            var result = COMLabel.GetDuct();
            return result == null ? null : new Duct(result);
        }

        /// <summary>
        /// The GetController method returns the controller that the label is attached to.
        /// </summary>
        /// <returns>A Controller object if the label is attached to a controller, otherwise null.</returns>
        public Controller GetController()
        {
            var result = COMLabel.GetController();
            return result == null ? null : new Controller(result);
        }
    }
}
