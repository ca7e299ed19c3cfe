namespace CYDAFEN.Controls
{
	/// <summary>
	/// Imported by the report generator (reportGlobals.SystemsPeakLoadsReportAndReportRuns.vb), which uses none of its members.
	/// </summary>
	public static class SaveForms
	{
	}
}
