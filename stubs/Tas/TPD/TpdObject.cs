// Stand-in for the simulation host's systems library (TPD, a COM library of the host): the common
// ground of every systems object. Each object is one element of the document's XML file (see
// stubs/README.md, "TPD"); its members read and write what that element holds. Members the data
// library reaches late-bound through `dynamic` and that are not declared resolve by the same rules.
using global::System;
using global::System.Collections.Generic;
using global::System.Dynamic;
using global::System.Globalization;
using global::System.Linq;
using global::System.Xml.Linq;

namespace TPD
{
    public class TpdObject : DynamicObject
    {
        internal XElement El;
        internal TPDDoc Doc;
        static readonly CultureInfo Inv = CultureInfo.InvariantCulture;

        // ---- wrapping: one object per element, its type named by the element ----
        internal static TpdObject Wrap(TPDDoc doc, XElement el)
        {
            if (el == null) return null;
            if (doc.Objects.TryGetValue(el, out var o)) return o;
            var t = TypeOf(el.Name.LocalName) ?? throw new FormatException("Unknown systems element " + el.Name);
            o = (TpdObject)Activator.CreateInstance(t, true);
            o.El = el; o.Doc = doc;
            doc.Objects[el] = o;
            return o;
        }

        internal static Type TypeOf(string name)
        {
            var t = typeof(TpdObject).Assembly.GetType("TPD." + name);
            return t != null && typeof(TpdObject).IsAssignableFrom(t) ? t : null;
        }

        TpdObject W(XElement e) => Wrap(Doc, e);

        // children standing for objects of a type (a reference child <Type ref="GUID"/> stands for the referenced one)
        internal IEnumerable<XElement> Kids(Type t) => El.Elements()
            .Where(e => e.Attribute("of") == null && TypeOf(e.Name.LocalName) is Type k && t.IsAssignableFrom(k))
            .Select(e => e.Attribute("ref") is XAttribute r ? Doc.ByGuid(r.Value) : e);

        internal int Count(Type t) => Kids(t).Count();

        // by 1-based index or by name
        internal TpdObject Nth(Type t, object index)
        {
            if (index is string s) return W(Kids(t).FirstOrDefault(e => (string)e.Attribute("Name") == s));
            int i = Convert.ToInt32(index);
            return W(Kids(t).Skip(i - 1).FirstOrDefault());
        }

        internal TpdObject Add(Type t)
        {
            var e = new XElement(t.Name, new XAttribute("GUID", global::System.Guid.NewGuid().ToString("B").ToUpperInvariant()));
            El.Add(e);
            return W(e);
        }

        internal void AddRef(TpdObject o) => El.Add(new XElement(o.El.Name, new XAttribute("ref", o.GUIDValue)));

        internal void RemoveKid(TpdObject o) =>
            El.Elements().Where(e => e == o.El || (string)e.Attribute("ref") == o.GUIDValue).ToList().ForEach(e => e.Remove());

        internal T Up<T>() where T : TpdObject => (T)W(El.Ancestors().FirstOrDefault(e => TypeOf(e.Name.LocalName) is Type k && typeof(T).IsAssignableFrom(k)));

        internal string GUIDValue
        {
            get
            {
                var g = (string)El.Attribute("GUID");
                if (g == null) El.SetAttributeValue("GUID", g = global::System.Guid.NewGuid().ToString("B").ToUpperInvariant());
                return g;
            }
        }

        // ---- values: an attribute, an object child <Type of="Member">, or a reference to another object by GUID ----
        internal string Raw(string name) => (string)(El.Attribute(name) ?? El.Attributes().FirstOrDefault(a => string.Equals(a.Name.LocalName, name, StringComparison.OrdinalIgnoreCase)));

        internal TpdObject Member(string name)
        {
            var c = El.Elements().FirstOrDefault(e => string.Equals((string)e.Attribute("of"), name, StringComparison.OrdinalIgnoreCase));
            if (c != null) return W(c);
            var r = Raw(name);
            return r != null && r.StartsWith("{") ? W(Doc.ByGuid(r)) : null;
        }

        internal T Get<T>(string name) => (T)ConvertTo(Raw(name), typeof(T));

