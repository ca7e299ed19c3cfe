' Builds the zone load breakdown report by simulating a TBD building file and turning the chosen
' zone results into report rows. CreateReport first calls GetReportData, which runs on the calling
' thread until the whole simulation has finished. GetReportData opens the file at the
' TemporaryFileCopy path, turns on conduction surface output and starts the simulation with a
' WinMessageInterceptor window handle. It then waits for that interceptor's finished event and
' reads each selected zone's results back from the TSD output. CreateReport then resets
' ReportGlobals, loads the rows and sets unit-labelled text parameters for the rdlc layout.
Imports System.ComponentModel
Imports CYDAFEN.Controls
Imports CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs
Imports CYDAFEN.ReportGenerator.Data.HelperMethods
Imports CYDAFEN.ReportGenerator.Data.HelperMethods.Extensions
Imports CYDAFEN.ReportGenerator.Data.ResultExtraction.TSDCalc
Imports TasConv
Imports TBD
Imports TSD
Imports CYDAFEN.ReportGenerator.Data.TasDocWrappers
Imports CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs.IntegratedCalculations
Imports CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs.ZoneCalcClasses
Imports CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs.BuildingCalcClasses

Public Module TSDDetailedZoneLoadBreakdown

	''' <summary>
	''' Holds the report rows (one objZoneLoadBreakdown list for all selected zones) plus the header
	''' values that CreateReport passes as parameters.
	''' </summary>
	Private Class TSDDetailedZoneLoadBreakdownReportData
		Public BEData As List(Of objZoneLoadBreakdown)
		Public BuildingName As String
		Public TBDPath As String


		''' <summary>
		''' Creates the list up front so GetReportData can call AddRange on it without a null check.
		''' </summary>
		Sub New()
			Me.BEData = New List(Of objZoneLoadBreakdown)

		End Sub


	End Class

	''' <summary>
	''' Module-level state set on each GetReportData call; it is overwritten by the next call.
	''' </summary>
	Private TBDPath As String

	''' <summary>
	''' The interceptor whose handle is given to simulate; its TBDSimFinished and
	''' WindowMessageReceived events drive the wait loop and progress reporting.
	''' </summary>
	Private winMsg As WinMessageInterceptor
	Private handle As IntPtr

	''' <summary>
	''' Always returns True once it completes; failures such as a missing TBD file reach the caller
	''' as exceptions from GetReportData.
	''' </summary>
	Function CreateReport(args As CYDAFEN.ReportGenerator.DetailedZoneLoadBreakdownReportArgs, genThread As BackgroundWorker) As Boolean

		Dim data = GetReportData(args, genThread)



		' Clears earlier sources and parameters before anything is added, so the layout is set up
		' from an empty state for this report.
		ReportGlobals.ClearDataSources()
		ReportGlobals.ClearParameters()
		ReportGlobals.TypeField = ReportEnums.ReportType.TSDZoneLoadBreakdown
		ReportGlobals.ReportViewer.LocalReport.ReportEmbeddedResource = "CYDAFEN.ReportGenerator.rptLoadBreakdown.rdlc"

		' Every row from all selected zones goes into one ZoneLoadBreakdownItem source, in the
		' order GetReportData added them.
		ReportGlobals.AddDataSource("ZoneLoadBreakdownItem")
		For Each z In data.BEData
			ReportGlobals.AddDataSourceItem(1, z)
		Next

		' Each helper supplies a display-unit string that is substituted into a resource format
		' string below, so column headers follow the current unit settings.
		Dim hlUnits As New TasUnitHelper(UnitType.typeArea)
		Dim heatFluxDensityUnits As New TasUnitHelper(UnitType.typeVolume)
		Dim hldUnits As New TasUnitHelper(UnitType.typeVentRate)
		Dim temperatureUnits As New TasUnitHelper(UnitType.typeTemperature)
		Dim translationUnits As New TasUnitHelper(UnitType.typeThermalPower)


		Dim temp As String = temperatureUnits.GetDisplayUnit
		Dim areaunit As String = hlUnits.GetDisplayUnit
		Dim floorarunit As String = heatFluxDensityUnits.GetDisplayUnit
		Dim volumeUnit As String = hldUnits.GetDisplayUnit
		Dim Tunit As String = translationUnits.GetDisplayUnit


		ReportGlobals.AddParameter("ProjectDetails", My.Resources.ProjectDescription)
		ReportGlobals.AddParameter("ReportTitle", My.Resources.tsdldbrkdn_LoadBreakdownReport)
		ReportGlobals.AddParameter("ReportDescription", My.Resources.tsdldbrkdn_ReportDescription)
		ReportGlobals.AddParameter("TBDLabel", My.Resources.tsdldbrkdn_TBDFile)
		ReportGlobals.AddParameter("BuildingNameLabel", My.Resources.tsdldbrkdn_BuildingName)

		ReportGlobals.AddParameter("TBDFileName", data.TBDPath)
		ReportGlobals.AddParameter("TandD", My.Resources.tsdldbrkdn_ReportCreationDate)
		ReportGlobals.AddParameter("BuildingName", data.BuildingName)

		' Each label resource is a format string whose placeholder takes the unit text, as with
		' the other formatted parameters below.
		Dim zarea As String = String.Format(My.Resources.tsdldbrkdn_ZoneAreaLabel, areaunit)
		ReportGlobals.AddParameter("FloorArea", zarea)

		Dim zvol As String = String.Format(My.Resources.tsdldbrkdn_ZoneVolumeLabel, floorarunit)
		ReportGlobals.AddParameter("Volume", zvol)

		Dim extTemp As String = String.Format(My.Resources.tsdldbrkdn_ExtDryBulbLabel, temp)
		ReportGlobals.AddParameter("ExtDB", extTemp)

		Dim intTemp As String = String.Format(My.Resources.tsdldbrkdn_ZoneTemperatureLabel, temp)
		ReportGlobals.AddParameter("ZoneDB", intTemp)

		Dim infil As String = String.Format(My.Resources.tsdldbrkdn_InfiltrationLabel, volumeUnit)
		ReportGlobals.AddParameter("Inf", infil)

		Dim vent As String = String.Format(My.Resources.tsdldbrkdn_VentilationLabel, volumeUnit)
		ReportGlobals.AddParameter("Vent", vent)

		' The loss and gain parameters from here on all take the thermal power unit held in Tunit.
		ReportGlobals.AddParameter("BuildingHeatLossFabric", String.Format(My.Resources.tsdldbrkdn_BuildingHeatLossFabricLabel, Tunit))
		ReportGlobals.AddParameter("InfLoss", String.Format(My.Resources.tsdldbrkdn_InfiltrationLossLabel, Tunit))
		ReportGlobals.AddParameter("HeatLossConv", String.Format(My.Resources.tsdldbrkdn_ConductionLossLabel, Tunit))
		Dim totsArea As String = String.Format(My.Resources.tsdldbrkdn_SurfaceAreaLabel, areaunit)
		ReportGlobals.AddParameter("TotalSurfaceArea", totsArea)

		ReportGlobals.AddParameter("BEName", My.Resources.tsdldbrkdn_BuildingElementName)

		ReportGlobals.AddParameter("BuildingSummHeader", My.Resources.tsdldbrkdn_SummaryHeader)
		ReportGlobals.AddParameter("TotalHLforZone", My.Resources.tsdldbrkdn_LoadBreakdownForZone)
		ReportGlobals.AddParameter("ZoneBETableHeader", My.Resources.tsdldbrkdn_HeatLossPerElement)
		ReportGlobals.AddParameter("ZoneByZoneTable", My.Resources.tsdldbrkdn_ZoneByZoneTable)
		ReportGlobals.AddParameter("Zone", My.Resources.tsdldbrkdn_ZoneLabel)
		ReportGlobals.AddParameter("TotalZoneHLTable", My.Resources.tsdldbrkdn_TotalZoneHeatLossTable)
		ReportGlobals.AddParameter("AirMovementLoss", String.Format(My.Resources.tsdldbrkdn_AirMovementLossLabel, Tunit))

		ReportGlobals.AddParameter("VentLoss", String.Format(My.Resources.tsdldbrkdn_VentilationLossLabel, Tunit))
		ReportGlobals.AddParameter("NA", My.Resources.tsdldbrkdn_NotApplicable)
		ReportGlobals.AddParameter("NoHeating", My.Resources.tsdldbrkdn_NoHeating)
		ReportGlobals.AddParameter("AnalysisDayHourLabel", My.Resources.tsdldbrkdn_AnalysisDayHourLabel)
		ReportGlobals.AddParameter("LossesLabel", My.Resources.tsdldbrkdn_LossesLabel)
		ReportGlobals.AddParameter("NullLossesLabel", String.Format(My.Resources.tsdldbrkdn_NullLossesLabel, Tunit))
		ReportGlobals.AddParameter("ExternalApertureLoss", String.Format(My.Resources.tsdldbrkdn_ExternalApertureLoss, Tunit))
		ReportGlobals.AddParameter("HeatStoredInAir", String.Format(My.Resources.tsdldbrkdn_HeatStoredInAir, Tunit))

		ReportGlobals.AddParameter("GainsLabel", My.Resources.tsdldbrkdn_GainsLabel)
		ReportGlobals.AddParameter("SolarGain", String.Format(My.Resources.tsdldbrkdn_SolarGain, Tunit))
		ReportGlobals.AddParameter("LightingGain", String.Format(My.Resources.tsdldbrkdn_LightingGain, Tunit))
		ReportGlobals.AddParameter("OccupantGain", String.Format(My.Resources.tsdldbrkdn_OccupantGain, Tunit))
		ReportGlobals.AddParameter("EquipmentGain", String.Format(My.Resources.tsdldbrkdn_EquipmentGain, Tunit))
		ReportGlobals.AddParameter("TotalLosses", String.Format(My.Resources.tsdldbrkdn_TotalLosses, Tunit))
		ReportGlobals.AddParameter("TotalGains", String.Format(My.Resources.tsdldbrkdn_TotalGains, Tunit))
		ReportGlobals.AddParameter("TotalLossesPlusGains", String.Format(My.Resources.tsdldbrkdn_TotalLossesPlusGains, Tunit))
		ReportGlobals.AddParameter("SensibleLoad", String.Format(My.Resources.tsdldbrkdn_SensibleLoad, Tunit))
		ReportGlobals.AddParameter("DescriptionOfTerms", My.Resources.tsdldbrkdn_DescriptionOfTerms)

		Return True
	End Function

	Private Function GetMockReportData(args As DetailedZoneLoadBreakdownReportArgs) As TSDDetailedZoneLoadBreakdownReportData
		Dim data As New TSDDetailedZoneLoadBreakdownReportData

		For i As Integer = 0 To 10
			Dim obj As New objZoneLoadBreakdown
			obj.AirHeat = 10.0
			obj.TotalHeatLoss = 50.0
			obj.ZoneArea = 3.0
			obj.BuildingElementName = "External Wall " & i.ToString
			obj.Day = 121
			obj.Hour = 13
			obj.EquipmentGain = 0.0
			obj.ElementHeatLoss = 99.0
			obj.NullLoss = 23543.0
			obj.SolarGain = 250.0
			obj.ZoneVolume = 123.0
			obj.ZoneName = "Zone " & i.ToString
			obj.ZoneArea = 18.0
			obj.ElementArea = 985.0
			obj.ExternalTemperature = -3.0
			obj.ZoneTemperature = 20.0
			obj.OrderID = i
			obj.AirMovementLoss = 234.12

			data.BEData.Add(obj)

		Next

		Return data

	End Function

	''' <summary>
	''' Precondition: Application.OpenForms must hold at least one form, because the interceptor is
	''' created on form 0's thread.
	''' </summary>
	Private Function GetReportData(args As DetailedZoneLoadBreakdownReportArgs, genThread As BackgroundWorker) As TSDDetailedZoneLoadBreakdownReportData
		Dim data As New TSDDetailedZoneLoadBreakdownReportData
		TBDPath = args.TBDPath
		data.TBDPath = TBDPath

		' When called from the BackgroundWorker thread, the interceptor is built and its handle
		' read on the UI thread through two blocking Invoke calls. Otherwise both steps run
		' directly.
		If Application.OpenForms(0).InvokeRequired Then
			Application.OpenForms(0).Invoke(Sub()
												winMsg = New WinMessageInterceptor
											End Sub)
			Application.OpenForms(0).Invoke(Sub()
												handle = winMsg.getHandle()
											End Sub)

		Else
			winMsg = New WinMessageInterceptor
			handle = winMsg.Handle
		End If

		' Fails early with FileNotFoundException before any temporary copy or document is opened.
		If Not IO.File.Exists(TBDPath) Then
			Throw New IO.FileNotFoundException("The tbd file could not be found.")
		End If

		Using tempTBDFile As New TemporaryFileCopy(TBDPath)

			' The document is opened from tempTBDFile.FilePath, so the output-spec changes and the
			' simulation below are made on the document at that path.
			Using tbdFile = CYDAFEN.ReportGenerator.Data.TasDocWrappers.TBDDoc.Open(tempTBDFile.FilePath, False)
				data.BuildingName = tbdFile.Instance.Building.name
				' A single spec with conduction set to 1 is shared by all building elements in the
				' loop below.
				Dim cdSpec = tbdFile.Instance.Building.AddSurfaceOutputSpec
				cdSpec.conduction = 1

				' turn on conductive surface output for all BE's
				For Each be In tbdFile.Instance.Building.GetBuildingElements
					be.AssignSurfaceOutputSpec(cdSpec)
				Next

				' Names of ghost elements are collected so ZoneBreakdownObj receives them; a name
				' can appear more than once if elements share it.
				Dim ghosts As New List(Of String)
				For Each be In tbdFile.Instance.Building.GetBuildingElements
					If be.ghost Then
						ghosts.Add(be.name)
					End If
				Next

				Dim minDay As Integer
				Dim maxDay As Integer

				' Without a full year, the run spans the earliest to latest selected day; for
				' example, zones on days 10 and 12 give minDay 10. An empty SelectedZones makes
				' Min and Max throw InvalidOperationException.
				If Not args.IsFullYearSimulation Then
					minDay = args.SelectedZones.Min(Function(x) x.SelectedDay)
				Else
					minDay = 1
				End If

				If Not args.IsFullYearSimulation Then
					maxDay = args.SelectedZones.Max(Function(x) x.SelectedDay)
				Else
					maxDay = 365
				End If
				' For example, days 10 to 12 give totalDay 3; with 5 preconditioning days,
				' totalDaysToSimulate is 8.
				Dim totalDay As Integer = (maxDay - minDay) + 1
				Dim preconDay As Integer = args.PreconditioningDays
				Dim totalDaysToSimulate As Integer = preconDay + totalDay
				Dim finished As Boolean = False
				' The lambda captures the local flag, which the wait loop after simulate polls.
				AddHandler winMsg.TBDSimFinished, Sub() finished = True

				Dim iStartSim As New IntPtr(2)
				Dim iFinishSim As New IntPtr(3)
				Dim percentComplete As Double = 0
				Dim dayCounter As Integer = 0
				' Both WParam values advance dayCounter, so it can pass totalDaysToSimulate. The
				' percent is taken before the increment. For example, with dayCounter 3 of 8 it
				' gives 37.5, which CInt rounds to 38, and the clamp keeps it within 0 to 100.
				AddHandler winMsg.WindowMessageReceived, Sub(msg)

															If msg.WParam = iStartSim OrElse msg.WParam = iFinishSim Then
																percentComplete = (dayCounter / totalDaysToSimulate) * 100
																dayCounter += 1
																' normalise to 0 - 100%
																percentComplete = Math.Max(0, Math.Min(100, percentComplete))
															End If

															' Exceptions thrown by ReportProgress are caught and
															' not rethrown, so they do not propagate out of the
															' message handler.
															Try
																If Not genThread.CancellationPending Then
																	genThread.ReportProgress(CInt(percentComplete))
																End If

															Catch ex As InvalidOperationException
																Dim oError = ex
															Catch ex As Exception
																Dim oError = ex
															End Try


														End Sub

				Using tempTSDFile As New TemporaryFileCopy(".tsd", False)
					' Preconditioning days are written to the document before simulate, matching
					' the preconDay count used for progress.
					tbdFile.Instance.Building.GetGeneralDetails().numPreconDays = args.PreconditioningDays
					' Simulates minDay to maxDay into the temporary TSD path and passes the
					' interceptor handle, so its window receives the progress and finish messages
					' handled above.
					tbdFile.Instance.simulate(minDay, maxDay, 0, 1, 1, 0, tempTSDFile.FilePath, 0, CInt(handle))

					' Blocks in 250 ms steps until TBDSimFinished sets the flag; there is no
					' timeout, so this returns only after that event fires.
					While Not finished
						System.Threading.Thread.Sleep(250)
					End While


					Using tsd = CYDAFEN.ReportGenerator.Data.TasDocWrappers.TSDDoc.Open(tempTSDFile.FilePath, False)

						' The zone list is built once and searched by name for each selected zone
						' below.
						Dim zData = tsd.Instance.SimulationData.GetBuildingData.GetZoneDatas.ToList

						Dim bData As New HeatLossBuildingObj(tsd.Instance.SimulationData.GetBuildingData)

						For Each zone In args.SelectedZones
							' The first zone with a matching name is used; a selected zone missing
							' from the results is skipped and adds no rows.
							Dim z As ZoneData = zData.Where(Function(c) c.name = zone.ZoneName).FirstOrDefault
							If z Is Nothing Then
								Continue For
							End If
							Dim aZoneData = New ZoneDataAdapter(z)
							Dim zCalc As New ZoneBreakdownObj(aZoneData, ghosts)
							' Loads results only for the zone's own selected day, so zones can be
							' analysed on different days within the simulated range.
							zCalc.AddResultsForDay(zone.SelectedDay)
							bData.AddResultsForDay(zone.SelectedDay)

							' Breaks the zone's load down at the selected day and hour; the rows
							' added below come from this result.
							Dim zoneResult = zCalc.CalculateHeatLossResults(zone.SelectedDay, zone.SelectedHour)

							' Writes the breakdown to the console as a trace; these lines do not
							' affect the report data.
							Console.WriteLine($"Results for {zone.ZoneName} on day {zone.SelectedDay} at hour {zone.SelectedHour}")
							For Each res In zoneResult.BuildingElementHeatLoss
								Console.WriteLine($"{res.Name} - {res.HeatLoss}")
							Next
							Console.WriteLine($"Fabric Loss: {zoneResult.BuildingElementHeatLoss.Where(Function(x) Not x.IsNull).Sum(Function(x) x.HeatLoss)} (W)")
							Console.WriteLine($"Null Loss: {zoneResult.NullSurfaceLosses} (W)")
							Console.WriteLine($"Air Movement Loss: {zoneResult.AirMovementLoss} (W)")
							Console.WriteLine($"Infiltration Loss: {zoneResult.InfiltrationLoss} (W)")
							Console.WriteLine($"Ventilation/IZAM Loss: {zoneResult.VentilationLoss} (W)")
							Console.WriteLine($"External Aperture Loss: {zoneResult.ExternalApertureLoss} (W)")
							Console.WriteLine($"Solar Gain: {zoneResult.SolarGain} (W)")
							Console.WriteLine($"Lighting Gain: {zoneResult.LightingGain} (W)")
							Console.WriteLine($"Occupancy Gain: {zoneResult.OccupantSensibleGain} (W)")
							Console.WriteLine($"Equipment Gain: {zoneResult.EquipmentSensibleGain} (W)")
							Console.WriteLine($"Air Heat: {zoneResult.AirHeat} (W)")
							' Adds every loss and gain term, including AirHeat, into one printed
							' total. Elements flagged IsNull are left out of the fabric sum, and
							' NullSurfaceLosses is added as its own term.
							Dim totalZoneHeatloss As Double = zoneResult.AirMovementLoss + zoneResult.BuildingElementHeatLoss.Where(Function(x) Not x.IsNull).Sum(Function(x) x.HeatLoss) + zoneResult.NullSurfaceLosses + zoneResult.VentilationLoss +
																zoneResult.InfiltrationLoss + zoneResult.IZAMLoss + zoneResult.ExternalApertureLoss + zoneResult.SolarGain + zoneResult.OccupantSensibleGain + zoneResult.EquipmentSensibleGain + zoneResult.LightingGain + zoneResult.AirHeat

							Console.WriteLine($"Total Heat Loss for Zone: {totalZoneHeatloss} (W)")
							Console.WriteLine($"Sensible Load: {zoneResult.SensibleLoad} (W)")


							' The external dry bulb of the hour is building array 2 (outside dry
							' bulb), whose daily array is 1-based like the hour.
							data.BEData.AddRange(objZoneLoadBreakdown.Create(zCalc, zoneResult, zone.SelectedDay, zone.SelectedHour, tsd.Instance.SimulationData.GetBuildingData.GetDailyBuildingResult(zone.SelectedDay, 2)(zone.SelectedHour)))

						Next

					End Using

				End Using

			End Using
		End Using

		' Holds the rows of every selected zone found in the TSD results, plus the building name
		' and the TBD path given in args.
		Return data

	End Function

End Module
