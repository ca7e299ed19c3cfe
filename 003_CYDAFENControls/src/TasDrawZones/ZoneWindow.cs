/*
 * Holds a TasLine position with a door flag. Transparent has no setter and starts true, so it
 * stays true for every window.
 */
namespace CYDAFEN.Controls.TasDrawZones
{
    public class ZoneWindow
    {
        TasLine location;
        /// <summary>
        /// isDoor starts false until it is set.
        /// </summary>
        bool isDoor, transparent = true;

        public ZoneWindow(TasLine Location)
        {
            this.location = Location;
        }

        public TasLine Location
        {
            get { return this.location; }
            set { this.location = value; }
            
        }

        public bool Transparent
        {
            get { return this.transparent; }
        }

        public bool IsDoor
        {
            get { return this.isDoor; }
            set { this.isDoor = value; }
        }
    }
}
