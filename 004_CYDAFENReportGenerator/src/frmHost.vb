' Hosts the report wizard as a COM-exposed form. Callers hand in open documents or a file list, a
' launch client and a report type; the wizard then walks through report choice, input files,
' options, output and generation. Shared state lives in reportGlobals: the Set...Pointer methods,
' Launch, LaunchReport and LaunchTPDFrequency fill it before ShowDialog, and InitPage and the Next
' handler read and update it. InitPage prepares the page about to show, while the Next and Back
' handlers validate, change e.Step to skip pages a launch client makes unneeded, and prepare the
' destination. The files page builds the files list that the options panels and Generate consume,
' and per-user settings keep five recent files per extension.
Imports CYDAFEN.Controls.Wizard
Imports CYDAFEN.Controls.FileAccess
Imports CYDAFEN.Controls
Imports CYDAFEN.ReportGenerator.reportEnums
Imports System.Runtime.InteropServices
Imports Microsoft.Win32

''' <summary>
''' ComClass exposes the form to COM using the three GUID constants below as class, interface and
''' events identifiers; once registered, changing any of them means existing COM clients no longer
''' find the class.
''' </summary>
<ComClass(frmHost.ClassId, frmHost.InterfaceId, frmHost.EventsId)> _
Public Class frmHost

    ''' <summary>
    ''' Raised only through CompleteEvent, so code holding this form can tell COM event sinks that
    ''' an export has finished.
    ''' </summary>
    Public Event ExportComplete()
    Public bRegField As Boolean = False
    Public useDetailsField As Boolean = False
    Public projnamefield As String
    Public engineernamefield As String
    Public companynamefield As String
    Public clientnamefield As String
    ''' <summary>
    ''' Bare file names, with no folder and no extension, that UpdateGuessNames derives from the
    ''' output text boxes and SaveFile offers as the save dialog's default name.
    ''' </summary>
    Public savenameguesspdf As String = ""
    Public savenameguessxls As String = ""

    ''' <summary>
    ''' When True the output page preselects the spreadsheet option; its only other use in this file
    ''' is being passed to pnlTSDAnnualLoads.IsValid on the options page.
    ''' </summary>
    Private xlsAsDefault As Boolean = False

    ''' <summary>
    ''' The current class identifier
    ''' </summary>
    Public Const ClassId As String = "744bf022-7fdf-3456-b80a-9aee0c3ff0a1"
    ''' <summary>
    ''' Paired with ClassId by the ComClass attribute; like ClassId, these must stay fixed once the
    ''' class is registered.
    ''' </summary>
    Public Const InterfaceId As String = "063d269b-50f6-4865-8685-6419fde224de"
    Public Const EventsId As String = "14592a0a-db29-4523-b62d-b087235a1d3d"

    ''' <summary>
    ''' Set by Alt+F12 on the report list; once True, the report page also lists the seven
    ''' comparison reports for the rest of this form's life.
    ''' </summary>
    Private showExtra As Boolean = False

    Public Sub New()
        ' The UI culture is set before InitializeComponent so that localized resources loaded by
        ' the designer code use reportGlobals.OurLanguage rather than the machine's culture.
        Dim c As System.Globalization.CultureInfo = System.Globalization.CultureInfo.GetCultureInfo(reportGlobals.OurLanguage)
        System.Threading.Thread.CurrentThread.CurrentUICulture = c

        ' This call is required by the designer.
        InitializeComponent()

        ' Registers this instance in reportGlobals.frm so other code can reach the form; Launch
        ' sets it again.
        reportGlobals.frm = Me
    End Sub

    ''' <summary>
    ''' The report may have been launched from a COM-based TAS application (i.e. an ActiveX enabled Tas product like TasManager).
    ''' </summary>
    ''' <param name="client">The type of TasClient that we are launching from</param>
    ''' <returns>True if a report was successfully processed and generated, False otherwise.</returns>
    ''' <remarks></remarks>
    Public Function Launch(ByVal client As LaunchClient) As Boolean
        ' The document globals may already have been filled by the Set...Pointer methods. They are
        ' captured here and written back once pnlMain is created, so whatever that construction
        ' does to them, the wizard starts with the documents and FilePath supplied beforehand.
        reportGlobals.ClientField = client
        Dim outcome As Boolean = False
        Dim d As Object = Nothing
        Dim b As Object = Nothing
        Dim t As Object = Nothing
        Dim s As Object = Nothing
        Dim path As String = ""

        ' outcome only records whether any document was supplied; the function's result comes from
        ' the dialog. Every branch reads the same global FilePath, so path holds that value
        ' whenever any document is present.
        If Not (reportGlobals.tpdDoc Is Nothing) Then
            d = reportGlobals.tpdDoc
            path = reportGlobals.FilePath
            outcome = True
        End If

        If Not (reportGlobals.tbdDoc Is Nothing) Then
            b = reportGlobals.tbdDoc
            path = reportGlobals.FilePath
            outcome = True
        End If

        If Not (reportGlobals.t3dDoc Is Nothing) Then
            t = reportGlobals.t3dDoc
            path = reportGlobals.FilePath
            outcome = True
        End If

        If Not (reportGlobals.tsdDoc Is Nothing) Then
            s = reportGlobals.tsdDoc
            path = reportGlobals.FilePath
            outcome = True
        End If

        reportGlobals.main = New pnlMain
        reportGlobals.frm = Me

        ' All four globals are restored, including those that were Nothing; when no document was
        ' supplied, nothing is restored.
        If outcome Then
            reportGlobals.tpdDoc = d
            reportGlobals.tbdDoc = b
            reportGlobals.t3dDoc = t
            reportGlobals.tsdDoc = s
            reportGlobals.FilePath = path
        End If
        ' Modal: returns only after the form closes, and True only when the dialog result is OK.
        If (Me.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' The report may have been launched from a COM-based TAS application (i.e. an ActiveX enabled Tas product like TasManager).
    ''' </summary>
    ''' <param name="client">The type of TasClient that we are launching.</param>
    ''' <param name="type">The type of report we are launching.</param>
    ''' <returns>True if a report was successfully processed and generated, False otherwise.</returns>
    ''' <remarks></remarks>
    Public Function LaunchReport(ByVal client As LaunchClient, ByVal type As ReportType) As Boolean
        ' Skips the report list. The report type is fixed, PageIndex jumps to index 2, and that
        ' same page is prepared directly, since no Next click leads to it here.
        reportGlobals.ClientField = client
        reportGlobals.TypeField = type
        wzdReport.PageIndex = 2
        InitPage(wzdReport.Pages(2))
        If (Me.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Each Set...Pointer stores one document and its path for Launch to keep. FilePath is shared,
    ''' so the last call sets the path for all four documents.
    ''' </summary>
    Public Sub SetTPDPointer(ByVal doc As TPD.TPDDoc, ByVal path As String)
        reportGlobals.tpdDoc = doc
        reportGlobals.FilePath = path
    End Sub

    Public Sub SetTBDPointer(ByVal doc As TBD.TBDDocument, ByVal path As String)
        reportGlobals.tbdDoc = doc
        reportGlobals.FilePath = path
    End Sub

    Public Sub SetT3DPointer(ByVal doc As TAS3D.T3DDocument, ByVal path As String)
        reportGlobals.t3dDoc = doc
        reportGlobals.FilePath = path
    End Sub

    Public Sub SetTSDPointer(ByVal doc As TSD.TSDDocument, ByVal path As String)
        reportGlobals.tsdDoc = doc
        reportGlobals.FilePath = path
    End Sub

    ''' <summary>
    ''' Opens straight onto index 3 for a systems frequency report. The components argument must
    ''' convert to Object() for the cast to succeed, and the result of ShowDialog is discarded.
    ''' </summary>
    Public Sub LaunchTPDFrequency(ByVal doc As TPD.TPDDoc, ByVal filepath As String, ByVal components As Object)
        reportGlobals.ClientField = reportEnums.LaunchClient.Systems
        reportGlobals.TypeField = reportEnums.ReportType.TPDFrequency
        reportGlobals.tpdDoc = doc
        reportGlobals.FilePath = filepath
        reportGlobals.TPDComponents = CType(components, Object())
        wzdReport.PageIndex = 3
        InitPage(wzdReport.Pages(3))
        Me.ShowDialog()
    End Sub

    Public Sub CompleteEvent()
        RaiseEvent ExportComplete()
    End Sub

    ''' <summary>
    ''' Hidden from COM because List(Of String) is a generic type; ForceGenerate and the options
    ''' panels read the list stored here.
    ''' </summary>
    <ComVisible(False)> _
    Public Sub SetFilesList(ByVal files As List(Of String))
        reportGlobals.FilesList = files
    End Sub

    ''' <summary>
    ''' Generates without showing the wizard. SetFilesList must have supplied a non-empty list
    ''' first, because First throws on an empty list; the first entry also becomes FilePath. The new
    ''' ProgressBar and Label are never placed on a form, so any progress Generate reports to them
    ''' is not seen.
    ''' </summary>
    Public Sub ForceGenerate(ByVal type As ReportType, ByVal path As String, ByVal outtype As OutputType)
        reportGlobals.TypeField = type
        reportGlobals.OutputField = outtype
        reportGlobals.OutputPath = path
        reportGlobals.FilePath = reportGlobals.FilesList.First
        reportGlobals.Generate(New ProgressBar, New Label)
    End Sub

    ''' <summary>
    ''' List view row for one report type. Text is set once from Name, so the list's alphabetical
    ''' sort follows the localized report name; imgString is the key looked up in the imgs image
    ''' list when the row is selected.
    ''' </summary>
    Private Class ReportListItem
        Inherits ListViewItem
        Public imgString As String

        Public type As reportEnums.ReportType

        Public Sub New(ByVal reportType As reportEnums.ReportType)
            type = reportType
            Me.Text = Name
        End Sub

        ''' <summary>
        ''' Returns the same localized name that is shown as the row text.
        ''' </summary>
        Public Overloads Overrides Function ToString() As String
            Return Name
        End Function

        Public ReadOnly Property Name() As String
            Get
                Return reportEnums.ReportName(type)
            End Get
        End Property

        Public ReadOnly Property Description() As String
            Get
                Return reportEnums.ReportDescription(type)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The image key is attached through an object initializer, so each row carries its own icon
    ''' key.
    ''' </summary>
    Private Sub AddListItem(ByVal type As ReportType, ByVal img As String)
        lvwReports.Items.Add(New ReportListItem(type) With {.imgString = img})
    End Sub

    ''' <summary>
    ''' Prepares the page about to be shown, matching it by reference in Select Case True. Being
    ''' Async Sub, it returns to its caller at the first Await, so the Next handler finishes and the
    ''' wizard moves on while a long Populate is still running; the wizard controls stay locked
    ''' until that Populate succeeds. Some branches move the wizard themselves with StepNext and
    ''' then call InitPage again for the page they land on.
    ''' </summary>
    Private Async Sub InitPage(ByVal page As WizardPageBase)

        Select Case True
            Case page Is pgWelcome
                'nothing here
            Case page Is pgReport
                page.Title = reportGlobals.RM.GetString("WZD_pgReport_Title")
                page.Description = reportGlobals.RM.GetString("WZD_pgReport_Description")
                lblReport.Text = reportGlobals.RM.GetString("WZD_pgReport_lblReports")
                lblRptDesc.Text = ""
                ' The list is rebuilt from scratch on each visit, so adding the hidden reports or
                ' returning to this page never duplicates rows.
                lvwReports.Items.Clear()

                'Daylight unlock - report name changes!
                Dim DaylightUnlock As Boolean = False
                Dim regkey As Microsoft.Win32.RegistryKey
                ' The value is read from the local machine hive. A missing key or a zero value
                ' leaves the full list; any other value cuts the first client case's list down to
                ' the three shading and daylight reports that follow the If block.
                regkey = My.Computer.Registry.LocalMachine.OpenSubKey("Software\CYDAFEN\TasManager")
                If Not regkey Is Nothing Then
                    If regkey.GetValue("Daylight", 0) <> 0 Then DaylightUnlock = True
                End If

                'Add list items
                Select Case clientField
                    Case reportEnums.LaunchClient.TasManager
                        If Not DaylightUnlock Then
                            AddListItem(reportEnums.ReportType.AnnualLoads, "annual")
                            AddListItem(reportEnums.ReportType.AnnualLoadsComparison, "annual")
                            AddListItem(reportEnums.ReportType.Frequency, "frequency")
                            AddListItem(reportEnums.ReportType.DFES, "peakload")
                            AddListItem(reportEnums.ReportType.BB101, "peakload")
                            AddListItem(reportEnums.ReportType.BB101_2016, "peakload")
                            AddListItem(reportEnums.ReportType.ClimateBasedDaylightModelling, "solar")
                            AddListItem(reportEnums.ReportType.PeakLoads, "peakload")
                            AddListItem(reportEnums.ReportType.PeakZoneLoads, "peakload")
                            AddListItem(reportEnums.ReportType.TSDZoneLoadBreakdown, "peakload")
                            AddListItem(reportEnums.ReportType.TPDResults, "tpdresults")
                            AddListItem(reportEnums.ReportType.TPDSizing, "peakload")
                            AddListItem(reportEnums.ReportType.TPDAirSide, "tpdsystems")
                            AddListItem(reportEnums.ReportType.TPDWaterSide, "tpdplantroom")
                            AddListItem(reportEnums.ReportType.UKBRSolarCheck, "solar")
                            AddListItem(reportEnums.ReportType.PeakLoadsComparison, "peakload")
                            AddListItem(reportEnums.ReportType.PercentileLoads, "peakload")
                            AddListItem(reportEnums.ReportType.WindowGroupReport, "solar")
                            AddListItem(reportEnums.ReportType.DomesticOverheating_2017, "peakload")
                        End If
                        AddListItem(reportEnums.ReportType.DirectShading, "solar")
                        AddListItem(reportEnums.ReportType.DaylightFactorRanges, "solar")
                        AddListItem(reportEnums.ReportType.DaylightReport, "solar")
                    ' Each launch client gets a fixed set of reports; a client value that matches
                    ' no case leaves the list empty unless the hidden reports are turned on.
                    Case reportEnums.LaunchClient.Systems
                        AddListItem(reportEnums.ReportType.TPDResults, "tpdresults")
                        AddListItem(reportEnums.ReportType.TPDSizing, "peakload")
                        AddListItem(reportEnums.ReportType.TPDAirSide, "tpdsystems")
                        AddListItem(reportEnums.ReportType.TPDWaterSide, "tpdplantroom")
                        AddListItem(reportEnums.ReportType.TPDPeakLoads, "tpdpeakloads")
                    Case reportEnums.LaunchClient.CBDMWizard
                        AddListItem(reportEnums.ReportType.ClimateBasedDaylightModelling, "solar")
                    Case reportEnums.LaunchClient.Tas3D
                        AddListItem(reportEnums.ReportType.ClimateBasedDaylightModelling, "solar")
                        AddListItem(reportEnums.ReportType.DaylightFactorRanges, "solar")
                        AddListItem(reportEnums.ReportType.DaylightReport, "solar")
                    Case reportEnums.LaunchClient.ResultsViewer
                        AddListItem(reportEnums.ReportType.AnnualLoads, "annual")
                        AddListItem(reportEnums.ReportType.Frequency, "frequency")
                        AddListItem(reportEnums.ReportType.DFES, "peakload")
                        AddListItem(reportEnums.ReportType.BB101, "peakload")
                        AddListItem(reportEnums.ReportType.BB101_2016, "peakload")
                        AddListItem(reportEnums.ReportType.PeakLoads, "peakload")
                        AddListItem(reportEnums.ReportType.TSDZoneLoadBreakdown, "peakload")
                        AddListItem(reportEnums.ReportType.DomesticOverheating_2017, "peakload")
                        AddListItem(reportEnums.ReportType.PercentileLoads, "peakload")
                        AddListItem(reportEnums.ReportType.UKBRSolarCheck, "solar")
                    Case reportEnums.LaunchClient.BuildingSimulator
                        AddListItem(reportEnums.ReportType.PeakZoneLoads, "peakload")
                        AddListItem(reportEnums.ReportType.DirectShading, "solar")
                        AddListItem(reportEnums.ReportType.WindowGroupReport, "solar")
                End Select

                'This is a hidden function - see lvwReports_KeyUp().
                If showExtra Then
                    'Extra - may not work
                    AddListItem(reportEnums.ReportType.TPDComparisonConsumption, "tpdcompare")
                    AddListItem(reportEnums.ReportType.TPDComparisonDemand, "tpdcompare")
                    AddListItem(reportEnums.ReportType.TPDComparisonCarbon, "tpdcompare")
                    AddListItem(reportEnums.ReportType.NPOComparisonConsumption, "tpdcompare")
                    AddListItem(reportEnums.ReportType.NPOComparisonDemand, "tpdcompare")
                    AddListItem(reportEnums.ReportType.NPOComparisonCarbon, "tpdcompare")
                    AddListItem(reportEnums.ReportType.NPOComparisonCost, "tpdcompare")
                End If


                'Pre-select item
                For Each it As ReportListItem In lvwReports.Items
                    ' Selects the first row whose type equals TypeField, so a preset or earlier
                    ' choice shows as chosen. With no match nothing is selected, and Next then
                    ' refuses to continue.
                    If it.type = TypeField Then
                        lvwReports.SelectedIndices.Add(lvwReports.Items.IndexOf(it))
                        Exit For
                    End If
                Next
                ' Sorting comes after the selection loop, and rows are ordered by their text.
                lvwReports.Sorting = Windows.Forms.SortOrder.Ascending
                lvwReports.Sort()
            Case page Is pgFiles
                btnRecent.Text = reportGlobals.RM.GetString("WZD_pgFiles_btnRecent")
                page.Description = reportGlobals.RM.GetString("WZD_pgFiles_Description")
                page.Title = reportGlobals.RM.GetString("WZD_pgFiles_Title")
                lvwFiles.Columns(0).Text = reportGlobals.RM.GetString("WZD_pgFiles_lvwFiles_Col1")
                lvwFiles.Columns(1).Text = reportGlobals.RM.GetString("WZD_pgFiles_lvwFiles_Col2")
                RemoveToolStripMenuItem.Text = reportGlobals.RM.GetString("WZD_pgFiles_RemoveToolStripMenuItem")

                ' Rows are added only when the list is empty, so earlier choices survive moving
                ' back and forward; the Next handler empties the list when a different report is
                ' picked. Each case adds placeholder rows whose second column holds the
                ' Misc_Unspecified text until a file is chosen.
                If lvwFiles.Items.Count = 0 Then
                    Select Case TypeField
                        Case ReportType.TPDAirSide, ReportType.TPDWaterSide, ReportType.TPDResults, ReportType.TPDSizing
                            ' PopulateRecent takes 0 for tpd, 1 for tbd, 2 for tsd and 3 for t3d.
                            ' It must run on each visit because one recent menu serves every file
                            ' kind.
                            PopulateRecent(0)
                            Dim lvi As New ListViewItem(reportGlobals.RM.GetString("SystemsFile"))
                            lvi.SubItems.Add(reportGlobals.RM.GetString("Misc_Unspecified"))
                            lvwFiles.Items.Add(lvi)
                        Case ReportType.TPDComparisonConsumption, ReportType.TPDComparisonCarbon, ReportType.TPDComparisonDemand
                            Dim lvi As New ListViewItem(reportGlobals.RM.GetString("BenchmarkSystemsFile"))
                            ' A zero clientField leaves the benchmark row for the user to fill.
                            ' Any other value labels it as the active project, which the Next
                            ' handler accepts without adding a path to filesList.
                            If clientField = 0 Then
                                lvi.SubItems.Add(reportGlobals.RM.GetString("Misc_Unspecified"))
                            Else
                                lvi.SubItems.Add(reportGlobals.RM.GetString("Key_Active") & " " & reportGlobals.RM.GetString("SystemsProject"))
                            End If
                            lvwFiles.Items.Add(lvi)
                            PopulateRecent(0)
                            lvi = New ListViewItem(reportGlobals.RM.GetString("ComparisonSystemsFile"))
                            lvi.SubItems.Add(reportGlobals.RM.GetString("Misc_Unspecified"))
                            lvwFiles.Items.Add(lvi)
                        Case ReportType.NPOComparisonCost, ReportType.NPOComparisonDemand, ReportType.NPOComparisonCarbon, ReportType.NPOComparisonConsumption
                            Dim lvi As New ListViewItem(reportGlobals.RM.GetString("ProposedSystemsFile"))
                            If clientField = 0 Then
                                lvi.SubItems.Add(reportGlobals.RM.GetString("Misc_Unspecified"))
                            Else
                                lvi.SubItems.Add(reportGlobals.RM.GetString("Key_Active") & " " & reportGlobals.RM.GetString("SystemsProject"))
                            End If
                            lvwFiles.Items.Add(lvi)
                            PopulateRecent(0)
                            ' Baseline rows follow the proposed row, one per orientation: iv takes
                            ' 0, 90, 180 and 270, so the labels combine Baseline, the number and
                            ' DegreesSystemsFile, and five files in all must be given.
                            For iv = 0 To 270 Step 90

                                lvi = New ListViewItem(reportGlobals.RM.GetString("Baseline") & " " & iv.ToString & reportGlobals.RM.GetString("DegreesSystemsFile"))
                                lvi.SubItems.Add(reportGlobals.RM.GetString("Misc_Unspecified"))
                                lvwFiles.Items.Add(lvi)
                            Next
                        Case ReportType.PeakZoneLoads, ReportType.DirectShading, ReportType.WindowGroupReport
                            ' Only peak zone loads switches the progress bar to marquee style, and
                            ' it does so before the client check.
                            If TypeField = ReportType.PeakZoneLoads Then progBar.Style = ProgressBarStyle.Marquee
                            ' With a nonzero clientField the wizard steps past file selection and
                            ' InitPage is called for index 3 directly; Exit Select then leaves the
                            ' files list empty.
                            If clientField <> 0 Then
                                'Skip file selection
                                wzdReport.StepNext(1)
                                InitPage(wzdReport.Pages(3))
                                Exit Select
                            End If
                            PopulateRecent(1)
                            Dim lvi As New ListViewItem(reportGlobals.RM.GetString("BuildingDesignerFile"))
                            lvi.SubItems.Add(reportGlobals.RM.GetString("Misc_Unspecified"))
                            lvwFiles.Items.Add(lvi)
                        Case ReportType.DaylightFactorRanges, ReportType.ClimateBasedDaylightModelling, ReportType.DaylightReport
                            If clientField <> 0 Then
                                'Skip file selection
                                wzdReport.StepNext(1)
                                InitPage(wzdReport.Pages(3))
                                Exit Select
                            End If
                            PopulateRecent(3)
                            Dim lvi As New ListViewItem(reportGlobals.RM.GetString("Tas3DModellerFile"))
                            lvi.SubItems.Add(reportGlobals.RM.GetString("Misc_Unspecified"))
                            lvwFiles.Items.Add(lvi)
                        ' The placeholder row is built first but added after PopulateRecent; a
                        ' nonzero clientField marks it as the active project, which needs no path.
                        Case ReportType.Frequency, ReportType.UKBRSolarCheck, ReportType.BB101, ReportType.DFES, ReportType.BB101_2016, reportEnums.ReportType.DomesticOverheating_2017
                            Dim lvi As New ListViewItem(reportGlobals.RM.GetString("SimulationResultsFile"))
                            If clientField = 0 Then
                                lvi.SubItems.Add(reportGlobals.RM.GetString("Misc_Unspecified"))
                            Else
                                lvi.SubItems.Add(reportGlobals.RM.GetString("Key_Active") & " " & reportGlobals.RM.GetString("SystemsProject"))
                            End If
                            PopulateRecent(2)
                            lvwFiles.Items.Add(lvi)
                        Case ReportType.PeakLoads, ReportType.AnnualLoads, ReportType.AnnualLoadsComparison, ReportType.PeakLoadsComparison, ReportType.PercentileLoads, reportEnums.ReportType.TSDZoneLoadBreakdown
                            ' For the multi-file load reports a nonzero clientField adds an
                            ' active-project row, and a Misc_Unspecified row is always added so
                            ' that further results files can be picked.
                            If clientField <> 0 Then
                                'populate with active document
                                Dim lvi As New ListViewItem(reportGlobals.RM.GetString("SimulationResultsFile"))
                                lvi.SubItems.Add(reportGlobals.RM.GetString("Key_Active") & " " & reportGlobals.RM.GetString("SystemsProject"))
                                lvwFiles.Items.Add(lvi)
                            End If
                            PopulateRecent(2)
                            Dim lvi2 As New ListViewItem(reportGlobals.RM.GetString("SimulationResultsFile"))
                            lvi2.SubItems.Add(reportGlobals.RM.GetString("Misc_Unspecified"))
                            lvwFiles.Items.Add(lvi2)
                    End Select
                End If
            Case page Is pgOptions
                page.Title = reportGlobals.RM.GetString("WZD_pgOptions_Title")
                page.Description = reportGlobals.RM.GetString("WZD_pgOptions_Description")
                ' The previous panel is disposed and cleared before a new one is built, so every
                ' visit to this page starts a fresh panel for the current TypeField.
                optionsPanel = Nothing
                If pnlParams.Controls.Count > 0 Then
                    pnlParams.Controls(0).Dispose()
                End If
                pnlParams.Controls.Clear()

                Select Case TypeField
                    Case reportEnums.ReportType.TPDResults
                        Dim tpdr As New pnlTPDResults()
                        optionsPanel = tpdr
                        pnlParams.Controls.Add(tpdr)
                        tpdr.Dock = DockStyle.Fill
                        tpdr.radLandscape.Checked = True
                        tpdr.picOrientation.Image = tpdr.imgs.Images("landscape")
                        lblReport.Text = reportEnums.ReportName(TypeField)
                    Case reportEnums.ReportType.PeakLoads, reportEnums.ReportType.PeakLoadsComparison
                        Dim ppl As New pnlTSDPeakLoads
                        optionsPanel = ppl
                        pnlParams.Controls.Add(ppl)
                        ppl.Dock = DockStyle.Fill
                        ' Each panel's Populate reads reportGlobals.FilesList. A False result
                        ' closes the whole form rather than returning to an earlier page, and Exit
                        ' Sub skips the empty-panel check below.
                        If ppl.Populate(reportGlobals.FilesList) Then
                            lblReport.Text = reportEnums.ReportName(TypeField)
                        Else
                            Me.Close()
                            Exit Sub
                        End If
                    Case reportEnums.ReportType.AnnualLoads, reportEnums.ReportType.AnnualLoadsComparison
                        Dim tal As New pnlTSDAnnualLoads(TypeField)
                        optionsPanel = tal
                        pnlParams.Controls.Add(tal)
                        tal.Dock = DockStyle.Fill
                        If tal.Populate(reportGlobals.FilesList) Then
                            lblReport.Text = reportEnums.ReportName(TypeField)
                        Else
                            Me.Close()
                            Exit Sub
                        End If
                    Case reportEnums.ReportType.Frequency
                        Dim pf As New pnlTSDFrequency()
                        optionsPanel = pf
                        pnlParams.Controls.Add(pf)
                        pf.Dock = System.Windows.Forms.DockStyle.Fill
                        If pf.Populate(reportGlobals.FilesList) Then
                            lblReport.Text = ReportName(TypeField)
                        Else
                            Me.Close()
                            Exit Sub
                        End If
                    Case reportEnums.ReportType.BB101
                        Dim bb101 As New pnlBB101()
                        optionsPanel = bb101
                        pnlParams.Controls.Add(bb101)
                        bb101.Dock = DockStyle.Fill
                        If bb101.Populate(reportGlobals.FilesList) Then
                            lblReport.Text = ReportName(TypeField)
                        Else
                            Me.Close()
                            Exit Sub
                        End If
                    Case ReportType.BB101_2016
                        Dim bb101 As New pnlBB101_2016()
                        optionsPanel = bb101
                        pnlParams.Controls.Add(bb101)
                        bb101.Dock = DockStyle.Fill
                        If bb101.Populate(reportGlobals.FilesList) Then
                            lblReport.Text = ReportName(TypeField)
                        Else
                            Me.Close()
                            Exit Sub
                        End If
                    Case ReportType.DFES
                        Dim bb101 As New pnlDFES()
                        optionsPanel = bb101
                        pnlParams.Controls.Add(bb101)
                        bb101.Dock = DockStyle.Fill
                        If bb101.Populate(reportGlobals.FilesList) Then
                            lblReport.Text = ReportName(TypeField)
                        Else
                            Me.Close()
                            Exit Sub
                        End If
                    Case reportEnums.ReportType.DirectShading
                        Dim pds As New pnlDirectShading()
                        optionsPanel = pds
                        pnlParams.Controls.Add(pds)
                        pds.Dock = DockStyle.Fill
                        If pds.Populate(reportGlobals.FilesList) Then
                            lblReport.Text = reportEnums.ReportName(TypeField)
                        Else
                            Me.Close()
                            Exit Sub
                        End If
                    Case reportEnums.ReportType.DaylightFactorRanges
                        Dim pdf As New pnlDaylightFactorRanges()
                        optionsPanel = pdf
                        pnlParams.Controls.Add(pdf)
                        pdf.Dock = DockStyle.Fill
                        ' The daylight reports append FilePath to FilesList before populating, so
                        ' the panel sees the launch path alongside any chosen files.
                        reportGlobals.FilesList.Add(FilePath)
                        If pdf.Populate(reportGlobals.FilesList) Then
                            lblReport.Text = reportEnums.ReportName(TypeField)
                        Else
                            Me.Close()
                            Exit Sub
                        End If
                    Case reportEnums.ReportType.ClimateBasedDaylightModelling
                        Dim cbdm As New pnlCBDM()
                        optionsPanel = cbdm
                        pnlParams.Controls.Add(cbdm)
                        cbdm.Dock = DockStyle.Fill
                        reportGlobals.FilesList.Add(FilePath)
                        ' For launch clients other than the one excluded here, the first listed
                        ' file is checked with IsFileOpen; if it reports the file in use, a
                        ' message is shown and StepNext(-1) sends the wizard back a page.
                        If clientField <> reportEnums.LaunchClient.Tas3D Then
                            If IsFileOpen(reportGlobals.FilesList.First) Then
                                MessageBox.Show("Cannot access file. It may be open. Please close it and try again.", "File In Use", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                Me.wzdReport.StepNext(-1)
                                Exit Sub
                            End If
                        End If

                        ' Controls are locked before the Await and unlocked only after a
                        ' successful Populate; on failure the form closes instead, so the user
                        ' cannot move between pages while Populate runs on a Task.Run worker
                        ' thread. Using disposes the HourGlass on every exit, including Exit Sub.
                        Me.wzdReport.LockControls()
                        Using New HourGlass()
                            If Not Await Task.Run(Function() cbdm.Populate(reportGlobals.FilesList)) Then
                                MessageBox.Show(RM.GetString("pnlCBDM_ErrorNoResultsInFile"), RM.GetString("Error1"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Me.Close()
                                Exit Sub
                            End If
                            Me.wzdReport.UnlockControls()
                        End Using

                        lblReport.Text = reportEnums.ReportName(TypeField)
                    Case reportEnums.ReportType.PercentileLoads
                        Dim pf As New pnlPercentileLoads()
                        optionsPanel = pf
                        pnlParams.Controls.Add(pf)
                        pf.Dock = System.Windows.Forms.DockStyle.Fill
                        If pf.Populate(reportGlobals.FilesList) Then
                            lblReport.Text = ReportName(TypeField)
                        Else
                            Me.Close()
                            Exit Sub
                        End If
                    Case reportEnums.ReportType.DaylightReport
                        Dim pf As New pnlDaylightReport()
                        optionsPanel = pf
                        pnlParams.Controls.Add(pf)
                        pf.Dock = System.Windows.Forms.DockStyle.Fill
                        reportGlobals.FilesList.Add(FilePath)
                        If pf.Populate(reportGlobals.FilesList) Then
                            lblReport.Text = ReportName(TypeField)
                        Else
                            Me.Close()
                            Exit Sub
                        End If
                    Case reportEnums.ReportType.WindowGroupReport
                        Dim pf As New pnlWindowGroupReport()
                        optionsPanel = pf
                        pnlParams.Controls.Add(pf)
                        pf.Dock = System.Windows.Forms.DockStyle.Fill
                        If pf.Populate(reportGlobals.FilesList) Then
                            lblReport.Text = ReportName(TypeField)
                        Else
                            Me.Close()
                            Exit Sub
                        End If
                    Case reportEnums.ReportType.DomesticOverheating_2017
                        Dim pf As New pnlDomOverheat()
                        optionsPanel = pf
                        pnlParams.Controls.Add(pf)
                        pf.Dock = System.Windows.Forms.DockStyle.Fill
                        If pf.Populate(reportGlobals.FilesList) Then
                            lblReport.Text = ReportName(TypeField)
                        Else
                            Me.Close()
                            Exit Sub
                        End If
                    ' Populate for this report reads the systems document and component array
                    ' stored by LaunchTPDFrequency rather than FilesList.
                    Case reportEnums.ReportType.TPDFrequency
                        Dim pf As New pnlTPDFrequency()
                        optionsPanel = pf
                        pnlParams.Controls.Add(pf)
                        pf.Dock = System.Windows.Forms.DockStyle.Fill
                        lblReport.Text = reportEnums.ReportName(TypeField)

                        'setup daily breakdown list
                        Me.wzdReport.LockControls()
                        Using New HourGlass()
                            If Not Await Task.Run(Function() pf.Populate(reportGlobals.tpdDoc, reportGlobals.TPDComponents)) Then
                                MessageBox.Show(RM.GetString("pnlTPDFreq_PopulateError"), RM.GetString("Error1"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Me.Close()
                                Exit Sub
                            End If
                            Me.wzdReport.UnlockControls()
                        End Using

                        Me.wzdReport.LockBackBtn()
                        'must unlock the back button because of the forced step to the next page after population is complete
                        AddHandler Me.wzdReport.Next, Sub() wzdReport.UnlockBackBtn()
                        'must lock the back button again because of the forced step to the next page after population is complete
                        AddHandler Me.wzdReport.Back, Sub() wzdReport.LockBackBtn()
                    Case reportEnums.ReportType.TPDPeakLoads
                        Dim pf As New pnlTPDPeakLoads()
                        optionsPanel = pf
                        pnlParams.Controls.Add(pf)
                        pf.Dock = System.Windows.Forms.DockStyle.Fill
                        lblReport.Text = reportEnums.ReportName(TypeField)
                    Case reportEnums.ReportType.UKBRSolarCheck
                        Dim pf As New pnlCriterion3()
                        optionsPanel = pf
                        pnlParams.Controls.Add(pf)
                        pf.Dock = System.Windows.Forms.DockStyle.Fill
                        lblReport.Text = reportEnums.ReportName(TypeField)
                    Case reportEnums.ReportType.TSDZoneLoadBreakdown

                        ' populate panel - which may take a while

                        Dim pf As pnlTSDZoneLoadBreakdown = Nothing
                        ' The panel is created on the UI thread: through Invoke when this code
                        ' runs off that thread, and directly otherwise.
                        If InvokeRequired Then
                            Invoke(Sub()
                                       pf = New pnlTSDZoneLoadBreakdown()
                                       reportGlobals.optionsPanel = pf
                                       pnlParams.Controls.Add(pf)
                                       pf.Dock = System.Windows.Forms.DockStyle.Fill
                                   End Sub)
                        Else
                            pf = New pnlTSDZoneLoadBreakdown()
                            reportGlobals.optionsPanel = pf
                            pnlParams.Controls.Add(pf)
                            pf.Dock = System.Windows.Forms.DockStyle.Fill
                        End If

                        ' CreateControl makes sure the panel's window handle exists before
                        ' Populate is handed to a worker thread; pf is read here because it was
                        ' assigned inside the Invoke delegate.
                        If Not pf.IsHandleCreated Then
                            pf.CreateControl()
                        End If

                        lblReport.Text = reportEnums.ReportName(TypeField)

                        Me.wzdReport.LockControls()
                        Using New HourGlass()
                            If Not Await Task.Run(Function() pf.Populate(reportGlobals.FilesList)) Then
                                ' The error text is the panel's LastException message; the
                                ' null-conditional operators yield Nothing instead of throwing
                                ' when either part is missing.
                                MessageBox.Show(pf?.LastException?.Message(), RM.GetString("Error1"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Me.Close()
                                Exit Sub
                            End If
                            Me.wzdReport.UnlockControls()
                        End Using

                        Me.wzdReport.LockBackBtn()
                        AddHandler Me.wzdReport.Next, Sub() wzdReport.UnlockBackBtn()
                        AddHandler Me.wzdReport.Back, Sub() wzdReport.LockBackBtn()
                End Select
                ' Report types with no case above leave pnlParams empty, so the options page is
                ' skipped: the wizard steps on and the page at index 4 is prepared.
                If pnlParams.Controls.Count = 0 Then
                    Me.wzdReport.StepNext(1)
                    InitPage(wzdReport.Pages(4))
                End If
            Case page Is pgOutput
                page.Title = reportGlobals.RM.GetString("WZD_pgOutput_Title")
                page.Description = reportGlobals.RM.GetString("WZD_pgOutput_Description")
                radDisplay.Text = reportGlobals.RM.GetString("WZD_pgOutput_radDisplay")
                radPDF.Text = reportGlobals.RM.GetString("WZD_pgOutput_radPDF")
                radXLS.Text = reportGlobals.RM.GetString("WZD_pgOutput_radXLS")
                ' Default output names start from the current project path setting, or from the
                ' user's Documents folder when that setting is empty, and use the localized report
                ' name as the file name.
                Dim filename As String = GetSetting("TasManager", "CurrentProject", "Path", "")
                If filename <> "" Then
                    filename = filename & "\" & reportEnums.ReportName(TypeField)
                Else
                    filename = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\" & reportEnums.ReportName(TypeField)
                End If
                ' Counts up until a free name is found: if Report.pdf and Report(1).pdf exist,
                ' copynum goes 1 then 2 and the box gets Report(2).pdf. PDF and xlsx names are
                ' numbered separately, so the two can end with different numbers.
                Dim copynum As Integer = 1
                Dim truename As String = filename & ".pdf"
                Do While System.IO.File.Exists(truename)
                    truename = filename & "(" & copynum.ToString & ").pdf"
                    copynum = copynum + 1
                Loop
                txtPDF.Text = truename
                copynum = 1
                truename = filename & ".xlsx"
                Do While System.IO.File.Exists(truename)
                    truename = filename & "(" & copynum.ToString & ").xlsx"
                    copynum = copynum + 1
                Loop
                txtXLS.Text = truename

                ' This only ever selects the spreadsheet option; a False value leaves the radio
                ' buttons as they were.
                If xlsAsDefault Then
                    radXLS.Checked = True
                End If

                ' Keeps the save dialogs' suggested names in step with the default paths just
                ' placed in the boxes.
                UpdateGuessNames()

            Case page Is pgGenerate
                page.Title = reportGlobals.RM.GetString("WZD_pgGenerate_Title")
                page.Description = reportGlobals.RM.GetString("WZD_pgGenerate_Description")
                ' OutputField is maintained by the radio button handler. The matching text box
                ' supplies the output path, and on-screen display uses an empty path.
                Select Case OutputField
                    Case OutputType.PDF
                        OutputPath = txtPDF.Text
                    Case OutputType.XLS
                        OutputPath = txtXLS.Text
                    Case OutputType.View
                        OutputPath = ""
                End Select
                ' Buttons and controls are disabled before Generate and are not re-enabled here,
                ' so the wizard cannot be moved from this page; progress starts at 5.
                wzdReport.WizardButtons = 0 'disable wizard buttons - we are generating now!
                wzdReport.LockControls()
                progBar.Value = 5
                reportGlobals.Generate(progBar, lblProg)
        End Select
    End Sub

    ''' <summary>
    ''' Only the welcome page and the report-page label are localized at load; every other page gets
    ''' its text when InitPage prepares it.
    ''' </summary>
    Private Sub wzdReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles wzdReport.Load
        pgWelcome.Title = reportGlobals.RM.GetString("WZD_pgWelcome_Title")
        pgWelcome.Description2 = reportGlobals.RM.GetString("WZD_pgWelcome_Description2")
        lblRpts.Text = reportGlobals.RM.GetString("WZD_pgReport_lblRpts")
    End Sub

    ''' <summary>
    ''' Runs before the wizard moves. A case may set e.Step to 0 to stay or to 2 to skip a page, and
    ''' the destination PageIndex + e.Step is then prepared by InitPage. Cases that leave through
    ''' Exit Sub or Return prepare no page.
    ''' </summary>
    Private Sub WizardForm1_Next(ByVal sender As Object, ByVal e As CYDAFEN.Controls.Wizard.WizardForm.EventNextArgs) Handles wzdReport.Next

        Select Case True
            Case e.CurrentPage Is pgReport
                'are we changing reports? then reset files list.
                If lvwReports.SelectedItems.Count = 0 Then
                    ' With no report selected, Step 0 keeps the page, and the call at the end
                    ' prepares it again.
                    e.Step = 0
                    MsgBox(reportGlobals.RM.GetString("Error1_SelectReport"))
                Else

                    Dim d As ReportListItem = CType(lvwReports.SelectedItems(0), ReportListItem)
                    ' Choosing a different report empties the files list so the files page
                    ' rebuilds the placeholders that report needs; picking the same report keeps
                    ' the earlier choices.
                    If d.type <> TypeField Then lvwFiles.Items.Clear()
                    TypeField = d.type

                    'single window launch
                    If clientField <> 0 Then
                        ' Step 2 jumps over the files page straight to the options page.
                        e.Step = 2
                    End If
                End If

            Case e.CurrentPage Is pgFiles
                ' filesList is cleared on every Next from this page, even when the validation
                ' below stops the move.
                filesList.Clear()
                If TypeField = reportEnums.ReportType.AnnualLoads Or TypeField = reportEnums.ReportType.PeakLoads Then
                    'special check - for annual loads and peak loads, no tsd file may have the same zone twice.
                    Dim zones As New List(Of String)
                    Dim tsdDoc As TSD.TSDDocument = Nothing
                    Try
                        For Each lvi As ListViewItem In lvwFiles.Items
                            If lvi.SubItems(1).Text <> reportGlobals.RM.GetString("Misc_Unspecified") Then
                                ' Each chosen results file is opened read-only and its zones are
                                ' walked from index 1 until GetZoneData returns Nothing. Zone
                                ' GUIDs are gathered across all files, so a zone found twice, in
                                ' one file or in two, stops the move. The COM document is released
                                ' with ClearCOMObject after each file, on a duplicate and in the
                                ' Catch.
                                tsdDoc = New TSD.TSDDocument
                                If Not tsdDoc.openReadOnly(lvi.SubItems(1).Text) Then
                                    ' A file that will not open is reported through the Catch
                                    ' below with the TSDOpenError text.
                                    Throw New Exception(reportGlobals.FmtStr("TSDOpenError", lvi.SubItems(1).Text))
                                End If
                                Dim j As Integer = 1
                                Do While tsdDoc.SimulationData.GetBuildingData().GetZoneData(j) IsNot Nothing
                                    Dim zone As TSD.ZoneData = tsdDoc.SimulationData.GetBuildingData().GetZoneData(j)
                                    If Not zones.Contains(zone.zoneGUID) Then
                                        zones.Add(zone.zoneGUID)
                                    Else
                                        CYDAFEN.Controls.FileAccess.ClearCOMObject(tsdDoc)
                                        tsdDoc = Nothing
                                        If TypeField = reportEnums.ReportType.AnnualLoads Then
                                            MsgBox(reportGlobals.FmtStr("Error2_SameZones", vbCrLf))
                                        Else
                                            MsgBox(reportGlobals.FmtStr("Error2_SameZones_PL", vbCrLf))
                                        End If
                                        e.Step = 0
                                        ' Exit Sub here skips building filesList and preparing any
                                        ' page, so filesList stays cleared.
                                        Exit Sub
                                    End If
                                    j = j + 1
                                Loop
                                CYDAFEN.Controls.FileAccess.ClearCOMObject(tsdDoc)
                                tsdDoc = Nothing
                            End If
                        Next
                    Catch ex As Exception
                        ' Any failure while reading shows its message and keeps the page, but does
                        ' not exit, so the files list is still built below and the current page is
                        ' prepared again.
                        MessageBox.Show(ex.Message.ToString, reportGlobals.RM.GetString("Error_Error"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                        CYDAFEN.Controls.FileAccess.ClearCOMObject(tsdDoc)
                        tsdDoc = Nothing
                        e.Step = 0
                    End Try
                ElseIf TypeField = reportEnums.ReportType.AnnualLoadsComparison Then
                    'special - ensure that there are 2 different baseline files selected
                    Dim dc As New Dictionary(Of String, String)
                    Try
                        For Each lvi As ListViewItem In lvwFiles.Items
                            dc.Add(lvi.SubItems(1).Text, lvi.SubItems(1).Text)
                        Next
                    Catch ex As ArgumentException
                        MessageBox.Show(reportGlobals.RM.GetString("Error_SameFileSelected"), reportGlobals.RM.GetString("Error_Error"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                        e.Step = 0
                    End Try
                End If

                ' For the multi-file load reports, placeholder rows are skipped and at least one
                ' real path is needed. Every other report needs all rows filled: active-project
                ' rows count as filled but are left out of filesList, so a list holding only
                ' active rows also stops the move.
                Dim anyFilesConstructed As Boolean = False
                For Each lvi As ListViewItem In lvwFiles.Items
                    Select Case TypeField
                        Case ReportType.PeakLoads, reportEnums.ReportType.AnnualLoads, reportEnums.ReportType.AnnualLoadsComparison, reportEnums.ReportType.PeakLoadsComparison
                            If lvi.SubItems(1).Text <> reportGlobals.RM.GetString("Misc_Unspecified") Then
                                anyFilesConstructed = True
                                filesList.Add(lvi.SubItems(1).Text)
                            End If
                        Case Else
                            'we need to make sure that every file is selected - otherwise, the report will be incomplete.
                            'so, abort!
                            If lvi.SubItems(1).Text = reportGlobals.RM.GetString("Misc_Unspecified") Then
                                e.Step = 0
                                MsgBox(lvi.SubItems(0).Text & " " & RM.GetString("Error3_NoFileSpecified"))
                                Exit Sub
                            Else
                                If lvi.SubItems(1).Text.StartsWith(reportGlobals.RM.GetString("Key_Active")) Then
                                Else
                                    filesList.Add(lvi.SubItems(1).Text)
                                    anyFilesConstructed = True
                                End If
                            End If
                    End Select

                Next
                ' With no path collected, the page is kept whatever the report.
                If anyFilesConstructed = False Then
                    e.Step = 0
                    MsgBox(RM.GetString("Error4_NoTSDSpecified"))
                End If

            ' Each options panel validates itself. The cast must match the panel InitPage created
            ' for TypeField, so a new report type needs a case in both places.
            Case e.CurrentPage Is pgOptions
                Select Case TypeField
                    Case reportEnums.ReportType.PeakLoads, ReportType.PeakLoadsComparison
                        If Not DirectCast(optionsPanel, pnlTSDPeakLoads).IsValid Then
                            e.Step = 0
                            Return
                        End If
                    Case reportEnums.ReportType.AnnualLoads, ReportType.AnnualLoadsComparison
                        If Not DirectCast(optionsPanel, pnlTSDAnnualLoads).IsValid(xlsAsDefault) Then
                            e.Step = 0
                            Return
                        End If
                    Case ReportType.Frequency
                        If Not DirectCast(optionsPanel, pnlTSDFrequency).IsValid Then
                            e.Step = 0
                            Return
                        End If
                    Case ReportType.BB101
                        If Not DirectCast(optionsPanel, pnlBB101).IsValid Then
                            e.Step = 0
                            Return
                        End If
                    Case ReportType.BB101_2016
                        If Not DirectCast(optionsPanel, pnlBB101_2016).IsValid Then
                            e.Step = 0
                            Return
                        End If
                    Case ReportType.DFES
                        If Not DirectCast(optionsPanel, pnlDFES).IsValid Then
                            e.Step = 0
                            Return
                        End If
                    Case ReportType.DirectShading
                        If Not DirectCast(optionsPanel, pnlDirectShading).IsValid Then
                            e.Step = 0
                            Return
                        End If
                    Case ReportType.DaylightFactorRanges
                        If Not DirectCast(optionsPanel, pnlDaylightFactorRanges).IsValid Then
                            e.Step = 0
                            Return
                        End If
                    Case ReportType.ClimateBasedDaylightModelling
                        If Not DirectCast(optionsPanel, pnlCBDM).IsValid Then
                            e.Step = 0
                            Return
                        End If
                    Case ReportType.PercentileLoads
                        If Not DirectCast(optionsPanel, pnlPercentileLoads).isValid Then
                            e.Step = 0
                            Return
                        End If
                    Case ReportType.DaylightReport
                        If Not DirectCast(optionsPanel, pnlDaylightReport).IsValid Then
                            e.Step = 0
                            Return
                        End If
                    Case ReportType.WindowGroupReport
                        If Not DirectCast(optionsPanel, pnlWindowGroupReport).IsValid Then
                            e.Step = 0
                            Return
                        End If
                    Case ReportType.DomesticOverheating_2017
                        If Not DirectCast(optionsPanel, pnlDomOverheat).IsValid Then
                            e.Step = 0
                            Return
                        End If
                    Case ReportType.TPDFrequency
                        If Not DirectCast(optionsPanel, pnlTPDFrequency).IsValid Then
                            e.Step = 0
                            Return
                        End If
                    Case ReportType.TPDPeakLoads
                        If Not DirectCast(optionsPanel, pnlTPDPeakLoads).IsValid Then
                            e.Step = 0
                            Return
                        End If
                    Case ReportType.UKBRSolarCheck
                        If Not DirectCast(optionsPanel, pnlCriterion3).IsValid Then
                            e.Step = 0
                            Return
                        End If
                    Case ReportType.TSDZoneLoadBreakdown
                        If Not DirectCast(optionsPanel, pnlTSDZoneLoadBreakdown).IsValid Then
                            e.Step = 0
                            Return
                        End If
                End Select
        End Select
        ' Reached by every case that did not leave early; with Step 0 this prepares the current
        ' page again.
        InitPage(wzdReport.Pages(wzdReport.PageIndex + e.Step))

    End Sub


    ''' <summary>
    ''' e.Step counts the pages to go back, so getHit is the target index. A target that was skipped
    ''' on the way forward is skipped again by enlarging Step, and the page in front of it is
    ''' prepared instead.
    ''' </summary>
    Private Sub WizardForm1_Back(ByVal sender As Object, ByVal e As CYDAFEN.Controls.Wizard.WizardForm.EventNextArgs) Handles wzdReport.Back
        'force reversal of next page's load event
        Dim getHit As Integer = wzdReport.PageIndex - e.Step
        Select Case True

            ' Going back to the files page with a nonzero clientField goes one page further, to
            ' the page before it.
            Case wzdReport.Pages(getHit) Is pgFiles
                If clientField <> 0 Then
                    e.Step += 1
                    InitPage(wzdReport.Pages(getHit - 1))
                    Exit Sub
                End If

            ' An options page without a panel was skipped on the way forward, so Back skips it
            ' too: one extra page with a zero clientField, and two with any other value, because
            ' file selection was skipped as well.
            Case wzdReport.Pages(getHit) Is pgOptions
                If pnlParams.Controls.Count = 0 Then
                    If clientField = 0 Then
                        e.Step += 1
                        InitPage(wzdReport.Pages(getHit - 1))
                        Exit Sub
                    Else
                        e.Step += 2
                        InitPage(wzdReport.Pages(getHit - 2))
                        Exit Sub
                    End If
                End If

            ' Any other target is prepared afresh. A files target with a zero clientField, or an
            ' options target that holds a panel, matches a case above without preparing anything,
            ' so that page shows as it was left.
            Case Else
                InitPage(wzdReport.Pages(getHit))
                Exit Sub
        End Select

    End Sub

    ''' <summary>
    ''' Shows the description and icon of the first selected row, and clears both when nothing is
    ''' selected.
    ''' </summary>
    Private Sub lvwReports_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwReports.SelectedIndexChanged
        If lvwReports.SelectedItems.Count > 0 Then
            Dim y As ReportListItem = lvwReports.SelectedItems(0)
            lblRptDesc.Text = y.Description
            imgRpt.Image = imgs.Images(y.imgString)
        Else
            lblRptDesc.Text = ""
            imgRpt.Image = Nothing
        End If
    End Sub

    ''' <summary>
    ''' One handler serves all three radio buttons. It runs for the button being unchecked as well
    ''' as the one being checked, and Select Case True stores the type of whichever is checked now.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radDisplay.CheckedChanged, radPDF.CheckedChanged, radXLS.CheckedChanged
        Select Case True
            Case radPDF.Checked
                OutputField = OutputType.PDF
            Case radXLS.Checked
                OutputField = OutputType.XLS
            Case radDisplay.Checked
                OutputField = OutputType.View
        End Select
    End Sub

    ''' <summary>
    ''' A cancelled dialog returns an empty string, which leaves the text box unchanged; the guesses
    ''' are refreshed either way.
    ''' </summary>
    Private Sub btnPDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPDF.Click
        Dim filename As String = SaveFile("pdf", "PDF Documents (*.pdf)|*.pdf", savenameguesspdf)
        If filename <> "" Then txtPDF.Text = filename
        UpdateGuessNames()
    End Sub

    Private Sub btnXLS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnXLS.Click
        Dim filename As String = SaveFile("xlsx", "Microsoft Excel Spreadsheets (*.xlsx)|*.xlsx", savenameguessxls)
        If filename <> "" Then txtXLS.Text = filename
        UpdateGuessNames()
    End Sub

    ''' <summary>
    ''' Runs on every close, including the Me.Close calls that follow a failed Populate.
    ''' </summary>
    Private Sub frmHost_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        PurgeImages()
    End Sub

    ''' <summary>
    ''' A left click opens the file chooser only for a placeholder row; a row that already has a
    ''' path needs a double click to change it. A right click offers removal at the pointer.
    ''' </summary>
    Private Sub lvwFiles_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvwFiles.MouseClick
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Left
                If lvwFiles.SelectedItems.Count <> 0 Then
                    Dim lvi As ListViewItem = lvwFiles.SelectedItems(0)
                    If lvi.SubItems(1).Text = reportGlobals.RM.GetString("Misc_Unspecified") Then
                        SetPath(lvi)
                    End If
                End If
            Case Windows.Forms.MouseButtons.Right
                'display popup menu for removing specified files
                If lvwFiles.SelectedItems.Count = 0 Then
                    'do nothing
                Else
                    mnuRemoveFile.Show(lvwFiles, e.X, e.Y)
                End If
        End Select
    End Sub

    Private Sub lvwFiles_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvwFiles.MouseDoubleClick
        If lvwFiles.SelectedItems.Count = 0 Then Exit Sub 'nothing selected

        ' Active-project rows cannot be replaced by choosing a file.
        If lvwFiles.SelectedItems(0).SubItems(1).Text.StartsWith(reportGlobals.RM.GetString("Key_Active")) Then Exit Sub 'clicked on an active file, so do nothing.

        Dim lvi As ListViewItem = lvwFiles.SelectedItems(0)
        SetPath(lvi)
    End Sub

    ''' <summary>
    ''' Replaces a row with the files the user picks. The dialog is chosen by which extension text
    ''' the row's label contains; a label containing none of them opens no dialog, and only the
    ''' placeholder check at the end runs.
    ''' </summary>
    Private Sub SetPath(ByVal item As ListViewItem)
        Dim stFile As String = ""

        Dim files() As String = Nothing

        Select Case True
            Case item.SubItems(0).Text.Contains(".tpd")
                files = OpenFile("tpd", "Tas Systems Files (*.tpd)|*.tpd")
            Case item.SubItems(0).Text.Contains(".tbd")
                files = OpenFile("tbd", "Tas Building Designer Files (*.tbd)|*.tbd")
            Case item.SubItems(0).Text.Contains(".tsd")
                files = OpenFile("tsd", "Tas Results Files (*.tsd)|*.tsd")
            Case item.SubItems(0).Text.Contains(".t3d")
                files = OpenFile("t3d", "3D Modeller Files (*.t3d)|*.t3d")
        End Select

        If files IsNot Nothing Then

            ' Only the first chosen file goes into the recent-files slots.
            stFile = files.First

            'Patch for TSD-specific report types
            Dim thisFile As String = item.SubItems(0).Text

            ' The clicked row, and with several files chosen the first remaining placeholder, are
            ' replaced by one row per chosen file, all carrying the clicked row's label; a single
            ' file leaves the other rows (a comparison's or the baselines' files) to be chosen.
            lvwFiles.Items.Remove(item)
            If files.Count > 1 Then
                For Each l As ListViewItem In lvwFiles.Items
                    If l.SubItems(1).Text = reportGlobals.RM.GetString("Misc_Unspecified") Then
                        lvwFiles.Items.Remove(l)
                        Exit For
                    End If
                Next
            End If
            For Each s As String In files
                Dim lvi As ListViewItem = New ListViewItem(thisFile)
                lvi.SubItems.Add(s)
                lvwFiles.Items.Add(lvi)
            Next

            'recent files
            Dim value As String
            Dim value2 As String
            Dim value3 As String
            Dim value4 As String
            Dim value5 As String
            ' Recent files live in five slots per extension, keyed by the text after the last dot;
            ' for example, C:\p\model.tsd uses tsd1 to tsd5.
            value = GetSetting("ReportGenerator", "Recent", stFile.Split(".").Last & "1", "")
            value2 = GetSetting("ReportGenerator", "Recent", stFile.Split(".").Last & "2", "")
            value3 = GetSetting("ReportGenerator", "Recent", stFile.Split(".").Last & "3", "")
            value4 = GetSetting("ReportGenerator", "Recent", stFile.Split(".").Last & "4", "")
            value5 = GetSetting("ReportGenerator", "Recent", stFile.Split(".").Last & "5", "")

            ' A new path goes into the first empty slot, and nothing changes if it already sits in
            ' any slot before that one. With all five slots holding other paths, each moves down
            ' one and the oldest is dropped, so A,B,C,D,E plus F becomes F,A,B,C,D.
            If value = "" Then
                SaveSetting("ReportGenerator", "Recent", stFile.Split(".").Last & "1", stFile)
            ElseIf value <> stFile Then
                If value2 = "" Then
                    SaveSetting("ReportGenerator", "Recent", stFile.Split(".").Last & "2", stFile)
                ElseIf value2 = stFile Then
                ElseIf value3 = "" Then
                    SaveSetting("ReportGenerator", "Recent", stFile.Split(".").Last & "3", stFile)
                ElseIf value3 = stFile Then
                ElseIf value4 = "" Then
                    SaveSetting("ReportGenerator", "Recent", stFile.Split(".").Last & "4", stFile)
                ElseIf value4 = stFile Then
                ElseIf value5 = "" Then
                    SaveSetting("ReportGenerator", "Recent", stFile.Split(".").Last & "5", stFile)
                ElseIf value5 = stFile Then
                Else
                    SaveSetting("ReportGenerator", "Recent", stFile.Split(".").Last & "5", value4)
                    SaveSetting("ReportGenerator", "Recent", stFile.Split(".").Last & "4", value3)
                    SaveSetting("ReportGenerator", "Recent", stFile.Split(".").Last & "3", value2)
                    SaveSetting("ReportGenerator", "Recent", stFile.Split(".").Last & "2", value)
                    SaveSetting("ReportGenerator", "Recent", stFile.Split(".").Last & "1", stFile)
                End If
            End If
        End If

        ' For the four multi-file load reports, a trailing placeholder is added whenever none
        ' remains, so one more file can always be appended.
        If (TypeField = reportEnums.ReportType.PeakLoads Or TypeField = reportEnums.ReportType.AnnualLoads Or TypeField = reportEnums.ReportType.AnnualLoadsComparison Or TypeField = reportEnums.ReportType.PeakLoadsComparison) Then
            Dim d As Boolean = True
            For Each l As ListViewItem In lvwFiles.Items
                If l.SubItems(1).Text = reportGlobals.RM.GetString("Misc_Unspecified") Then
                    d = False
                    Exit For
                End If
            Next
            If d = True Then
                'add an 'unspecified' entry - for users intending to expand the report later.
                Dim lvi As New ListViewItem(reportGlobals.RM.GetString("SimulationResultsFile"))
                lvi.SubItems.Add(reportGlobals.RM.GetString("Misc_Unspecified"))
                lvwFiles.Items.Add(lvi)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Used by the recent menu. The path is written into the last row whatever its label or the
    ''' selection, so at least one row must exist; the placeholder rule then matches the other
    ''' overload. Picking a recent path does not reorder the recent slots.
    ''' </summary>
    Private Sub SetPath(ByVal path As String)
        lvwFiles.Items(lvwFiles.Items.Count - 1).SubItems(1).Text = path
        If (TypeField = reportEnums.ReportType.PeakLoads Or TypeField = reportEnums.ReportType.AnnualLoads Or TypeField = reportEnums.ReportType.AnnualLoadsComparison Or TypeField = reportEnums.ReportType.PeakLoadsComparison) Then
            Dim d As Boolean = True
            For Each l As ListViewItem In lvwFiles.Items
                If l.SubItems(1).Text = reportGlobals.RM.GetString("Misc_Unspecified") Then
                    d = False
                    Exit For
                End If
            Next
            If d = True Then
                Dim lvi As New ListViewItem(reportGlobals.RM.GetString("SimulationResultsFile"))
                lvi.SubItems.Add(reportGlobals.RM.GetString("Misc_Unspecified"))
                lvwFiles.Items.Add(lvi)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Multiple selection is allowed only for the four multi-file load reports.
    ''' </summary>
    Private Function OpenFile(ByVal ext As String, ByVal filter As String) As String()
        dlgOpen.DefaultExt = ext
        dlgOpen.Filter = filter
        If TypeField = ReportType.AnnualLoadsComparison Or TypeField = ReportType.PeakLoadsComparison Or TypeField = ReportType.PeakLoads Or TypeField = reportEnums.ReportType.AnnualLoads Then
            dlgOpen.Multiselect = True
        Else
            dlgOpen.Multiselect = False
        End If
        ' Returns Nothing on cancel, which callers treat as no change.
        ' The paths are taken apart at backslashes further on; under Mono the dialog gives slashes.
        If dlgOpen.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Return dlgOpen.FileNames.Select(Function(f) f.Replace("/", "\")).ToArray()
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' The dialog starts in the current project folder setting with the guessed file name;
    ''' cancelling returns an empty string.
    ''' </summary>
    Private Function SaveFile(ByVal ext As String, ByVal filter As String, ByVal guessname As String) As String
        Dim outstring As String = ""
        dlgSave.InitialDirectory = GetSetting("TasManager", "CurrentProject", "Path", "")
        dlgSave.FileName = guessname
        dlgSave.DefaultExt = ext
        dlgSave.Filter = filter
        If dlgSave.ShowDialog() = Windows.Forms.DialogResult.OK Then
            outstring = dlgSave.FileName
        End If
        Return outstring
    End Function

    Private Sub lvwReports_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvwReports.KeyUp

        ' e.Alt requires Alt to be held when F12 is released; the report page is then rebuilt with
        ' the extra reports.
        If e.KeyCode = Keys.F12 And e.Alt = True Then 'hidden extra reports
            showExtra = True
            InitPage(pgReport) 'update page
        End If
    End Sub

    Private Sub btnRecent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRecent.Click
        ' The menu opens just below the button.
        mnuRecent.Show(btnRecent, New Point(0, btnRecent.Height))
    End Sub

    ''' <summary>
    ''' Fills the shared recent menu from slots 1 to 5 of the chosen extension, stopping at the
    ''' first empty slot, so a gap hides the slots after it. Item text is the file name after the
    ''' last slash or backslash, and the full path is kept in Tag for the click handler. The Recent
    ''' button is hidden when no slot is filled, and a type outside 0 to 3 gives an empty extension
    ''' key.
    ''' </summary>
    Private Sub PopulateRecent(ByVal type As Integer)
        mnuRecent.Items.Clear()
        For m As Integer = 1 To 5
            Dim mnu As New ToolStripMenuItem
            Dim typeString As String = ""
            Select Case type
                Case 0 : typeString = "tpd"
                Case 1 : typeString = "tbd"
                Case 2 : typeString = "tsd"
                Case 3 : typeString = "t3d"
            End Select

            Dim value As String = GetSetting("ReportGenerator", "Recent", typeString & m.ToString, "")
            If value = "" Then Exit For
            mnu.Tag = value
            mnu.Text = value.Split("/").Last.Split("\").Last
            AddHandler mnu.Click, AddressOf RecentToolStripMenuItem_Click
            mnuRecent.Items.Add(mnu)
        Next
        If mnuRecent.Items.Count = 0 Then
            btnRecent.Visible = False
        Else
            btnRecent.Visible = True
        End If
    End Sub

    Private Sub RecentToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' sender is read late-bound here; its Tag, set by PopulateRecent, is the full path.
        Dim fn As String = CStr(sender.Tag)
        SetPath(fn)
    End Sub

    ''' <summary>
    ''' Takes the text after the last backslash and trims the extension: four characters for .pdf
    ''' and five for .xlsx, so C:\p\Report(1).xlsx gives Report(1). Names of four characters or
    ''' fewer are kept whole.
    ''' </summary>
    Private Sub UpdateGuessNames()
        Dim d() As String = Split(txtPDF.Text, "\")
        savenameguesspdf = d(UBound(d))
        If Len(savenameguesspdf) > 4 Then savenameguesspdf = Strings.Left(savenameguesspdf, Len(savenameguesspdf) - 4)

        d = Split(txtXLS.Text, "\")
        savenameguessxls = d(UBound(d))
        If Len(savenameguessxls) > 4 Then savenameguessxls = Strings.Left(savenameguessxls, Len(savenameguessxls) - 5)
    End Sub

    Private Sub RemoveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveToolStripMenuItem.Click
        If lvwFiles.SelectedItems.Count = 0 Then Exit Sub

        ' Placeholder rows are never removed, so each report keeps the rows it needs to be
        ' completed.
        For Each item In lvwFiles.SelectedItems
            If item.SubItems(1).Text = reportGlobals.RM.GetString("Misc_Unspecified") Then
                'don't remove an 'unspecified' file!
            Else
                lvwFiles.Items.Remove(item)
            End If
        Next

        'should be in correct condition for this report again.
        If lvwFiles.Items.Count = 0 Then
            ' If every row was removed, one placeholder of the kind this report expects is put
            ' back; reports without their own case get a results-file row.
            Select Case TypeField
                Case ReportType.DaylightFactorRanges, ReportType.ClimateBasedDaylightModelling, ReportType.DaylightReport
                    Dim lvi As New ListViewItem(reportGlobals.RM.GetString("Tas3DModellerFile"))
                    lvi.SubItems.Add(reportGlobals.RM.GetString("Misc_Unspecified"))
                    lvwFiles.Items.Add(lvi)
                Case ReportType.PeakZoneLoads, ReportType.DirectShading, ReportType.WindowGroupReport
                    Dim lvi As New ListViewItem(reportGlobals.RM.GetString("BuildingDesignerFile"))
                    lvi.SubItems.Add(reportGlobals.RM.GetString("Misc_Unspecified"))
                    lvwFiles.Items.Add(lvi)
                Case ReportType.TPDAirSide, ReportType.TPDWaterSide, ReportType.TPDResults, ReportType.TPDSizing
                    Dim lvi As New ListViewItem(reportGlobals.RM.GetString("SystemsFile"))
                    lvi.SubItems.Add(reportGlobals.RM.GetString("Misc_Unspecified"))
                    lvwFiles.Items.Add(lvi)
                Case Else
                    Dim lvi As New ListViewItem(reportGlobals.RM.GetString("SimulationResultsFile"))
                    lvi.SubItems.Add(reportGlobals.RM.GetString("Misc_Unspecified"))
                    lvwFiles.Items.Add(lvi)
            End Select
        End If
    End Sub

End Class