        // an object part held as <Type of="name"/>, made empty when the file has none
        internal T Own<T>(string name) where T : TpdObject
        {
            if (Member(name) is T o) return o;
            var e = new XElement(typeof(T).Name, new XAttribute("of", name));
            El.Add(e);
            return (T)W(e);
        }

        // a file path held relative to the systems document's folder
        internal string PathOf(string name)
        {
            var p = Raw(name);
            return p == null || global::System.IO.Path.IsPathRooted(p) || Doc.GetPathName() == null ? p
                : global::System.IO.Path.Combine(global::System.IO.Path.GetDirectoryName(global::System.IO.Path.GetFullPath(Doc.GetPathName())), p);
        }

        internal T Obj<T>(string name) where T : TpdObject => (T)(Member(name) ?? (TpdObject)Up<T>());

        internal object Any(string name) => (object)Member(name) ?? Parse(Raw(name));

        internal void Put(string name, object value)
        {
            if (value is TpdObject o) { El.SetAttributeValue(name, o.GUIDValue); return; }
            El.Elements().Where(e => (string)e.Attribute("of") == name).Remove();
            El.SetAttributeValue(name, value == null ? null : value is Enum ? Convert.ToInt32(value).ToString(Inv) : Convert.ToString(value, Inv));
        }

        static object Parse(string s) => s == null ? null : double.TryParse(s, NumberStyles.Float, Inv, out var d) ? (object)d : s;

        internal static object ConvertTo(string s, Type t)
        {
            if (t == typeof(string) || t == typeof(object)) return s;
            if (s == null) return t.IsValueType ? Activator.CreateInstance(t) : null;
            if (t.IsEnum) return int.TryParse(s, out var n) ? Enum.ToObject(t, n) : Enum.Parse(t, s);
            if (t == typeof(bool)) return s == "1" || s == "-1" || s.Equals("true", StringComparison.OrdinalIgnoreCase);
            return Convert.ChangeType(double.Parse(s, Inv), t, Inv);
        }

        // series of values held as one space-separated attribute: SetHourlyValue(h, v) / GetHourlyValue(h) ...
        internal double[] Series(string name) => (Raw(name) ?? "").Split(new[] { ' ' }, StringSplitOptions.RemoveEmptyEntries).Select(v => double.Parse(v, Inv)).ToArray();

        internal void PutSeries(string name, IEnumerable<double> values) => El.SetAttributeValue(name, string.Join(" ", values.Select(v => v.ToString("R", Inv))));

        internal double At(string name, object index)
        {
            var s = Series(name); int i = Convert.ToInt32(index);
            return i >= 0 && i < s.Length ? s[i] : 0;
        }

        internal void SetAt(string name, object index, object value)
        {
            var s = Series(name).ToList(); int i = Convert.ToInt32(index);
            while (s.Count <= i) s.Add(0);
            s[i] = Convert.ToDouble(value, Inv);
            PutSeries(name, s);
        }

        internal double[] Values(string name) => Series(name);

        internal Array OneBased(double[] v)
        {
            var a = Array.CreateInstance(typeof(double), new[] { v.Length }, new[] { 1 });
            for (int i = 0; i < v.Length; i++) a.SetValue(v[i], i + 1);
            return a;
        }

        internal void AddNodeAt(object x, object y)
        {
            PutSeries("NodePosX", Series("NodePosX").Concat(new[] { Convert.ToDouble(x) }));
            PutSeries("NodePosY", Series("NodePosY").Concat(new[] { Convert.ToDouble(y) }));
        }

        // names of the enclosing plant room / system / groups / zone and this one
        internal string FullName() => string.Join("/", El.AncestorsAndSelf().Reverse()
            .Where(e => e.Name.LocalName != "TPD" && e.Name.LocalName != "EnergyCentre").Select(e => (string)e.Attribute("Name")));

        internal TasPosition Position() => new TasPosition(this);

        // pipes (plant) or ducts (system) joined to this component, by the port they meet it at
        internal IEnumerable<TpdObject> Joined<T>(bool input, object port) where T : TpdObject
        {
            var room = (TpdObject)Up<System>() ?? Up<PlantRoom>();
            var end = input ? "DownstreamComponent" : "UpstreamComponent";
            return room.Kids(typeof(T)).Select(W).Where(p => p.Raw(end) == GUIDValue && (port == null || p.Get<int>(end + "Port") == Convert.ToInt32(port)));
        }

