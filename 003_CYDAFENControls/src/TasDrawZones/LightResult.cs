/*
 * One sample of a lighting result grid: a position X, Y, a value V and the grid spacing it came
 * from, all mutable so the grid helpers in extensions can interpolate, zero or blur values in
 * place.
 */
namespace CYDAFEN.Controls.TasDrawZones
{
    public class LightResult
    {
        private float x;
        private float y;
        private float v;
        private float gridSize;

        public LightResult(float X, float Y, float V, float GridSize)
        {
            x = X;
            y = Y;
            v = V;
            gridSize = GridSize;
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

        public float V
        {
            get { return v; }
            set { v = value; }
        }

        public float GridSize
        {
            get { return gridSize; }
            set { gridSize = value; }
        }
    }
}
