using System.IO;
using System.Linq;
using System.Windows.Forms;
using TM59Wizard;
using TM59Wizard.Data;
using TM59Wizard.Panels;
using Xunit;

namespace CYDAFEN.Tests.TM59Wizard
{
	[Collection("TM59Wizard")]
	public class ReportsTests
	{
		[Fact]
		public void TheReportsPageShowsTheTM59ReportOfARunsResults()
		{
			string model = WizardModel.OpenHouse();
			TM59Config.SetVersion(CYDAFEN.ReportGenerator.Data.Enums.TM59Version.V2017);
			WizardModel.SetUpZones();
			var copy = new TBD.TBDDocument();
			copy.open(model);
			string tsd = Path.ChangeExtension(model, ".tsd");
			copy.simulate(1, 365, 0, 1, 1, 0, tsd, 0, 0);
			DataStorage.simulateList.Add(new HelperTBD(copy, tsd));
			DataStorage.optionsArgs = new pnlOptionsArgs { buildingCatIndex = 1 };
			var page = new pnlReports();
			// Shown as in the wizard: a shown viewer is reset before each report.
			var form = new Form();
			form.Controls.Add(page);
			form.Show();
			Control viewer = page.Controls.Find("rvwMain", true)[0];
			// Each coming to the page (Initialise) makes the report of the version then chosen, as the wizard does.
			string Report(CYDAFEN.ReportGenerator.Data.Enums.TM59Version version)
			{
				TM59Config.SetVersion(version);
				WizardModel.DismissingDialogs(() =>
				{
					page.Initialise();
					WizardModel.Pump(() => page.Controls.Find("tvwReports", true)[0].Enabled);
				});
				return viewer.Controls[0].Text;
			}

			// Every zone at the 0.1 default wind speed: no custom wind speed note.
			string report = Report(CYDAFEN.ReportGenerator.Data.Enums.TM59Version.V2017);
			Assert.Contains("ReportName = Domestic overheating 2017", report);
			Assert.Contains("ShowWindSpeed = False", report);

			report = Report(CYDAFEN.ReportGenerator.Data.Enums.TM59Version.V2026);
			Assert.Contains("ReportName = Overheating Criteria for Bedrooms - TM59-2026", report);
			Assert.Contains("Living room/Kitchen", report);

			// Back to 2017 after a 2026 report: the 2017 report again.
			report = Report(CYDAFEN.ReportGenerator.Data.Enums.TM59Version.V2017);
			Assert.Contains("ReportName = Domestic overheating 2017", report);
			form.Close();
			// Back to the starting version (2026), which the other wizard tests take.
			TM59Config.SetVersion(CYDAFEN.ReportGenerator.Data.Enums.TM59Version.V2026);
		}
	}
}