        internal TpdObject W1(Type t) => W(Kids(t).FirstOrDefault());

        internal TpdObject ByGuid(object guid) => W(El.Descendants().FirstOrDefault(e => (string)e.Attribute("GUID") == (string)guid));

        // a named value of the additional data store
        internal static string Key(string name) => "Data." + global::System.Xml.XmlConvert.EncodeLocalName(name);

        // control arcs of the controllers around that end at this component (at a control port)
        internal int ArcsTo(object port)
        {
            var room = (TpdObject)Up<System>() ?? Up<PlantRoom>();
            return room == null ? 0 : room.El.Descendants().Where(e => (e.Name.LocalName == "ControlArc" || e.Name.LocalName == "PlantControlArc")
                && (string)e.Attribute("Component") == GUIDValue && ((int?)e.Attribute("ControlPort") ?? 0) == Convert.ToInt32(port)).Count();
        }

        // the stand-in holds a systems document, not the engine that simulates it
        internal static string NoEngine() => "The systems engine is not part of the stand-in; results come from the document's file";
        internal static Exception NoEngineError() => new NotSupportedException(NoEngine());

        // ---- results: the hourly values the file holds, combined by period ----
        public Array GetResultsData(tpdResultsPeriod period, tpdCombinerType combiner, int column, int start, int count)
        {
            var hourly = Doc.Hourly(El, column);
            if (hourly == null) return null;
            var all = Periods.Combine(hourly, period, combiner);
            return OneBased(all.Skip(start - 1).Take(count).ToArray());
        }

        // ---- late-bound members not declared: the same rules as the declared ones ----
        public override bool TryGetMember(GetMemberBinder binder, out object result)
        {
            // a value the file does not hold reads as nothing: null, or the default of the type it is taken as
            result = (object)Member(binder.Name) ?? new Value(Raw(binder.Name));
            return true;
        }

        public override bool TrySetMember(SetMemberBinder binder, object value) { Put(binder.Name, value); return true; }

        public override bool TryInvokeMember(InvokeMemberBinder binder, object[] args, out object result)
        {
            result = null;
            var n = binder.Name;
            if (n == "GetFuelSourceCount" && args.Length == 0) { result = Raw("FuelSource") == null ? 0 : 1; return true; }
            if (n.StartsWith("Get", StringComparison.OrdinalIgnoreCase) && n.EndsWith("Count", StringComparison.Ordinal) && args.Length == 0)
            {
                var t = TypeOf(n.Substring(3, n.Length - 8));
                if (t == null) return false;
                result = Count(t); return true;
            }
            if (n.StartsWith("Get", StringComparison.OrdinalIgnoreCase))
            {
                var x = n.Substring(3);
                // a component's fuel is a reference to one of the energy centre's fuel sources
                if (x == "FuelSource" && args.Length == 1) { result = Member("FuelSource"); return true; }
                if (args.Length == 0 && x == "Position") { result = Position(); return true; }
                if (args.Length == 0 && (x == "FullName" || x == "DynamicName")) { result = FullName(); return true; }
                if (args.Length == 0)
                {
                    result = Member(x) ?? (TypeOf(x) is Type u ? W(El.Ancestors().FirstOrDefault(e => TypeOf(e.Name.LocalName) is Type k && u.IsAssignableFrom(k))) : null);
                    if (result == null && Raw(x) is string s) result = new Value(s);
                    return true;
                }
                if (args.Length == 2 && (x == "InputPipe" || x == "OutputPipe")) { result = Joined<Pipe>(x == "InputPipe", args[0]).Skip(Convert.ToInt32(args[1]) - 1).FirstOrDefault(); return true; }
                if (args.Length == 2 && (x == "InputDuct" || x == "OutputDuct")) { result = Joined<Duct>(x == "InputDuct", args[0]).Skip(Convert.ToInt32(args[1]) - 1).FirstOrDefault(); return true; }
                if (args.Length == 1 && (x == "InputPipeCount" || x == "OutputPipeCount")) { result = Joined<Pipe>(x == "InputPipeCount", args[0]).Count(); return true; }
                if (args.Length == 1 && (x == "InputDuctCount" || x == "OutputDuctCount")) { result = Joined<Duct>(x == "InputDuctCount", args[0]).Count(); return true; }
                if (args.Length == 1 && TypeOf(x) is Type t) { result = Nth(t, args[0]); return true; }
                if (args.Length == 1) { result = At(x, args[0]); return true; }
            }
            if (n == "SetPosition" && args.Length == 2) { Put("PosX", args[0]); Put("PosY", args[1]); return true; }
            if (n == "SetSize" && args.Length == 2) { Put("Width", args[0]); Put("Height", args[1]); return true; }
            if (n == "SetFuelSource" && args.Length == 2) { Put("FuelSource", args[1]); return true; }
            if (n.StartsWith("Set", StringComparison.Ordinal) && args.Length == 1) { Put(n.Substring(3), args[0]); return true; }
            if (n.StartsWith("Set", StringComparison.Ordinal) && args.Length == 2) { SetAt(n.Substring(3), args[0], args[1]); return true; }
            if (n.StartsWith("Remove", StringComparison.Ordinal) && args.Length == 0) { Put(n.Substring(6), null); return true; }
            return false;
        }

