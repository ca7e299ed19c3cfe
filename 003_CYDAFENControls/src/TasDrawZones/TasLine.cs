/*
 * A line segment from (X0, Y0) to (X1, Y1) with a drawing thickness; ZoneData keeps its walls as a
 * list of these.
 */
namespace CYDAFEN.Controls.TasDrawZones
{
    /// <summary>
    /// A line segment with a thickness
    /// </summary>
    public class TasLine
    {
        private float x0;
        private float x1;
        private float y0;
        private float y1;
        private float thickness;

        /// <summary>
        /// Thickness is not a constructor argument, so it stays 0 until the Thickness property is
        /// set.
        /// </summary>
        public TasLine(float X0, float Y0, float X1, float Y1)
        {
            this.X0 = X0;
            this.Y0 = Y0;
            this.X1 = X1;
            this.Y1 = Y1;
        }

        public float X0
        {
            get { return x0; }
            set { x0 = value; }
        }

        public float X1
        {
            get { return x1; }
            set { x1 = value; }
        }

        public float Y0
        {
            get { return y0; }
            set { y0 = value; }
        }

        public float Y1
        {
            get { return y1; }
            set { y1 = value; }
        }

        public float Thickness
        {
            get { return thickness; }
            set { thickness = value; }
        }

    }
}
