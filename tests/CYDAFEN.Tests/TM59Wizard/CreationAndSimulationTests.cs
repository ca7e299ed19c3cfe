/*
 * Drives the TM59 wizard's creation and simulation page against a fresh copy of the sample house.
 * Each test runs in a fixed order: WizardModel.OpenHouse, then SetUpZones, then Start, then
 * Initialise, then Validate. Runs are collected in the static DataStorage lists (simulateList,
 * failedSimList, anySimError), which the assertions read back. Because that state is shared, the
 * class sits in the serial "TM59Wizard" collection. The TBD copies written beside the model are
 * then opened to check what each run received.
 */
using System.IO;
using System.Linq;
using System.Windows.Forms;
using CYDAFEN.Controls.Wizard;
using TM59Wizard;
using TM59Wizard.Data;
using TM59Wizard.Panels;
using Xunit;

namespace CYDAFEN.Tests.TM59Wizard
{
	[Collection("TM59Wizard")]
	public class CreationAndSimulationTests
	{
		/// <summary>
		/// Start replaces DataStorage.twdData and optionsArgs with new objects and selects every
		/// year of the sample weather database, so each test begins with all years chosen. The page
		/// is built last, after the static options are in place.
		/// </summary>
		private static pnlCreationandSimulation Start(bool removeBlinds)
		{
			DataStorage.twdData = new HelperTWD(WizardModel.Sample("weather.twd"));
			DataStorage.optionsArgs = new pnlOptionsArgs { removeBlinds = removeBlinds };
			DataStorage.optionsArgs.selectedWeatherfiles.AddRange(DataStorage.twdData.WeatherFileNames);
			return new pnlCreationandSimulation();
		}

		[Fact]
		public void EachWeatherYearGivesACopyWithTheZonesProfilesAndItsResultsAndOneWithoutBlinds()
		{
			string model = WizardModel.OpenHouse();
			WizardModel.SetUpZones();
			ZoneData bedroom = MainTBD.ZoneDataDict.Values.First(z => z.ZoneName == "Bedroom");
			pnlCreationandSimulation page = Start(removeBlinds: true);

			Assert.True(page.Initialise());
			// Pump calls Validate again and again while the message loop runs, until it returns
			// true or two minutes pass. A run that never finishes therefore shows up in the
			// assertions below, not here.
			WizardModel.Pump(() => page.Validate());

			// Two years with removeBlinds set give four runs, each year followed by its _NoBlinds
			// copy. Every name is the model name, an underscore and the year.
			Assert.Equal(new[] { "house_London DSY1 2020s.tsd", "house_London DSY1 2020s_NoBlinds.tsd", "house_London DSY2 2050s.tsd", "house_London DSY2 2050s_NoBlinds.tsd" },
				DataStorage.simulateList.Select(h => Path.GetFileName(h.TSDFilepath)));
			Assert.All(DataStorage.simulateList, h => Assert.True(File.Exists(h.TSDFilepath)));
			Assert.Empty(DataStorage.failedSimList);
			var copy = new TBD.TBDDocument();
			// Index 3 is the no-blinds copy of the 2050s year. The test expects -1 from
			// openReadOnly on the .tbd beside that result.
			Assert.Equal(-1, copy.openReadOnly(Path.ChangeExtension(DataStorage.simulateList[3].TSDFilepath, ".tbd")));
			// In the no-blinds copy, materials(2) of the window pane's construction is null.
			Assert.Null(copy.Building.FindBuildingElement("Window pane").GetConstruction().materials(2));
			Assert.Equal("London DSY2 2050s", copy.Building.GetWeatherYear().name);
			// The copy carries the chosen year's own weather data, sampled here at day 200, hour
			// 16.
			Assert.Equal(30f, copy.Building.GetWeatherYear().weatherDays(200).dryBulb(16));
			TBD.InternalGain gain = copy.Building.GetZone(0).GetIC(0).GetInternalGain();
			TBD.IProfile occupants = gain.GetProfile((int)TBD.Profiles.InternalGain_Sensible);
			Assert.Equal(TBD.ProfileTypes.ticHourlyProfile, occupants.type);
			// The expected occupant gain is the zone's occupancy value times 75 divided by 12.5;
			// for example, an hourly value of 1 gives 6. The last argument compares to 2 decimal
			// places.
			Assert.Equal(bedroom.OccupancyProfile.ObtainProfile[3] * 75 / 12.5f, occupants[3], 2);
			// The expected other-equipment gain at hour 20 is the zone's per-floor-area equipment
			// value plus 2.
			Assert.Equal(bedroom.EquipmentProfileArrayPerFloorArea[20] + 2f, gain.GetProfile((int)TBD.Profiles.OtherEquipmentGain_Sensible)[20], 2);
			Assert.Equal(2f, gain.GetProfile((int)TBD.Profiles.Ventilation)[5]);
			Assert.Equal(150f, gain.GetProfile((int)TBD.Profiles.UpperLimit)[12]);
		}

