/*
 * A text label anchored at an X, Y position; ZoneData.AddLabel creates these through the
 * three-argument constructor.
 */
namespace CYDAFEN.Controls.TasDrawZones
{
public class PointLabel
    {
        private float x = 0;
        private float y = 0;
        private string label;

        /// <summary>
        /// Leaves X and Y at 0 and Label null until set.
        /// </summary>
        public PointLabel() { }

        public PointLabel(float X, float Y, string Label)
        {
            x = X;
            y = Y;
            label = Label;
        }

        public float X
        {
            get { return x; }
            set { x = value; }
        }

        public float Y
        {
            get { return y; }
            set { y = value; }
        }

        public string Label
        {
            get { return label; }
            set { label = value; }
        }
    }
}
