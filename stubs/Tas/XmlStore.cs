// Shared by the stand-ins for the simulation host's document libraries (TBD, TSD, TAS3D):
// their documents are plain XML files (stubs/README.md); each stand-in object reads and
// writes the attributes of its own element, so saving writes back the document as held.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Xml;
using System.Xml.Linq;

namespace Tas
{
    internal static class XmlStore
    {
        static readonly CultureInfo Inv = CultureInfo.InvariantCulture;

        /// <summary>The document at path with the given root element, or null if missing or malformed.</summary>
        internal static XDocument Load(string path, string root)
        {
            try
            {
                var doc = XDocument.Load(path, LoadOptions.SetBaseUri);
                return doc.Root.Name.LocalName == root ? doc : null;
            }
            catch (Exception e) when (e is IOException || e is XmlException || e is UnauthorizedAccessException || e is ArgumentException || e is NotSupportedException)
            {
                return null;
            }
        }

        /// <summary>A file path attribute; a relative one is taken from the document's folder.</summary>
        internal static string PathOf(this XElement e, string name)
        {
            var path = e.S(name);
            if (path == "" || Path.IsPathRooted(path) || string.IsNullOrEmpty(e.Document?.BaseUri)) return path;
            return Path.Combine(Path.GetDirectoryName(new Uri(e.Document.BaseUri).LocalPath), path);
        }

        internal static string S(this XElement e, string name) => (string)e.Attribute(name) ?? "";
        internal static float F(this XElement e, string name) => e.Attribute(name) == null ? 0 : float.Parse(e.Attribute(name).Value, Inv);
        internal static int I(this XElement e, string name) => e.Attribute(name) == null ? 0 : int.Parse(e.Attribute(name).Value, Inv);
        internal static void Set(this XElement e, string name, object value) => e.SetAttributeValue(name, Convert.ToString(value, Inv));

        /// <summary>One stand-in object per element, so the same element always gives the same object.</summary>
        internal static T Wrap<T>(this XElement e, Func<XElement, T> make) where T : class
        {
            if (e == null) return null;
            var o = e.Annotation<T>();
            if (o == null) { o = make(e); e.AddAnnotation(o); }
            return o;
        }

        /// <summary>The index-th child element of that name (index counted from first), or null.</summary>
        internal static XElement Nth(this XElement e, string name, int index, int first = 0) =>
            index < first ? null : e?.Elements(name).ElementAtOrDefault(index - first);

        /// <summary>An hourly array: whitespace-separated numbers, 24 a day.</summary>
        internal static float[] Hours(this XElement e, string name) => Numbers(e.S(name));

        internal static float[] Numbers(string text) =>
            text.Split((char[])null, StringSplitOptions.RemoveEmptyEntries).Select(v => float.Parse(v, Inv)).ToArray();

        /// <summary>A grid of numbers, rows separated by ';', as many columns as the first row (or as given).</summary>
        internal static double[,] Grid(string text, int columns = -1)
        {
            var rows = text.Split(new[] { ';' }, StringSplitOptions.RemoveEmptyEntries).Select(Numbers).ToList();
            var grid = new double[rows.Count, columns >= 0 ? columns : rows.Count == 0 ? 0 : rows[0].Length];
            for (int i = 0; i < rows.Count; i++)
                for (int j = 0; j < rows[i].Length && j < grid.GetLength(1); j++) grid[i, j] = rows[i][j];
            return grid;
        }

        internal static string Format(IEnumerable<float> values) =>
            string.Join(" ", values.Select(v => Math.Round(v, 2).ToString(Inv)));

        /// <summary>
        /// Hour (0-23) of day `day` counted from 0 in an array of n days: the array is read
        /// cyclically, day k taking its day k mod n (so 24 values stand for every day).
        /// </summary>
        internal static float At(float[] hours, int day, int hour) =>
            hours.Length < 24 ? 0 : hours[(day % (hours.Length / 24)) * 24 + hour];

        /// <summary>The values as a 1-based array, as the host's arrays come.</summary>
        internal static Array OneBased(float[] values)
        {
            var a = Array.CreateInstance(typeof(float), new[] { values.Length }, new[] { 1 });
            for (int i = 0; i < values.Length; i++) a.SetValue(values[i], i + 1);
            return a;
        }

        /// <summary>The shortest whole number of days with which the hourly values repeat.</summary>
        internal static float[] Shortest(float[] values)
        {
            int days = values.Length / 24;
            for (int p = 1; p < days; p++)
            {
                int i = p * 24;
                while (i < values.Length && values[i] == values[i - p * 24]) i++;
                if (i == values.Length) return values.Take(p * 24).ToArray();
            }
            return values;
        }
    }
}
