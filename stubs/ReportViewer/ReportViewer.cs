// Stand-in for the report viewer library (Microsoft.Reporting.WinForms): the viewer control shows
// the plain-text rendering of its LocalReport (see LocalReport.cs) after RefreshReport.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Microsoft.Reporting.WinForms
{
    public enum DisplayMode { Normal, PrintLayout }

    public enum ZoomMode { Percent, FullPage }

    public class ReportViewer : UserControl
    {
        private DisplayMode m_viewMode = DisplayMode.Normal;
        private readonly TextBox page = new TextBox
        {
            Multiline = true, ReadOnly = true, WordWrap = false, ScrollBars = ScrollBars.Both,
            Dock = DockStyle.Fill, Font = new Font(FontFamily.GenericMonospace, 9f)
        };

        public ReportViewer()
        {
            Controls.Add(page);
        }

        public LocalReport LocalReport { get; private set; } = new LocalReport();

        public ProcessingMode ProcessingMode { get; set; }

        public ZoomMode ZoomMode { get; set; }

        public int ZoomPercent { get; } = 100;

        public void SetDisplayMode(DisplayMode mode) => m_viewMode = mode;

        /// <summary>Shows the report's text, or, as the viewer does, the processing error in its place.</summary>
        public void RefreshReport()
        {
            string text;
            try
            {
                text = LocalReport.RenderText();
            }
            catch (LocalProcessingException ex)
            {
                text = ex.Message;
            }
            page.Lines = text.Split(new[] { "\r\n", "\n" }, StringSplitOptions.None);
        }

        public void Clear() => page.Clear();

        /// <summary>Back to a new viewer's state: a new LocalReport, normal display, nothing shown.</summary>
        public void Reset()
        {
            LocalReport = new LocalReport();
            m_viewMode = DisplayMode.Normal;
            ZoomMode = ZoomMode.Percent;
            page.Clear();
        }
    }
}
