/*
 * Runs TM59 simulations on a background worker. Initialise resets the shared DataStorage run
 * state, checks the thermostat profiles, builds the run list, locks the wizard buttons and starts
 * simWorker. For each run, DoWork copies the main model into a TM59Runs folder beside it, writes
 * the weather year and zone profiles, optionally strips blinds, saves, and simulates. It then
 * waits until the host's finished message sets simFinished. Status and results come back through
 * ReportProgress, while host window messages counted per simulated day drive the progress bar.
 * Successful copies stay open in DataStorage.simulateList, and failures go to failedSimList.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Threading;
using System.Windows.Forms;
using CYDAFEN.Controls;

using TM59Wizard.Data;
using TM59Wizard.Other;
using TM59Wizard.WzdEventArgs;

namespace TM59Wizard.Panels
{
    /// <summary>
    /// Page 3: copies the model into TM59Runs once for each weather year chosen on the options page
    /// (and once more with blinds removed where that option is set), writes each zone's TM59 gains
    /// and profiles into the copy, and simulates it through the host.
    /// </summary>
    public class pnlCreationandSimulation : pnlBase
    {
        /// <summary>
        /// TM59's sensible and latent gain of one occupant (W).
        /// </summary>
        private const float OccupantSensibleGain = 75f, OccupantLatentGain = 55f;

        private Label lblStatus;
        private ProgressBar prbProgress;
        private ListBox lstRuns;
        /// <summary>
        /// Started from the UI thread, so its ProgressChanged and RunWorkerCompleted handlers run
        /// there and may touch the controls; DoWork runs on a pool thread.
        /// </summary>
        private BackgroundWorker simWorker = new BackgroundWorker();
        /// <summary>
        /// Created once and kept across visits; its window handle goes to each simulation so the
        /// host's messages reach this page.
        /// </summary>
        private WinMessageInterceptor winMsg;
        /// <summary>
        /// Set by the interceptor's finished event on the UI thread and polled by DoWork on the
        /// worker thread; volatile lets the worker see the write without a lock.
        /// </summary>
        private volatile bool simFinished;
        private int dayCounter;
        /// <summary>
        /// Expected message count for the current run and the divisor of the progress percentage.
        /// </summary>
        private int daysToSimulate;

        public pnlCreationandSimulation()
        {
            InitializeComponent();

            // ReportProgress throws InvalidOperationException unless this is set.
            simWorker.WorkerReportsProgress = true;
            simWorker.DoWork += new DoWorkEventHandler(this.simWorker_DoWork);
            simWorker.ProgressChanged += new ProgressChangedEventHandler(this.simWorker_ProgressChanged);
            simWorker.RunWorkerCompleted += new RunWorkerCompletedEventHandler(this.simWorker_RunWorkerCompleted);
        }

        /// <summary>
        /// Starts the runs afresh on every visit; refuses overlapping heating and cooling
        /// thermostat profiles before anything is written.
        /// </summary>
        public override bool Initialise()
        {
            // Copies left open by an earlier visit are closed before the list is cleared.
            foreach (HelperTBD helper in DataStorage.simulateList)
            {
                helper.Close();
            }
            DataStorage.simulateList.Clear();
            DataStorage.simulationNumber = 0;
            DataStorage.simulationsComplete = 0;
            DataStorage.anySimError = false;
            DataStorage.failedSimList.Clear();
            lstRuns.Items.Clear();
            prbProgress.Value = 0;

            // This runs before the buttons are locked and the worker started, so a refusal leaves
            // nothing copied and the buttons unlocked.
            foreach (ZoneData zone in MainTBD.ZoneDataDict.Values)
            {
                if (!zone.checkForOverlappingThermostatProfiles(out string error))
                {
                    lblStatus.Text = error;
                    MessageBox.Show(error, RM.GetString("Error_Error"), MessageBoxButtons.OK, MessageBoxIcon.Error);
                    return false;
                }
            }

            // Each entry is a weather year name and whether blinds are removed. For example, years
            // A and B with removeBlinds set give (A,false), (A,true), (B,false), (B,true), so
            // simulationNumber is 4; without it the count is 2.
            var runs = new List<KeyValuePair<string, bool>>();
            foreach (string weatherYear in DataStorage.optionsArgs.selectedWeatherfiles)
            {
                runs.Add(new KeyValuePair<string, bool>(weatherYear, false));
                if (DataStorage.optionsArgs.removeBlinds)
                {
                    runs.Add(new KeyValuePair<string, bool>(weatherYear, true));
                }
            }
            DataStorage.simulationNumber = runs.Count;

            // Made on the UI thread, whose message loop delivers the host's progress messages.
            if (winMsg == null)
            {
                winMsg = new WinMessageInterceptor();
                winMsg.TBDSimFinished += () => simFinished = true;
                winMsg.WindowMessageReceived += winMsg_WindowMessageReceived;
            }

            // Requested on the UI thread; simWorker_RunWorkerCompleted asks for the unlock.
            RequestButtonChange(new ButtonChangeRequestEventArgs(wzdBtnState.btn_lock));
            simWorker.RunWorkerAsync(runs);
            return true;
        }

        /// <summary>
        /// Moves on once the runs are over and at least one of them gave results.
        /// </summary>
        public override bool Validate()
        {
            // When every run fails, the list is empty and the wizard stays on the page.
            return !simWorker.IsBusy && DataStorage.simulateList.Count > 0;
        }

        #region creating and simulating
        private void simWorker_DoWork(object sender, DoWorkEventArgs e)
        {
            // A pool thread otherwise has the default UI culture; this gives the worker's RM
            // strings the language RM.OurLanguage returns.
            Thread.CurrentThread.CurrentUICulture = CultureInfo.GetCultureInfo(RM.OurLanguage());
            var runs = (List<KeyValuePair<string, bool>>)e.Argument;
            // Backslash paths, as the wizard and the report generator read them (ReportNode, CreateXML).
            string runsFolder = String.Format(@"{0}\TM59Runs", Path.GetDirectoryName(MainTBD.MainTBDFilePath));
            // CreateDirectory does nothing when the folder already exists.
            Directory.CreateDirectory(runsFolder);

            foreach (KeyValuePair<string, bool> run in runs)
            {
                string runName = run.Value ? RM.FmtStr("pnlCAndS_BlindsRemoved", run.Key) : run.Key;
                // Percentage 0 marks a status line, which simWorker_ProgressChanged shows in
                // lblStatus. The counter is 1-based, so the third of four runs reads 3 of 4.
                simWorker.ReportProgress(0, RM.FmtStr("pnlCAndS_Simulating", new[] { (DataStorage.simulationsComplete + 1).ToString(), runs.Count.ToString(), runName }));

                string weatherName = string.Concat(run.Key.Select(c => Path.GetInvalidFileNameChars().Contains(c) ? '_' : c));
                // Characters not allowed in file names became underscores on the line above. For
                // example, a main model Flat.tbd and weather year W1 give TM59Runs\Flat_W1.tbd
                // beside it, or Flat_W1_NoBlinds.tbd for the blinds-removed run.
                string copyPath = String.Format(@"{0}\{1}_{2}{3}.tbd", runsFolder, Path.GetFileNameWithoutExtension(MainTBD.MainTBDFilePath), weatherName, run.Value ? "_NoBlinds" : "");
                // Declared outside the try so the catch can close a copy that was already opened.
                TBD.TBDDocument copy = null;
                try
                {
                    MainTBD.copyMainTBD(copyPath);
                    copy = new TBD.TBDDocument();
                    // open returns 0 on failure; the throw sends this run to the catch like any
                    // other failure.
                    if (copy.open(copyPath) == 0)
                    {
                        throw new Exception(RM.FmtStr("pnlCAndS_CouldNotOpenCopy", copyPath));
                    }
                    setWeatherYear(copy.Building, DataStorage.twdData.GetWeatherYear(run.Key));
                    writeZoneProfiles(copy.Building);
                    if (run.Value)
                    {
                        removeBlinds(copy.Building);
                    }
                    copy.save();

                    string tsdPath = Path.ChangeExtension(copyPath, ".tsd");
                    dayCounter = 0;
                    // Precondition messages are counted too, so the copy's preconditioning days
                    // are added to the 365.
                    daysToSimulate = 365 + copy.Building.GetGeneralDetails().numPreconDays;
                    // Reset before simulate so the flag left by the previous run cannot end this
                    // wait at once.
                    simFinished = false;
                    copy.simulate(1, 365, 0, 1, 1, 0, tsdPath, 0, (int)winMsg.Handle);
                    // The host posts Done when the results are written.
                    while (!simFinished)
                    {
                        // The worker blocks here while the UI thread's message loop delivers the
                        // host's messages.
                        Thread.Sleep(250);
                    }
                    // The successful copy stays open inside HelperTBD until a later Close, such as
                    // the next Initialise.
                    DataStorage.simulateList.Add(new HelperTBD(copy, tsdPath));
                    // A nonzero percentage makes simWorker_ProgressChanged fill the bar and add
                    // the text to the run list.
                    simWorker.ReportProgress(100, RM.FmtStr("pnlCAndS_Succeeded", tsdPath));
                }
                catch (Exception ex)
                {
                    // copy is null when copying or creating the document failed. Otherwise the
                    // document is closed and released here, because only successful copies are
                    // kept.
                    if (copy != null)
                    {
                        copy.close();
                        CYDAFEN.Controls.FileAccess.ClearCOMObject(copy);
                    }
                    DataStorage.anySimError = true;
                    DataStorage.failedSimList.Add(copyPath);
                    simWorker.ReportProgress(100, RM.FmtStr("pnlCAndS_Failed", runName, ex.Message));
                }
                // Counted for failed runs as well, so the next status line numbers the following
                // run correctly.
                DataStorage.simulationsComplete++;
            }
        }

        /// <summary>
        /// Gives the copy the chosen weather year: its details and a whole year of hourly dry bulb
        /// (parameter 1) and humidity (parameter 2).
        /// </summary>
        private static void setWeatherYear(TBD.Building building, TBD.IWeatherYear source)
        {
            // A copy without a weather year throws, and DoWork reports this as a failed run.
            TBD.IWeatherYear target = building.GetWeatherYear();
            if (target == null)
            {
                throw new Exception(RM.GetString("Error_NoWeatherDataInSourceTBD"));
            }
            target.name = source.name;
            target.description = source.description;
            target.latitude = source.latitude;
            target.longitude = source.longitude;
            target.timeZone = source.timeZone;
            target.year = source.year;
            target.groundTemperature = source.groundTemperature;
            target.altitude = source.altitude;

            // 365 × 24 = 8760 hourly slots. Day and hour are 1-based, so day 2 hour 1 lands at
            // index 24 and day 365 hour 24 at 8759.
            var dryBulb = new float[365 * 24];
            var humidity = new float[365 * 24];
            for (int day = 1; day <= 365; day++)
            {
                TBD.WeatherDay weatherDay = source.weatherDays(day);
                for (int hour = 1; hour <= 24; hour++)
                {
                    dryBulb[(day - 1) * 24 + hour - 1] = weatherDay.dryBulb(hour);
                    humidity[(day - 1) * 24 + hour - 1] = weatherDay.humidity(hour);
                }
            }
            target.SetAnnualParameter(dryBulb, 1);
            target.SetAnnualParameter(humidity, 2);
        }

        /// <summary>
        /// Writes each set-up zone's TM59 gains (per floor area), ventilation and infiltration (air
        /// changes an hour) and thermostat profiles as hourly profiles on its internal conditions.
        /// </summary>
        private static void writeZoneProfiles(TBD.Building building)
        {
            TBD.zone zone;
            for (int i = 0; (zone = building.GetZone(i)) != null; i++)
            {
                // Zones are matched by GUID; a zone with no entry keeps the profiles it already
                // has.
                if (!MainTBD.ZoneDataDict.TryGetValue(zone.GUID, out ZoneData data))
                {
                    continue;
                }
                float[] occupants = data.OccupancyProfile.ObtainProfile;
                float[] equipment = data.EquipmentProfileArrayPerFloorArea;

                TBD.InternalCondition condition;
                // Every internal condition of the zone gets the same profiles.
                for (int j = 0; (condition = zone.GetIC(j)) != null; j++)
                {
                    TBD.InternalGain gain = condition.GetInternalGain();
                    // For example, 2 occupants in 50 m² give 2 × 75 / 50 = 3 W/m² sensible and 2 ×
                    // 55 / 50 = 2.2 W/m² latent.
                    setHourly(gain, TBD.Profiles.InternalGain_Sensible, h => occupants[h] * OccupantSensibleGain / data.FloorArea);
                    setHourly(gain, TBD.Profiles.InternalGain_Latent, h => occupants[h] * OccupantLatentGain / data.FloorArea);
                    // The lighting load times its schedule is added as it stands, while the
                    // pipework loss is spread over the floor. For example, equipment 2, lighting 4
                    // at schedule 0.5 and 100 W pipework over 50 m² give 2 + 2 + 2 = 6.
                    setHourly(gain, TBD.Profiles.OtherEquipmentGain_Sensible, h => equipment[h]
                        + (float)data.LightingLoad * data.LightingSchedule.ObtainProfile[h] + (float)data.PipeWorkHeatLoss / data.FloorArea);
                    setHourly(gain, TBD.Profiles.Ventilation, h => (float)data.VentilationACH * data.VentSchedule.ObtainProfile[h]);
                    setHourly(gain, TBD.Profiles.Infiltration, h => (float)data.Infiltration);
                    // The heating thermostat becomes the lower limit and the cooling one the upper
                    // limit, the pair Initialise checks for overlap.
                    setHourly(gain, TBD.Profiles.LowerLimit, h => data.HeatingTheromstat.ObtainProfile[h]);
                    setHourly(gain, TBD.Profiles.UpperLimit, h => data.CoolingThermostat.ObtainProfile[h]);
                }
            }
        }

        /// <summary>
        /// Fills only the profile's 24 slots, calling valueAt with hours 0 to 23, so the source
        /// arrays are read at those indices only.
        /// </summary>
        private static void setHourly(TBD.InternalGain gain, TBD.Profiles kind, Func<int, float> valueAt)
        {
            TBD.IProfile profile = gain.GetProfile((int)kind);
            profile.type = TBD.ProfileTypes.ticHourlyProfile;
            profile.factor = 1;
            for (int hour = 0; hour < 24; hour++)
            {
                profile[hour] = valueAt(hour);
            }
        }

        /// <summary>
        /// Takes every blind layer out of the copy's constructions.
        /// </summary>
        private static void removeBlinds(TBD.Building building)
        {
            TBD.buildingElement element;
            for (int i = 0; (element = building.GetBuildingElement(i)) != null; i++)
            {
                TBD.Construction construction = element.GetConstruction();
                // Materials are numbered from 1. After a removal m is not advanced, so position m
                // is checked again; a null construction skips the element.
                for (int m = 1; construction != null && construction.materials(m) != null;)
                {
                    if (construction.materials(m).isBlind)
                    {
                        construction.RemoveMaterial(m);
                    }
                    else
                    {
                        m++;
                    }
                }
            }
        }
        #endregion

        #region progress
        private void winMsg_WindowMessageReceived(Message msg)
        {
            // Runs on the UI thread, where the interceptor receives messages; each Precondition or
            // Day message counts one day.
            if ((int)msg.WParam == (int)tbdSimulationMessage.Precondition || (int)msg.WParam == (int)tbdSimulationMessage.Day)
            {
                dayCounter++;
                // Capped at 100, with Max guarding a zero divisor. For example, 75 messages with
                // 375 expected days give 7500 / 375 = 20.
                prbProgress.Value = Math.Min(100, dayCounter * 100 / Math.Max(1, daysToSimulate));
            }
        }

        private void simWorker_ProgressChanged(object sender, ProgressChangedEventArgs e)
        {
            // Each run's status report resets the bar to 0 and its result report sets it to 100;
            // host messages move it in between.
            prbProgress.Value = e.ProgressPercentage;
            if (e.ProgressPercentage == 0)
            {
                lblStatus.Text = (string)e.UserState;
            }
            else
            {
                lstRuns.Items.Add(e.UserState);
            }
        }

        private void simWorker_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            // e.Error is set only when DoWork throws outside its per-run catch, for example when
            // the runs folder cannot be created.
            if (e.Error != null)
            {
                DataStorage.anySimError = true;
                lstRuns.Items.Add(e.Error.Message);
            }
            lblStatus.Text = DataStorage.anySimError ? RM.FmtStr("pnlCAndS_SomeFailed", DataStorage.failedSimList.Count.ToString()) : RM.GetString("pnlCAndS_Complete");
            // The buttons are unlocked even when runs failed; Validate then decides whether Next
            // moves on.
            RequestButtonChange(new ButtonChangeRequestEventArgs(wzdBtnState.btn_unlock));
        }
        #endregion

        protected override void Dispose(bool disposing)
        {
            // winMsg is null when the page was never initialised.
            if (disposing && winMsg != null)
            {
                winMsg.DestroyHandle();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// WinForms docks controls in reverse order of their index in Controls. lblStatus, added
        /// last, therefore takes the top edge, prbProgress sits below it and lstRuns fills the
        /// rest.
        /// </summary>
        private void InitializeComponent()
        {
            this.lblStatus = new Label();
            this.prbProgress = new ProgressBar();
            this.lstRuns = new ListBox();
            this.SuspendLayout();
            // 
            // lstRuns
            // 
            this.lstRuns.Dock = DockStyle.Fill;
            this.lstRuns.IntegralHeight = false;
            this.lstRuns.Name = "lstRuns";
            this.lstRuns.TabIndex = 2;
            // 
            // prbProgress
            // 
            this.prbProgress.Dock = DockStyle.Top;
            this.prbProgress.Height = 24;
            this.prbProgress.Name = "prbProgress";
            this.prbProgress.TabIndex = 1;
            // 
            // lblStatus
            // 
            this.lblStatus.Dock = DockStyle.Top;
            this.lblStatus.Height = 30;
            this.lblStatus.Name = "lblStatus";
            this.lblStatus.TabIndex = 0;
            this.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // pnlCreationandSimulation
            // 
            this.Controls.Add(this.lstRuns);
            this.Controls.Add(this.prbProgress);
            this.Controls.Add(this.lblStatus);
            this.Name = "pnlCreationandSimulation";
            this.Padding = new Padding(6);
            this.ResumeLayout(false);
        }
    }
}
