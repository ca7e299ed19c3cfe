using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using TM59Wizard.Data;
using TM59Wizard.Other;
using Xunit;

namespace CYDAFEN.Tests.TM59Wizard
{
	/// <summary>
	/// The wizard keeps its run in static state (MainTBD, DataStorage), so its tests run one at a time.
	/// </summary>
	[CollectionDefinition("TM59Wizard", DisableParallelization = true)]
	public class WizardCollection { }

	/// <summary>
	/// The sample house handed to the wizard as the launcher does (SetPointer), from a folder of its own.
	/// </summary>
	internal static class WizardModel
	{
		internal static string Sample(string name) => Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "samples", name);

		internal static string OpenHouse()
		{
			string folder = Path.Combine(Path.GetTempPath(), "tm59-" + Guid.NewGuid().ToString("N"));
			Directory.CreateDirectory(folder);
			string path = Path.Combine(folder, "house.tbd");
			File.Copy(Sample("house.tbd"), path);
			var doc = new TBD.TBDDocument();
			doc.openReadOnly(path);
			MainTBD.setTBD(doc, path);
			DataStorage.simulateList.Clear();
			DataStorage.failedSimList.Clear();
			return path;
		}

		/// <summary>
		/// Gives every zone a double bedroom's TM59 set-up: profiles, 2 ach always on, no heating or cooling.
		/// </summary>
		internal static void SetUpZones()
		{
			foreach (ZoneData zone in MainTBD.ZoneDataDict.Values)
			{
				zone.setRoomType(RM.GetString("RoomTypeOptions_DoubleBedroom"), RM.GetString("ProfileName_DoubleBedroomOcc"), RM.GetString("ProfileName_BedroomGains"));
				zone.setProfile(RM.GetString("ProfileName_DefaultLightingSch"), ProfileSelect.Lighting);
				zone.setProfile(RM.GetString("ProfileName_AlwaysOnSch"), ProfileSelect.Ventilation);
				zone.setProfile(RM.GetString("ProfileName_NoHeating"), ProfileSelect.Heating);
				zone.setProfile(RM.GetString("ProfileName_NoCooling"), ProfileSelect.Cooling);
				zone.Ventilation = 2;
			}
		}

		/// <summary>Runs the message loop until the condition holds (at most 2 minutes: a loaded machine is slow).</summary>
		internal static void Pump(Func<bool> until)
		{
			var clock = Stopwatch.StartNew();
			while (!until() && clock.ElapsedMilliseconds < 120000)
				Application.DoEvents();
		}

		/// <summary>Runs the action, closing each modal window (message box) it shows.</summary>
		internal static void DismissingDialogs(Action action)
		{
			using (var timer = new Timer { Interval = 200 })
			{
				timer.Tick += (s, e) => { foreach (Form form in Application.OpenForms.Cast<Form>().Where(f => f.Modal).ToList()) form.Close(); };
				timer.Start();
				action();
			}
		}
	}
}
