// Stand-in for the report viewer library (Microsoft.Reporting.WinForms). No renderer is rebuilt:
// a report is rendered as plain text, the report's name, its parameters, then each data set's
// rows (one line a row, the row's property values separated by tabs), the same for every format.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Collections.Specialized;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Text;

namespace Microsoft.Reporting.WinForms
{
    public enum ProcessingMode { Local }

    /// <summary>Thrown where local processing of a report fails; the cause is the inner exception.</summary>
    public class LocalProcessingException : Exception
    {
        public LocalProcessingException(Exception inner)
            : base("An error occurred during local report processing: " + inner.Message, inner) { }
    }

    public class Warning { }

    public class ReportDataSource
    {
        public ReportDataSource(string name, object dataSourceValue)
        {
            Name = name;
            Value = dataSourceValue;
        }

        public string Name { get; set; }
        public object Value { get; set; }
    }

    public class ReportDataSourceCollection : Collection<ReportDataSource> { }

    public class ReportParameter
    {
        public ReportParameter(string name, string value)
        {
            Name = name;
            Values.Add(value);
        }

        public string Name { get; set; }
        public StringCollection Values { get; } = new StringCollection();
    }

    public class ReportParameterInfo
    {
        internal ReportParameterInfo(string name, bool nullable)
        {
            Name = name;
            Nullable = nullable;
        }

        public string Name { get; }
        public bool Nullable { get; }
    }

    public class ReportParameterInfoCollection : ReadOnlyCollection<ReportParameterInfo>
    {
        internal ReportParameterInfoCollection(IList<ReportParameterInfo> list) : base(list) { }
    }

    public class LocalReport
    {
        private string embeddedResource, path, loaded;
        private ReportDefinition definition;
        private readonly List<ReportParameter> parameters = new List<ReportParameter>();

        public ReportDataSourceCollection DataSources { get; } = new ReportDataSourceCollection();

        public bool EnableExternalImages { get; set; }

        /// <summary>Full manifest name of an .rdlc embedded in one of the loaded assemblies.</summary>
        public string ReportEmbeddedResource
        {
            get => embeddedResource;
            set { SetSource(); embeddedResource = value; }
        }

        public string ReportPath
        {
            get => path;
            set { SetSource(); path = value; }
        }

        public void LoadReportDefinition(Stream stream) => LoadReportDefinition(new StreamReader(stream));

        public void LoadReportDefinition(TextReader reader)
        {
            loaded = reader.ReadToEnd();
            definition = null;
        }

        private void SetSource()
        {
            embeddedResource = path = loaded = null;
            definition = null;
        }

        /// <summary>Drops the parsed definition so that it is read again from its source.</summary>
        public void Refresh() => definition = null;

        /// <summary>
        /// Does nothing in this stub; the library releases the separate application domain it uses
        /// to process local reports.
        /// </summary>
        public void ReleaseSandboxAppDomain() { }

        public ReportParameterInfoCollection GetParameters() => Definition().Parameters;

        public void SetParameters(IEnumerable<ReportParameter> values)
        {
            foreach (var p in values)
            {
                CheckDeclared(p);
                parameters.RemoveAll(old => old.Name == p.Name);
                parameters.Add(p);
            }
        }

        /// <summary>
        /// This stub ignores deviceInfo and always returns empty streams and warnings; the
        /// library's renderers read their device settings from deviceInfo.
        /// </summary>
        public byte[] Render(string format, string deviceInfo, out string mimeType, out string encoding,
            out string fileNameExtension, out string[] streams, out Warning[] warnings)
        {
            switch (format)
            {
                case "PDF":
                    mimeType = "application/pdf";
                    fileNameExtension = "pdf";
                    break;
                case "EXCELOPENXML":
                    mimeType = "application/vnd.openxmlformats-officedocument.spreadsheetml.sheet";
                    fileNameExtension = "xlsx";
                    break;
                case "WORDOPENXML":
                    mimeType = "application/vnd.openxmlformats-officedocument.wordprocessingml.document";
                    fileNameExtension = "docx";
                    break;
                default:
                    throw new ArgumentOutOfRangeException(nameof(format), format, "Unsupported rendering format.");
            }
            encoding = Encoding.UTF8.WebName;
            streams = new string[0];
            warnings = new Warning[0];
            return Encoding.UTF8.GetBytes(RenderText());
        }

        /// <summary>The report's name: the resource or file name without its extension.</summary>
        private string DisplayName =>
            loaded != null ? "Report"
            : path != null ? Path.GetFileNameWithoutExtension(path)
            : Path.GetExtension(Path.GetFileNameWithoutExtension(embeddedResource)).TrimStart('.');

        internal string RenderText()
        {
            var def = Definition();
            parameters.ForEach(CheckDeclared);
            foreach (var ds in def.DataSets.Where(ds => !DataSources.Any(s => s.Name == ds.Name)))
                throw new LocalProcessingException(new InvalidOperationException($"No data source was supplied for the data set '{ds.Name}'."));

            var text = new StringBuilder();
            text.AppendLine(DisplayName);
            foreach (var p in def.Parameters)
                text.AppendLine(p.Name + " = " + string.Join(", ", parameters.Where(s => s.Name == p.Name).SelectMany(s => s.Values.Cast<string>())));
            foreach (var ds in def.DataSets)
            {
                text.AppendLine("[" + ds.Name + "]");
                foreach (var item in (IEnumerable)DataSources.First(s => s.Name == ds.Name).Value)
                {
                    var names = ds.Fields.Count > 0 ? ds.Fields
                        : item.GetType().GetProperties(BindingFlags.Public | BindingFlags.Instance)
                            .Where(p => p.GetIndexParameters().Length == 0).Select(p => p.Name).ToList();
                    text.AppendLine(string.Join("\t", names.Select(n =>
                        Convert.ToString(item.GetType().GetProperty(n)?.GetValue(item), CultureInfo.InvariantCulture))));
                }
            }
            return text.ToString();
        }

        private void CheckDeclared(ReportParameter p)
        {
            if (!Definition().Parameters.Any(d => d.Name == p.Name))
                throw new LocalProcessingException(new ArgumentException($"The report parameter '{p.Name}' is not declared in the report definition."));
        }

        /// <summary>The definition from the loaded text, the file at ReportPath or the embedded resource, in that order.</summary>
        private ReportDefinition Definition()
        {
            if (definition != null) return definition;
            try
            {
                if (loaded != null)
                    definition = new ReportDefinition(new StringReader(loaded));
                else if (!string.IsNullOrEmpty(path))
                    using (var reader = File.OpenText(path)) definition = new ReportDefinition(reader);
                else if (!string.IsNullOrEmpty(embeddedResource))
                {
                    var stream = AppDomain.CurrentDomain.GetAssemblies().Where(a => !a.IsDynamic)
                        .Select(a => a.GetManifestResourceStream(embeddedResource)).FirstOrDefault(s => s != null)
                        ?? throw new FileNotFoundException($"No loaded assembly embeds the report definition '{embeddedResource}'.");
                    using (var reader = new StreamReader(stream)) definition = new ReportDefinition(reader);
                }
                else
                    throw new InvalidOperationException("The report definition has not been specified.");
            }
            catch (Exception ex) when (!(ex is LocalProcessingException))
            {
                throw new LocalProcessingException(ex);
            }
            return definition;
        }
    }
}
