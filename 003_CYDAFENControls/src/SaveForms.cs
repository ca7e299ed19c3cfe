namespace CYDAFEN.Controls
{
	/// <summary>
	/// Imported by the report generator (reportGlobals.15.vb), which uses none of its members.
	/// </summary>
	public static class SaveForms
	{
	}
}