        public override string ToString() => Raw("Name") ?? El.Name.LocalName;
    }

    // A late-bound value read from the file: converts to whatever type the caller takes it as.
    internal sealed class Value : DynamicObject, IConvertible
    {
        readonly string s;
        internal Value(string s) { this.s = s; }
        public override bool TryConvert(ConvertBinder binder, out object result) { result = TpdObject.ConvertTo(s, binder.Type); return true; }
        public override bool TryBinaryOperation(BinaryOperationBinder binder, object arg, out object result)
        {
            if (arg == null && binder.Operation == global::System.Linq.Expressions.ExpressionType.Equal) { result = s == null; return true; }
            if (arg == null && binder.Operation == global::System.Linq.Expressions.ExpressionType.NotEqual) { result = s != null; return true; }
            var a = (double)TpdObject.ConvertTo(s, typeof(double)); var b = Convert.ToDouble(arg is Value v ? v.s : arg, CultureInfo.InvariantCulture);
            switch (binder.Operation)
            {
                case global::System.Linq.Expressions.ExpressionType.Add: result = a + b; return true;
                case global::System.Linq.Expressions.ExpressionType.Subtract: result = a - b; return true;
                case global::System.Linq.Expressions.ExpressionType.Multiply: result = a * b; return true;
                case global::System.Linq.Expressions.ExpressionType.Divide: result = a / b; return true;
                case global::System.Linq.Expressions.ExpressionType.Equal: result = a == b; return true;
                case global::System.Linq.Expressions.ExpressionType.NotEqual: result = a != b; return true;
                case global::System.Linq.Expressions.ExpressionType.GreaterThan: result = a > b; return true;
                case global::System.Linq.Expressions.ExpressionType.LessThan: result = a < b; return true;
            }
            result = null; return false;
        }
        public override string ToString() => s;
        double D => (double)TpdObject.ConvertTo(s, typeof(double));
        public TypeCode GetTypeCode() => double.TryParse(s, NumberStyles.Float, CultureInfo.InvariantCulture, out _) ? TypeCode.Double : TypeCode.String;
        public bool ToBoolean(IFormatProvider p) => (bool)TpdObject.ConvertTo(s, typeof(bool));
        public byte ToByte(IFormatProvider p) => (byte)D;
        public char ToChar(IFormatProvider p) => s[0];
        public DateTime ToDateTime(IFormatProvider p) => DateTime.Parse(s, CultureInfo.InvariantCulture);
        public decimal ToDecimal(IFormatProvider p) => (decimal)D;
        public double ToDouble(IFormatProvider p) => D;
        public short ToInt16(IFormatProvider p) => (short)D;
        public int ToInt32(IFormatProvider p) => (int)D;
        public long ToInt64(IFormatProvider p) => (long)D;
        public sbyte ToSByte(IFormatProvider p) => (sbyte)D;
        public float ToSingle(IFormatProvider p) => (float)D;
        public string ToString(IFormatProvider p) => s;
        public object ToType(Type t, IFormatProvider p) => TpdObject.ConvertTo(s, t);
        public ushort ToUInt16(IFormatProvider p) => (ushort)D;
        public uint ToUInt32(IFormatProvider p) => (uint)D;
        public ulong ToUInt64(IFormatProvider p) => (ulong)D;
    }
}
