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

        // a component's design conditions are those its duty is sized for, when it has a duty part
        internal TpdObject DesignOwner() => Member("Duty") ?? this;

        internal T Obj<T>(string name) where T : TpdObject => (T)(Member(name) ?? (TpdObject)Up<T>());

        internal object Any(string name) => (object)Member(name) ?? (Raw(name) is string s ? new Value(s) : null);

        internal void Put(string name, object value)
        {
            if (value is TpdObject o) { El.SetAttributeValue(name, o.GUIDValue); return; }
            El.Elements().Where(e => (string)e.Attribute("of") == name).Remove();
            El.SetAttributeValue(name, value == null ? null : value is Enum ? Convert.ToInt32(value).ToString(Inv) : Convert.ToString(value, Inv));
        }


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

        // control or sensor arcs of the controllers around that end at this component (at a port)
        internal IEnumerable<TpdObject> ArcsAt(string kind, object port)
        {
            var room = (TpdObject)Up<System>() ?? Up<PlantRoom>();
            var portName = kind == "ControlArc" ? "ControlPort" : "SensorPort";
            return room == null ? Enumerable.Empty<TpdObject>() : room.El.Descendants()
                .Where(e => (e.Name.LocalName == kind || e.Name.LocalName == "Plant" + kind) && (string)e.Attribute("Component") == GUIDValue
                    && (port == null || ((int?)e.Attribute(portName) ?? 0) == Convert.ToInt32(port))).Select(W);
        }

        internal int ArcsTo(object port) => ArcsAt("ControlArc", port).Count();

        // the type a member name stands for, as the host names it in its methods
        internal Type Kind(string x)
        {
            bool plant = Up<System>() == null && !(this is System);
            switch (x)
            {
                case "Component": return plant ? typeof(PlantComponent) : typeof(SystemComponent);
                case "Controller": return plant ? typeof(PlantController) : typeof(Controller);
                case "Group": return plant ? typeof(PlantComponentGroup) : typeof(ComponentGroup);
                case "Junction": return plant ? typeof(PlantJunction) : typeof(Junction);
                case "Label": return plant ? typeof(PlantLabel) : typeof(SystemLabel);
                case "DesignCondition": return typeof(DesignConditionLoad);
                case "DesignDay": return typeof(DesignDayLoad);
                case "Schedule": return typeof(PlantSchedule);
                case "ScheduleDay": return typeof(PlantScheduleDay);
                case "DayType": return typeof(PlantDayType);
                case "Calendar": return typeof(PlantCalendar);
                case "Surface": return typeof(SurfaceLoad);
                case "Fluid": return typeof(fluid);
                case "Boiler": return typeof(BoilerPlant);
                case "Chp": return typeof(CHP);
                case "Profile": return typeof(ProfileData);
                case "Zone": return typeof(SystemZone);
            }
            return TypeOf(x) ?? (x.StartsWith("Modifier") ? TypeOf("ProfileData" + x) : null);
        }

        // a profile's modifiers: its children of the ProfileDataModifier kinds
        IEnumerable<XElement> Modifiers() => El.Elements().Where(e => e.Attribute("of") == null && e.Name.LocalName.StartsWith("ProfileDataModifier")
            && Enum.IsDefined(typeof(tpdProfileDataModifierType), "tpd" + e.Name.LocalName));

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
            // Every member name resolves here, so a name that the file does not hold reads as an
            // empty Value instead of failing. Late binding to a real COM object throws an
            // exception when the object has no member of that name.
            return true;
        }

        public override bool TrySetMember(SetMemberBinder binder, object value) { Put(binder.Name, value); return true; }

        public override bool TryInvokeMember(InvokeMemberBinder binder, object[] args, out object result)
        {
            result = null;
            var n = binder.Name;
            var a = args.Length;
            string x = n.StartsWith("Get", StringComparison.OrdinalIgnoreCase) || n.StartsWith("Set") || n.StartsWith("Add") ? n.Substring(3) : n.StartsWith("Remove") ? n.Substring(6) : null;
            switch (n)
            {
                // a component's fuel is a reference to one of the energy centre's fuel sources
                case "GetFuelSourceCount": result = Raw("FuelSource") == null ? 0 : 1; return true;
                case "GetFuelSource": result = Member("FuelSource"); return true;
                case "SetFuelSource": Put("FuelSource", args[1]); return true;
                case "GetFullName": case "GetDynamicName": result = FullName(); return true;
                case "GetPosition": result = Position(); return true;
                case "SetPosition": Put("PosX", args[0]); Put("PosY", args[1]); return true;
                case "SetSize": Put("Width", args[0]); Put("Height", args[1]); return true;
                case "GetModifierCount": result = Modifiers().Count(); return true;
                case "GetModifier": result = W(Modifiers().Skip(Convert.ToInt32(args[0]) - 1).FirstOrDefault()); return true;
                case "GetModifierType": result = Enum.Parse(typeof(tpdProfileDataModifierType), "tpd" + Modifiers().Skip(Convert.ToInt32(args[0]) - 1).First().Name.LocalName); return true;
                case "RemoveModifier": Modifiers().Skip(Convert.ToInt32(args[0]) - 1).Take(1).ToList().ForEach(e => e.Remove()); return true;
                case "ClearModifiers": Modifiers().ToList().ForEach(e => e.Remove()); return true;
                case "DeleteAllControllers": El.Elements().Where(e => Kind("Controller").IsAssignableFrom(TypeOf(e.Name.LocalName) ?? typeof(string))).Remove(); return true;
                case "GetControlArcCount": case "GetSensorArcCount": result = ArcsAt(x.Substring(0, x.Length - 5), a == 1 ? args[0] : null).Count(); return true;
                case "GetControlArc": case "GetSensorArc": result = ArcsAt(x, args[0]).Skip(Convert.ToInt32(args[1]) - 1).FirstOrDefault(); return true;
                case "GetInputPipe": case "GetOutputPipe": result = Joined<Pipe>(x == "InputPipe", args[0]).Skip(Convert.ToInt32(args[1]) - 1).FirstOrDefault(); return true;
                case "GetInputDuct": case "GetOutputDuct": result = Joined<Duct>(x == "InputDuct", args[0]).Skip(Convert.ToInt32(args[1]) - 1).FirstOrDefault(); return true;
                case "GetInputPipeCount": case "GetOutputPipeCount": result = Joined<Pipe>(x == "InputPipeCount", args[0]).Count(); return true;
                case "GetInputDuctCount": case "GetOutputDuctCount": result = Joined<Duct>(x == "InputDuctCount", args[0]).Count(); return true;
            }
            if (x == null) return false;
            if (n.StartsWith("Get", StringComparison.OrdinalIgnoreCase) && x.EndsWith("Count") && a == 0)
            {
                // children of a kind, else a count the file holds
                var t = Kind(x.Substring(0, x.Length - 5));
                result = t != null ? Count(t) : Get<int>(x);
                return true;
            }
            if (n.StartsWith("Get", StringComparison.OrdinalIgnoreCase) && a == 0)
            {
                // the part or reference of that name, else the nearest enclosing object of that kind, else a value
                result = Member(x) ?? (Kind(x) is Type u ? W(El.Ancestors().FirstOrDefault(e => TypeOf(e.Name.LocalName) is Type k && u.IsAssignableFrom(k))) : null);
                if (result == null && Raw(x) is string v) result = new Value(v);
                return true;
            }
            if (n.StartsWith("Get", StringComparison.OrdinalIgnoreCase) && a == 1)
            {
                result = Kind(x) is Type t ? (object)Nth(t, args[0]) : At(x, args[0]);
                return true;
            }
            if (n.StartsWith("Add") && a == 0 && Kind(x) is Type add) { result = Add(add); return true; }
            if (n.StartsWith("Add") && a == 1 && args[0] is TpdObject o) { AddRef(o); return true; }
            if (n.StartsWith("Remove") && a == 1 && args[0] is TpdObject r) { RemoveKid(r); return true; }
            if (n.StartsWith("Remove") && a == 0) { Put(x, null); return true; }
            if (n.StartsWith("Set") && a == 1) { Put(x, args[0]); return true; }
            if (n.StartsWith("Set") && a == 2) { SetAt(x, args[0], args[1]); return true; }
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
        // Visual Basic's late binder passes a value to a parameter of type Double only through a conversion operator.
        public static implicit operator double(Value v) => v.D;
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