		[Fact]
		public void AFailedRunIsListedAndTheOthersGoOn()
		{
			WizardModel.OpenHouse();
			WizardModel.SetUpZones();
			pnlCreationandSimulation page = Start(removeBlinds: false);
			// An unknown year is put first, so its run fails before the two real years. With
			// removeBlinds false, no _NoBlinds copies are made.
			DataStorage.optionsArgs.selectedWeatherfiles.Insert(0, "No such year");

			page.Initialise();
			WizardModel.Pump(() => page.Validate());

			// The failure is listed by the .tbd path of the copy named after the bad year.
			Assert.Single(DataStorage.failedSimList, f => Path.GetFileName(f) == "house_No such year.tbd");
			Assert.True(DataStorage.anySimError);
			// The two real years still ran after the failure.
			Assert.Equal(2, DataStorage.simulateList.Count);
		}

		[Fact]
		public void OverlappingThermostatsAreRefusedBeforeAnythingIsWritten()
		{
			string model = WizardModel.OpenHouse();
			WizardModel.SetUpZones();
			// Warm holds 24 all day. Cool holds 24 for 20 hours, then 22 for the last 4, so from
			// index 20 cooling sits below heating. The expected message names hour 21.
			MainTBD.ProfilesDict["Warm"] = new Profiles("Warm", ProfileType.Thermostat, Enumerable.Repeat(24f, 24).ToArray(), true);
			MainTBD.ProfilesDict["Cool"] = new Profiles("Cool", ProfileType.Thermostat, Enumerable.Repeat(24f, 20).Concat(Enumerable.Repeat(22f, 4)).ToArray(), true);
			ZoneData corridor = MainTBD.ZoneDataDict.Values.First(z => z.ZoneName == "Corridor");
			corridor.setProfile("Warm", ProfileSelect.Heating);
			corridor.setProfile("Cool", ProfileSelect.Cooling);
			pnlCreationandSimulation page = Start(removeBlinds: true);

			bool started = true;
			// started is preset to true, so a false can only come from Initialise.
			// DismissingDialogs closes the message box the refusal shows.
			WizardModel.DismissingDialogs(() => started = page.Initialise());

			Assert.False(started);
			Assert.Contains("At hour 21 zone Corridor", page.Controls.Find("lblStatus", true)[0].Text);
			// No TM59Runs folder beside the model shows that nothing was written before the
			// refusal.
			Assert.False(Directory.Exists(Path.Combine(Path.GetDirectoryName(model), "TM59Runs")));
			Assert.False(page.Validate());
		}

		[Fact]
		public void NextStaysOnThePageUntilARunHasResultsAlsoWithoutReports()
		{
			WizardModel.OpenHouse();
			WizardModel.SetUpZones();
			Start(removeBlinds: false);
			// With no years and no reports, no run can produce results.
			DataStorage.optionsArgs.selectedWeatherfiles.Clear();
			DataStorage.optionsArgs.produceReports = false;
			var host = new frmHost();
			host.Show();
			var wizard = (WizardForm)host.Controls.Find("wzdTM59", true)[0];
			// The wizard is placed at index 3, and Next must leave it there.
			wizard.PageIndex = 3;

			((Button)wizard.Controls.Find("btnNext", true)[0]).PerformClick();

			Assert.Equal(3, wizard.PageIndex);
			host.Close();
		}
	}
}
