/*
 * Tests the gains set-up page. Initialise fills a ReoGrid worksheet from the opened house's zones.
 * Validate reads the grid back into each ZoneData and saves the grid to MainTBD.ReoGridSavePath.
 * Message boxes the page raises are closed by WizardModel.DismissingDialogs. The second test
 * checks that the TM59 version chosen on the toolbar and a custom profile survive a save followed
 * by a later load.
 */
using System.IO;
using System.Linq;
using System.Windows.Forms;
using TM59Wizard;
using TM59Wizard.Data;
using TM59Wizard.Other;
using TM59Wizard.Panels;
using unvell.ReoGrid;
using Xunit;

namespace CYDAFEN.Tests.TM59Wizard
{
	[Collection("TM59Wizard")]
	public class GainsSetupTests
	{
		[Fact]
		public void TheGridIsReadIntoTheZonesAndSavedAndAnInvalidEntryIsRefused()
		{
			WizardModel.OpenHouse();
			var page = new pnlGainsSetup();
			WizardModel.DismissingDialogs(() => page.Initialise());
			Worksheet zones = ((ReoGridControl)page.Controls.Find("reoGridControl1", true)[0]).Worksheets[0];
			bool valid = false;
			WizardModel.DismissingDialogs(() => valid = page.Validate());

			Assert.True(valid);
			ZoneData bedroom = MainTBD.ZoneDataDict.Values.Single(z => z.ZoneName == "Bedroom");
			// The first Validate already writes the grid's starting choices into the zones.
			Assert.Equal(RM.GetString("ProfileName_StudioOcc"), bedroom.OccupancyProfile.profileName);
			Assert.Equal(RM.GetString("ProfileName_LivingRoomKitchenGains"), bedroom.EquipmentProfile.profileName);

			// Rows are walked until column 0 is empty. Columns 3, 4 and 5 take room type,
			// occupancy profile and gains profile.
			for (int row = 0; zones[row, 0] != null; row++)
			{
				zones[row, 3] = RM.GetString("RoomTypeOptions_DoubleBedroom");
				zones[row, 4] = RM.GetString("ProfileName_DoubleBedroomOcc");
				zones[row, 5] = RM.GetString("ProfileName_BedroomGains");
			}
			// Only the first three rows are searched for the Bedroom zone name in column 1.
			int bedroomRow = Enumerable.Range(0, 3).First(r => (string)zones[r, 1] == "Bedroom");
			// The column 9 text "1.5" becomes the zone's VentilationACH of 1.5.
			zones[bedroomRow, 9] = "1.5";

			WizardModel.DismissingDialogs(() => valid = page.Validate());

			Assert.True(valid);
			Assert.Equal(RoomType.DoubleBedroom, bedroom.RoomType);
			Assert.Equal(RM.GetString("ProfileName_DoubleBedroomOcc"), bedroom.OccupancyProfile.profileName);
			Assert.Equal(1.5, bedroom.VentilationACH);
			Assert.Equal(RM.GetString("ProfileName_NoCooling"), bedroom.CoolingThermostat.profileName);
			Assert.True(File.Exists(MainTBD.ReoGridSavePath));

			// A negative lighting entry in column 6 makes Validate false. The bedroom keeps its
			// earlier LightingLoad of 2.0, so the refused value is not written.
			zones[bedroomRow, 6] = "-2";
			WizardModel.DismissingDialogs(() => valid = page.Validate());

			Assert.False(valid);
			Assert.Equal(2.0, bedroom.LightingLoad);
		}

		[Fact]
		public void ACustomProfileOfA2017SaveIsKeptWhenTheSaveIsLoadedAgain()
		{
			WizardModel.OpenHouse();
			var first = new pnlGainsSetup();
			WizardModel.DismissingDialogs(() => first.Initialise());
			((ToolStripComboBox)((ToolStrip)first.Controls.Find("toolStrip1", true)[0]).Items["tsVersion"]).SelectedIndex = 0;
			MainTBD.ProfilesDict["Mine"] = new Profiles("Mine", ProfileType.Occupancy, Enumerable.Repeat(1f, 24).ToArray(), true);
			// RefreshView is called after adding "Mine" directly to ProfilesDict, before the save.
			first.RefreshView();
			bool valid = false;
			WizardModel.DismissingDialogs(() => valid = first.Validate());
			Assert.True(valid);

			// The next wizard on the model loads the save, whose version (2017) is not the one first shown.
			WizardModel.DismissingDialogs(() => new pnlGainsSetup().Initialise());

			Assert.Equal(CYDAFEN.ReportGenerator.Data.Enums.TM59Version.V2017, TM59Config.Version);
			Assert.True(MainTBD.ProfilesDict["Mine"].CustomProfile);
			// TM59Config is static, so the version is put back to V2026, the one the other wizard
			// tests start from.
			TM59Config.SetVersion(CYDAFEN.ReportGenerator.Data.Enums.TM59Version.V2026);
		}
	}
}
