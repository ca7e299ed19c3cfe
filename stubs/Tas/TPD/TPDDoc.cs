// Stand-in for the simulation host's systems library (TPD): the systems document. It opens and
// saves the stand-in's plain XML file (stubs/README.md, "TPD"); its energy centre is the file's root.
using global::System.Collections.Generic;
using global::System.IO;
using global::System.Linq;
using global::System.Xml.Linq;

namespace TPD
{
    public class TPDDoc
    {
        internal readonly Dictionary<XElement, TpdObject> Objects = new Dictionary<XElement, TpdObject>();
        XDocument xml;
        string path;
        bool readOnly;

        public EnergyCentre EnergyCentre => xml == null ? null : (EnergyCentre)TpdObject.Wrap(this, xml.Root.Element("EnergyCentre"));

        // VT_BOOL results: -1 done, 0 not done
        public int Open(string path) => Load(path, false);

        public int OpenReadOnly(string path) => Load(path, true);

        int Load(string file, bool ro)
        {
            if (!File.Exists(file)) return 0;
            xml = XDocument.Load(file);
            Objects.Clear();
            path = file; readOnly = ro;
            return -1;
        }

        public int Create(string file)
        {
            xml = new XDocument(new XElement("TPD", new XElement("EnergyCentre", new XAttribute("Name", "Energy Centre"))));
            Objects.Clear();
            path = file; readOnly = false;
            return -1;
        }

        public int Save()
        {
            if (xml == null || readOnly) return 0;
            xml.Save(path);
            return -1;
        }

        public void Close()
        {
            xml = null; path = null;
            Objects.Clear();
        }

        public string GetPathName() => path;

        public string Simulate(int start, int end, int hWnd) => TpdObject.NoEngine();

        public void SetCancelSimulation() { }

        internal XElement ByGuid(string guid) => xml.Root.Descendants().FirstOrDefault(e => (string)e.Attribute("GUID") == guid);

        // hourly values of a result column: 24 values stand for every day of the year, or 8760 values
        internal double[] Hourly(XElement owner, int? column)
        {
            var r = column == null ? owner : owner.Elements("Results").FirstOrDefault(e => (int)e.Attribute("Column") == column);
            if (r == null) return null;
            var v = r.Value.Split(new[] { ' ', '\n', '\r', '\t' }, global::System.StringSplitOptions.RemoveEmptyEntries)
                .Select(s => double.Parse(s, global::System.Globalization.CultureInfo.InvariantCulture)).ToArray();
            return v.Length == 24 ? Enumerable.Range(0, 8760).Select(h => v[h % 24]).ToArray() : v;
        }
    }

    public class TPDDocClass : TPDDoc { }

    // A drawing position of a systems object (its PosX and PosY)
    public class TasPosition
    {
        readonly TpdObject owner;
        internal TasPosition(TpdObject owner) { this.owner = owner; }
        public int x { get => owner.Get<int>("PosX"); set => owner.Put("PosX", value); }
        public int y { get => owner.Get<int>("PosY"); set => owner.Put("PosY", value); }
    }
}
