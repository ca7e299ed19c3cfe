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
			TM59Config.SetVersion(CYDAFEN.ReportGenerator.Data.Enums.TM59Version.V2026);
			WizardModel.SetUpZones();
			var copy = new TBD.TBDDocument();
			copy.open(model);
			string tsd = Path.ChangeExtension(model, ".tsd");
			copy.simulate(1, 365, 0, 1, 1, 0, tsd, 0, 0);
			DataStorage.simulateList.Add(new HelperTBD(copy, tsd));
			DataStorage.optionsArgs = new pnlOptionsArgs { buildingCatIndex = 1 };
			var page = new pnlReports();
			Control viewer = page.Controls.Find("rvwMain", true)[0];

			WizardModel.DismissingDialogs(() =>
			{
				page.Initialise();
				WizardModel.Pump(() => page.Controls.Find("tvwReports", true)[0].Enabled);
			});

			string report = viewer.Controls[0].Text;
			Assert.Contains("ReportName = Overheating Criteria for Bedrooms - TM59-2026", report);
			Assert.Contains("Living room/Kitchen", report);
		}
	}
}
