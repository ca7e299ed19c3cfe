/*
 * Checks the options page's refusal of a missing weather database or of no selected year, and the
 * choices it then stores in DataStorage.optionsArgs. It also reads both embedded default-profile
 * JSON resources.
 */
using System.Linq;
using System.Windows.Forms;
using TM59Wizard;
using TM59Wizard.Data;
using TM59Wizard.Other;
using TM59Wizard.Panels;
using Xunit;

namespace CYDAFEN.Tests.TM59Wizard
{
	[Collection("TM59Wizard")]
	public class OptionsAndDefaultsTests
	{
		[Fact]
		public void TheOptionsRefuseAMissingDatabaseOrYearAndStoreTheChoices()
		{
			var page = new pnlOptions();
			var database = (TextBox)page.Controls.Find("txtWeatherFilepath", true)[0];
			var years = (ListBox)page.Controls.Find("lstWeatherFiles", true)[0];
			bool valid = true;

			// Setting a missing path raises a message box, which is dismissed, and the box is
			// cleared to "".
			WizardModel.DismissingDialogs(() => database.Text = WizardModel.Sample("missing.twd"));
			WizardModel.DismissingDialogs(() => valid = page.Validate());
			Assert.Equal("", database.Text);
			Assert.False(valid);

			database.Text = WizardModel.Sample("weather.twd");
			Assert.Equal(new[] { "London DSY1 2020s", "London DSY2 2050s" }, years.Items.Cast<string>());
			// A valid database with no year selected is still refused.
			WizardModel.DismissingDialogs(() => valid = page.Validate());
			Assert.False(valid);

			years.SetSelected(1, true);
			((CheckBox)page.Controls.Find("chkBlinds", true)[0]).Checked = true;
			Assert.True(page.Validate());
			Assert.Equal(new[] { "London DSY2 2050s" }, DataStorage.optionsArgs.selectedWeatherfiles);
			Assert.True(DataStorage.optionsArgs.removeBlinds);
			// The test never sets buildingCatIndex, so the 1 comes from the page as built.
			Assert.Equal(1, DataStorage.optionsArgs.buildingCatIndex);
		}

		[Fact]
		public void TheDefaultProfilesOfBothVersionsAreRead()
		{
			// Each provider reads the named embedded resource into a dictionary keyed by profile
			// name.
			var v2017 = new EmbeddedJsonProfileProvider("TM59Wizard.Defaults.2017.json").GetDefaultProfiles();
			var v2026 = new EmbeddedJsonProfileProvider("TM59Wizard.Defaults.2026.json").GetDefaultProfiles();

			Profiles noHeating = v2017[RM.GetString("ProfileName_NoHeating")];
			Assert.Equal(ProfileType.Thermostat, noHeating.profileTypeField);
			// The no-heating thermostat is -50 at every hour.
			Assert.All(noHeating.ObtainProfile, v => Assert.Equal(-50f, v));
			Assert.Equal(ProfileType.Schedule, v2026[RM.GetString("ProfileName_DefaultLightingSch")].profileTypeField);
			// The home office occupancy profile exists only in the 2026 defaults.
			Assert.False(v2017.ContainsKey(RM.GetString("ProfileName_HomeOfficeOcc")));
			Assert.Equal(ProfileType.Occupancy, v2026[RM.GetString("ProfileName_HomeOfficeOcc")].profileTypeField);
			Assert.All(v2026.Values, p => Assert.False(p.CustomProfile));
		}
	}
}
