// Stand-in for the report viewer library (Microsoft.Reporting.WinForms): the part of an RDLC
// report definition the stand-in reads, whatever the schema namespace: each DataSet's Name and
// its optional Fields, and the ReportParameters.
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Xml.Linq;

namespace Microsoft.Reporting.WinForms
{
    internal sealed class ReportDefinition
    {
        internal sealed class DataSet
        {
            public string Name;
            /// <summary>Properties rendered, in order; empty means every public property.</summary>
            public List<string> Fields;
        }

        public readonly List<DataSet> DataSets = new List<DataSet>();
        public readonly ReportParameterInfoCollection Parameters;

        public ReportDefinition(TextReader reader)
        {
            var root = XDocument.Load(reader).Root;
            IEnumerable<XElement> Children(XElement e, string name) => e.Elements().Where(c => c.Name.LocalName == name);
            string Attr(XElement e) => (string)e.Attribute("Name");

            foreach (var ds in Children(root, "DataSets").SelectMany(d => Children(d, "DataSet")))
            {
                DataSets.Add(new DataSet
                {
                    Name = Attr(ds),
                    // A field reads the property its DataField names, else the one of its own name.
                    Fields = Children(ds, "Fields").SelectMany(f => Children(f, "Field"))
                        .Select(f => (string)Children(f, "DataField").FirstOrDefault() ?? Attr(f)).ToList()
                });
            }
            Parameters = new ReportParameterInfoCollection(Children(root, "ReportParameters")
                .SelectMany(p => Children(p, "ReportParameter"))
                .Select(p => new ReportParameterInfo(Attr(p), (bool?)Children(p, "Nullable").FirstOrDefault() ?? false))
                .ToList());
        }
    }
}
