' Builds one report on a BackgroundWorker thread and then exports it. genThread_DoWork sets the
' thread's UI culture, picks a builder for TypeField, and then exports the result as PDF or XLS
' according to OutputField, with a page layout chosen along the way. For many report types
' launched by LaunchClient.TasManager, it opens the first path in FilesList as a document in a
' module-level field (tbdDoc, t3dDoc or tpdDoc). The builder runs while that document is open, and
' the document is released afterwards. If anything throws, those documents are released, the
' message is shown and the work is cancelled. The shared module state (FilePath, FilesList,
' TypeField, ClientField, OutputField, OutputPath, args, optionsPanel) is read here and must be
' set before the worker runs.
Imports System.Globalization
Imports System.IO
Imports System.Threading
Imports CYDAFEN.Controls
Imports System.ComponentModel
Partial Public Module reportGlobals ' Purposefully not an object


    ''' <summary>
    ''' Deletes each path in tempFileList in order. A missing file is not an error for File.Delete,
    ''' but a locked file or an invalid path throws and stops the loop, so later files are left in
    ''' place. The list is not cleared, so a second call visits the same paths again.
    ''' </summary>
    Public Sub PurgeImages()
        For Each fName As String In tempFileList
            File.Delete(fName)
        Next
    End Sub



    ''' <summary>
    ''' Runs on the worker thread because it handles genThread.DoWork. Setting e.Cancel makes the
    ''' completed handler see a cancelled run, and every failure path in this method ends that way.
    ''' </summary>
    Private Sub genThread_DoWork(sender As Object, e As DoWorkEventArgs) Handles genThread.DoWork
        Try
            ' Culture is per thread, so it is set here so that RM.GetString and any localized text
            ' produced on this worker use the language from OurLanguage.
            Thread.CurrentThread.CurrentUICulture = CultureInfo.GetCultureInfo(OurLanguage())

            ' Portrait is the default, and only some cases override it. The value is used only
            ' when OutputField is PDF.
            Dim PDFLayout As PDFReportLayoutType = PDFReportLayoutType.Portrait

            Select Case TypeField

                Case ReportType.PercentileLoads
                    'Percentile_Loads 
                    FilePath = FilesList.First
                    CreatePercentileLoadsReport(FilePath)
                    PDFLayout = PDFReportLayoutType.Landscape
                Case ReportType.Frequency, ReportType.FrequencyLscp, ReportType.FrequencyExcel
                    FilePath = FilesList.First
                    'sets filepath global var
                    If CreateFrequencyReport(FilePath) = False Then
                        ' A False result from the builder cancels the run, and Return skips both
                        ' the export and the final 100% progress report.
                        e.Cancel = True
                        Return
                    End If
                    ' Frequency stays portrait, while the landscape and Excel variants switch to
                    ' landscape. Or evaluates both comparisons, which is harmless here.
                    If TypeField = ReportType.FrequencyLscp Or TypeField = ReportType.FrequencyExcel Then PDFLayout = PDFReportLayoutType.Landscape

                Case ReportType.BB101
                    FilePath = FilesList.First
                    CreateBB101Report(FilePath)
                Case ReportType.BB101_2016
                    FilePath = FilesList.First
                    CreateBB101_2016Report(FilePath)
                    If TypeField = reportEnums.ReportType.BB101_2016 Then
                        PDFLayout = PDFReportLayoutType.Landscape
                    ElseIf TypeField = reportEnums.ReportType.BB101_2016 Then
                        PDFLayout = PDFReportLayoutType.Portrait
                    End If
                Case ReportType.DFES
                    FilePath = FilesList.First
                    CreateDFESReport(FilePath)
                Case ReportType.PeakLoadsComparison
                    FilePath = FilesList.First
                    CreatePeakLoadsComparisonReport(FilePath)
                Case ReportType.PeakLoads
                    FilePath = FilesList.First
                    CreatePeakLoadsReport(FilePath)
                Case ReportType.AnnualLoads, ReportType.AnnualLoadsLscp
                    FilePath = FilesList.First
                    CreateAnnualLoadsReport(FilePath)
                    If TypeField = ReportType.AnnualLoadsLscp Then PDFLayout = PDFReportLayoutType.Landscape
                Case ReportType.AnnualLoadsComparison
                    FilePath = FilesList.First
                    CreateAnnualLoadsComparisonReport(FilePath)
                Case ReportType.PeakZoneLoads

                    ' Only for the TasManager client does this case open the file itself. Other
                    ' clients reach the builder with whatever tbdDoc already holds.
                    If ClientField = LaunchClient.TasManager Then
                        FilePath = FilesList.First

                        ' The read-only access check comes first so that a locked or missing file
                        ' produces a localized message that includes the path, rather than an
                        ' error from the document object.
                        If CYDAFEN.Controls.FileAccess.TryOpenFileReadOnly(FilePath) = False Then
                            Throw New Exception(RM.GetString("CouldNotOpenFile") + " " + FilePath)
                        End If
                        ' tbdDoc is reset before creation, so the Catch below does not release a
                        ' stale document from an earlier run if creation fails.
                        tbdDoc = Nothing

                        ' Creating the document object is wrapped in Retry.RetryAction, so a
                        ' transient failure to create it does not fail the report at once.
                        Retry.RetryAction(Sub()
                                              tbdDoc = New TBD.TBDDocumentClass
                                          End Sub, 5, 100)

                        tbdDoc.openReadOnly(FilePath)
                    End If

                    ' For clients other than TasManager, tbdDoc is not opened here, so it must
                    ' already hold an open document when this case runs.
                    CreatePeakZoneLoadsReport(tbdDoc.Building, FilePath)

                    ' The document is released only when this method created it. A document
                    ' supplied by another client stays open for its owner.
                    If ClientField = LaunchClient.TasManager Then

                        CYDAFEN.Controls.FileAccess.ClearCOMObject(tbdDoc)
                        tbdDoc = Nothing

                    End If

                Case ReportType.DirectShading
                    ' set by UI
                    If ClientField = LaunchClient.TasManager Then
                        FilePath = FilesList.First

                        If CYDAFEN.Controls.FileAccess.TryOpenFileReadOnly(FilePath) = False Then
                            Throw New Exception(RM.GetString("CouldNotOpenFile") + " " + FilePath)
                        End If

                        tbdDoc = Nothing

                        Retry.RetryAction(Sub()
                                              tbdDoc = New TBD.TBDDocumentClass
                                          End Sub, 5, 100)

                        tbdDoc.openReadOnly(FilePath)
                    ElseIf ClientField = LaunchClient.BuildingSimulator Then
                        ' For BuildingSimulator, the FilePath already set by the UI is appended to
                        ' FilesList, and tbdDoc must already hold that client's open document.
                        FilesList.Add(FilePath)
                    End If

                    CreateDirectShadingHoursReport(tbdDoc.Building, FilePath)

                    ' Release mirrors the opening step, so the object is freed only in the
                    ' TasManager path.
                    If ClientField = LaunchClient.TasManager Then

                        CYDAFEN.Controls.FileAccess.ClearCOMObject(tbdDoc)
                        tbdDoc = Nothing

                    End If

                Case ReportType.DaylightFactorRanges
                    If ClientField = LaunchClient.TasManager Then
                        FilePath = FilesList.First

                        ' Unlike the other document cases, this one uses TryOpenFile rather than
                        ' the read-only check, and it also checks the Boolean returned by Open.
                        If CYDAFEN.Controls.FileAccess.TryOpenFile(FilePath) = False Then
                            Throw New Exception(RM.GetString("CouldNotOpenFile") + " " + FilePath)
                        End If

                        t3dDoc = Nothing

                        Retry.RetryAction(Sub()
                                              t3dDoc = New TAS3D.T3DDocumentClass
                                          End Sub, 5, 100)

                        If Not t3dDoc.Open(FilePath) Then
                            Throw New Exception(RM.GetString("CouldNotOpenFile") + " " + FilePath)
                        End If
                    End If

                    ' t3dDoc is not passed in; the builder receives only the path and the worker.
                    DaylightingMod.CreateDaylightRangeReport(FilePath, genThread)

                    ' Released here on success. On an exception, the Catch block releases it
                    ' instead.
                    If ClientField = LaunchClient.TasManager Then

                        CYDAFEN.Controls.FileAccess.ClearCOMObject(t3dDoc)
                        t3dDoc = Nothing
                    End If

                Case ReportType.TPDResults
                    If ClientField = LaunchClient.TasManager Then
                        FilePath = FilesList.First

                        If CYDAFEN.Controls.FileAccess.TryOpenFileReadOnly(FilePath) = False Then
                            Throw New Exception(RM.GetString("CouldNotOpenFile") + " " + FilePath)
                        End If

                        tpdDoc = Nothing

                        Retry.RetryAction(Sub()
                                              tpdDoc = New TPD.TPDDocClass
                                          End Sub, 5, 100)
                        tpdDoc.OpenReadOnly(FilePath)
                    End If
                    ' DirectCast throws InvalidCastException if optionsPanel is not a
                    ' pnlTPDResults, and the Catch handles that like any other failure. The radio
                    ' button decides between portrait and landscape for this report only.
                    If DirectCast(optionsPanel, pnlTPDResults).radPortrait.Checked Then
                        PDFLayout = PDFReportLayoutType.Portrait
                    Else
                        PDFLayout = PDFReportLayoutType.Landscape
                    End If

                    ' Only the EnergyCentre of the open document is handed over, with Nothing as
                    ' the second argument.
                    CreateResultReport(tpdDoc.EnergyCentre, Nothing, FilePath)

                    If ClientField = LaunchClient.TasManager Then
                        CYDAFEN.Controls.FileAccess.ClearCOMObject(tpdDoc)
                        tpdDoc = Nothing
                    End If
                Case ReportType.TPDSizing
                    If ClientField = LaunchClient.TasManager Then
                        FilePath = FilesList.First
                        'check file access
                        If CYDAFEN.Controls.FileAccess.TryOpenFileReadOnly(FilePath) = False Then
                            Throw New Exception(RM.GetString("CouldNotOpenFile") + " " + FilePath)
                        End If
                        tpdDoc = Nothing
                        Retry.RetryAction(Sub()
                                              tpdDoc = New TPD.TPDDocClass
                                          End Sub, 5, 100)
                        tpdDoc.OpenReadOnly(FilePath)
                    End If
                    CreateSizingReport(tpdDoc.EnergyCentre, FilePath)
                    If ClientField = LaunchClient.TasManager Then
                        CYDAFEN.Controls.FileAccess.ClearCOMObject(tpdDoc)
                        tpdDoc = Nothing
                    End If
                Case ReportType.TPDAirSide
                    If ClientField = LaunchClient.TasManager Then
                        FilePath = FilesList.First

                        If CYDAFEN.Controls.FileAccess.TryOpenFileReadOnly(FilePath) = False Then
                            Throw New Exception(RM.GetString("CouldNotOpenFile") + " " + FilePath)
                        End If

                        tpdDoc = Nothing

                        Retry.RetryAction(Sub()
                                              tpdDoc = New TPD.TPDDocClass
                                          End Sub, 5, 100)
                        tpdDoc.OpenReadOnly(FilePath)
                    End If

                    ' The same summary builder serves both air-side and water-side reports: True
                    ' here selects air side, and the water-side case passes False.
                    CreateSummaryReport(FilePath, True)

                    If ClientField = LaunchClient.TasManager Then
                        CYDAFEN.Controls.FileAccess.ClearCOMObject(tpdDoc)
                        tpdDoc = Nothing
                    End If
                Case ReportType.TPDWaterSide
                    If ClientField = LaunchClient.TasManager Then
                        FilePath = FilesList.First

                        If CYDAFEN.Controls.FileAccess.TryOpenFileReadOnly(FilePath) = False Then
                            Throw New Exception(RM.GetString("CouldNotOpenFile") + " " + FilePath)
                        End If

                        tpdDoc = Nothing

                        Retry.RetryAction(Sub()
                                              tpdDoc = New TPD.TPDDocClass
                                          End Sub, 5, 100)
                        tpdDoc.OpenReadOnly(FilePath)
                    End If
                    CreateSummaryReport(FilePath, False)

                    If ClientField = LaunchClient.TasManager Then
                        CYDAFEN.Controls.FileAccess.ClearCOMObject(tpdDoc)
                        tpdDoc = Nothing
                    End If
                Case ReportType.TPDComparisonConsumption, ReportType.TPDComparisonDemand, ReportType.TPDComparisonCarbon
                    If ClientField = LaunchClient.TasManager Then
                        FilePath = FilesList.First

                        If CYDAFEN.Controls.FileAccess.TryOpenFileReadOnly(FilePath) = False Then
                            Throw New Exception(RM.GetString("CouldNotOpenFile") + " " + FilePath)
                        End If

                        tpdDoc = Nothing

                        Retry.RetryAction(Sub()
                                              tpdDoc = New TPD.TPDDocClass
                                          End Sub, 5, 100)
                        tpdDoc.OpenReadOnly(FilePath)
                    End If
                    ' TypeField is passed on, so one builder distinguishes consumption, demand and
                    ' carbon.
                    CreateComparisonReport(FilePath, TypeField)

                    If ClientField = LaunchClient.TasManager Then
                        CYDAFEN.Controls.FileAccess.ClearCOMObject(tpdDoc)
                        tpdDoc = Nothing
                    End If
                Case ReportType.NPOComparisonConsumption, ReportType.NPOComparisonDemand, ReportType.NPOComparisonCarbon, ReportType.NPOComparisonConsumptionPerArea, ReportType.NPOComparisonCarbonPerArea
                    If ClientField = LaunchClient.TasManager Then
                        FilePath = FilesList.First

                        If CYDAFEN.Controls.FileAccess.TryOpenFileReadOnly(FilePath) = False Then
                            Throw New Exception(RM.GetString("CouldNotOpenFile") + " " + FilePath)
                        End If

                        tpdDoc = Nothing
                        Retry.RetryAction(Sub()
                                              tpdDoc = New TPD.TPDDocClass
                                          End Sub, 5, 100)
                        tpdDoc.OpenReadOnly(FilePath)
                    End If
                    ' PerArea becomes True only for the two per-area types. For example,
                    ' NPOComparisonDemand gives False and NPOComparisonCarbonPerArea gives True.
                    Dim PerArea As Boolean = False
                    If TypeField = ReportType.NPOComparisonConsumptionPerArea Or TypeField = ReportType.NPOComparisonCarbonPerArea Then
                        PerArea = True
                    End If

                    CreateNPOComparisonReport(FilePath, TypeField, PerArea)

                    If ClientField = LaunchClient.TasManager Then
                        CYDAFEN.Controls.FileAccess.ClearCOMObject(tpdDoc)
                        tpdDoc = Nothing
                    End If
                Case ReportType.NPOComparisonCost, ReportType.NPOComparisonCostPerArea
                    If ClientField = LaunchClient.TasManager Then
                        FilePath = FilesList.First

                        If CYDAFEN.Controls.FileAccess.TryOpenFileReadOnly(FilePath) = False Then
                            Throw New Exception(RM.GetString("CouldNotOpenFile") + " " + FilePath)
                        End If

                        tpdDoc = Nothing

                        Retry.RetryAction(Sub()
                                              tpdDoc = New TPD.TPDDocClass
                                          End Sub, 5, 100)
                        tpdDoc.OpenReadOnly(FilePath)
                    End If
                    Dim PerArea As Boolean = False
                    ' Only NPOComparisonCostPerArea sets PerArea; NPOComparisonCost leaves it
                    ' False.
                    If TypeField = ReportType.NPOComparisonCostPerArea Then
                        PerArea = True
                    End If
                    CreateNPOCostComparisonReport(FilePath, frm.bRegField, PerArea)

                    If ClientField = LaunchClient.TasManager Then
                        CYDAFEN.Controls.FileAccess.ClearCOMObject(tpdDoc)
                        tpdDoc = Nothing
                    End If
                Case ReportType.UKBRSolarCheck
                    ' set by UI
                    If ClientField = LaunchClient.TasManager Then
                        ' No document is opened for this report. Clients other than TasManager
                        ' rely on the FilePath already set by the UI.
                        FilePath = FilesList.First
                    End If
                    ' As with Frequency, a False result cancels the run and returns before export.
                    If SolarMod.CreateSolarReport(FilePath, genThread) = False Then
                        e.Cancel = True
                        Return
                    End If

                Case ReportType.NPOUnmetHours
                    If ClientField = LaunchClient.TasManager Then
                        FilePath = FilesList.First

                        If CYDAFEN.Controls.FileAccess.TryOpenFileReadOnly(FilePath) = False Then
                            Throw New Exception(RM.GetString("CouldNotOpenFile") + " " + FilePath)
                        End If

                        tpdDoc = Nothing

                        Retry.RetryAction(Sub()
                                              tpdDoc = New TPD.TPDDocClass
                                          End Sub, 5, 100)
                        tpdDoc.OpenReadOnly(FilePath)
                    End If
                    CreateNPOUnmetHoursReport(FilePath)
                    If ClientField = LaunchClient.TasManager Then
                        CYDAFEN.Controls.FileAccess.ClearCOMObject(tpdDoc)
                        tpdDoc = Nothing
                    End If

                Case ReportType.ClimateBasedDaylightModelling
                    If ClientField = LaunchClient.TasManager Then
                        ' The standalone flag is set only when launched from TasManager.
                        objCBDMSettings.GetSettings().IsRunningStandalone = True
                    End If

                    ' A False result sets e.Cancel, but there is no Return, so the export Select
                    ' below still runs for this report type.
                    If Not objCBDMReportCode.CreateCBDMReport(genThread) Then e.Cancel = True

                Case ReportType.DaylightReport
                    ' Invalidate is called on objTasConv before the path is read and the daylight
                    ' report is built.
                    objTasConv.Invalidate()
                    FilePath = FilesList.First
                    DaylightingMod.CreateDaylightReport(FilePath, genThread)

                Case ReportType.WindowGroupReport

                    ' When nothing was selected, the current FilePath is added first, so the First
                    ' call below cannot throw for this report.
                    If FilesList.Count = 0 Then FilesList.Add(FilePath)

                    FilePath = FilesList.First
                    CreateWindowGroupReport(FilePath)

                Case ReportType.DomesticOverheating_2017
                    FilePath = FilesList.First
                    createTM59Report(genThread)

                Case ReportType.TPDFrequency
                    ' LandscapeNarrow is used only by this report type.
                    PDFLayout = PDFReportLayoutType.LandscapeNarrow
                    createTPDFrequencyReport(genThread)

                Case ReportType.TPDPeakLoads
                    ' Data sources and parameters are cleared before this builder runs; the other
                    ' cases here make no such calls.
                    ClearDataSources()
                    ClearParameters()
                    createTPDPeakLoadsReport(genThread)

                Case ReportType.TSDZoneLoadBreakdown
                    ' The count guard keeps the existing FilePath when FilesList is empty. The
                    ' builder itself works from args, not FilePath.
                    If FilesList.Count > 0 Then FilePath = FilesList.First
                    CreateTSDZoneLoadBreakdownReport()

            End Select


            ' ApplyChanges runs before either export. OutputType.View exports nothing and leaves
            ' the built report in place.
            Select Case OutputField


                Case OutputType.PDF
                    ApplyChanges()
                    ExportReportAsPDF(OutputPath, PDFLayout)
                Case OutputType.XLS
                    ApplyChanges()
                    ExportReportAsXLS(OutputPath)
                Case OutputType.View

            End Select
            ' Progress reaches 100 only when no case returned early and nothing threw.
            genThread.ReportProgress(100)
        Catch ex As Exception
            ' Clean-up applies only to the TasManager client, which created these documents. A
            ' field that is Nothing was never opened in this run, or was already released by its
            ' case, so it is skipped.
            If ClientField = LaunchClient.TasManager Then
                If tbdDoc IsNot Nothing Then
                    CYDAFEN.Controls.FileAccess.ClearCOMObject(tbdDoc)
                    tbdDoc = Nothing
                End If
                If t3dDoc IsNot Nothing Then
                    CYDAFEN.Controls.FileAccess.ClearCOMObject(t3dDoc)
                    t3dDoc = Nothing
                End If
                If tpdDoc IsNot Nothing Then
                    CYDAFEN.Controls.FileAccess.ClearCOMObject(tpdDoc)
                    tpdDoc = Nothing
                End If
            End If
            ' The exception text is shown first, then the run is marked cancelled, so the
            ' completed handler treats the run as cancelled rather than finished.
            MsgBox(ex.Message)
            e.Cancel = True
        End Try

    End Sub

    ''' <summary>
    ''' args must be a DetailedZoneLoadBreakdownReportArgs, otherwise DirectCast throws. Because
    ''' this is called inside the Try in genThread_DoWork, that error ends in a message and a
    ''' cancelled run.
    ''' </summary>
    Private Sub CreateTSDZoneLoadBreakdownReport()
        TSDDetailedZoneLoadBreakdown.CreateReport(DirectCast(args, DetailedZoneLoadBreakdownReportArgs), genThread)
    End Sub

End Module
