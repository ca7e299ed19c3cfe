' Holds the shared state for building and exporting reports: the open documents, the panel whose
' ReportViewer shows the report, launch, type and output settings, and the data sources and
' parameters being gathered. Callers set the report type, add data sources, items and parameters,
' and then call Generate, which empties and resets the viewer and starts a new background worker.
' GetRDLCString turns TypeField into the resource name of an .rdlc layout. The export methods
' render whatever report the viewer holds to PDF or Excel bytes, write them to a path and check
' that the file opens. Every member lives at module level, so all callers share one viewer, one
' data source collection and one parameter list until the matching Clear methods run.
Option Strict Off
Option Explicit On
Imports System.IO
Imports Microsoft.Reporting.WinForms
Imports CYDAFEN.Controls
Imports System.Drawing.Printing
Imports System.ComponentModel
Imports System.Collections.Generic
Imports System.Resources
Imports CYDAFEN.ReportGenerator.data
Imports CYDAFEN.ReportGenerator.Data.Facades

Partial Public Module reportGlobals

    ''' <summary>
    ''' Clear sets tpdDoc, tbdDoc and tsdDoc to Nothing; t3dDoc is not reset there and keeps its
    ''' value between runs.
    ''' </summary>
    Public tpdDoc As TPD.TPDDoc
    Public tbdDoc As TBD.TBDDocument
    Public tsdDoc As TSD.TSDDocument
    Public t3dDoc As TAS3D.T3DDocument

    ''' <summary>
    ''' Created when the module is first used. Clear sets it to Nothing, so it must be reassigned
    ''' before ReportViewer or Generate is used again, because both dereference it.
    ''' </summary>
    Public main As New pnlMain
    ''' <summary>
    ''' Generate only writes to the status label when this is set; with no host form the label
    ''' argument is ignored.
    ''' </summary>
    Public frm As frmHost = Nothing

    ''' <summary>
    ''' Clear replaces this with a new list instead of emptying it, so any other reference to the
    ''' old list keeps its entries.
    ''' </summary>
    Public FilesList As New List(Of String)

    ''' <summary>
    ''' Launch, report and output settings are shared by every caller; TypeField alone decides which
    ''' layout GetRDLCString returns.
    ''' </summary>
    Public ClientField As reportEnums.LaunchClient
    Public Property TypeField As reportEnums.ReportType
    Public OutputField As reportEnums.OutputType

    Public OutputPath, FilePath As String
    ''' <summary>
    ''' Holds the label passed to Generate, so it stays reachable after that call returns.
    ''' </summary>
    Dim text As Label


    ''' <summary>
    ''' A Visual Basic Collection, so its indexes start at 1. AddDataSource returns Count, which is
    ''' the index of the source it just added and is the dsID that AddDataSourceItem expects.
    ''' </summary>
    Private DataSourcesField As New Collection
    ''' <summary>
    ''' Parameters build up across AddParameter calls and are only removed by ClearParameters;
    ''' neither Clear nor Generate empties this list.
    ''' </summary>
    Private ParametersField As New List(Of ReportParameter)

    ''' <summary>
    ''' Resets the documents, the panel references and the file list. It does not touch
    ''' DataSourcesField, ParametersField, TypeField or t3dDoc, so ClearDataSources and
    ''' ClearParameters must also be called to start a report from nothing.
    ''' </summary>
    Public Sub Clear()
        main = Nothing
        optionsPanel = Nothing
        FilesList = New List(Of String)
        tpdDoc = Nothing
        tbdDoc = Nothing
        tsdDoc = Nothing
    End Sub

    ''' <summary>
    ''' Forwards to the panel's viewer; Generate works on the same viewer through main, and both
    ''' export methods render its LocalReport through this property.
    ''' </summary>
    Public ReadOnly Property ReportViewer() As ReportViewer
        Get
            Return main.ReportViewer
        End Get
    End Property

    Dim LangString As String                                     ' Language string
    '================================================================================
    Private WithEvents genThread As BackgroundWorker                  ' Thread variable
    ''' <summary>
    ''' Only turns on loading of external images for the local report; it neither empties nor resets
    ''' the viewer.
    ''' </summary>
    Private Sub ClearViewer()             ' Clear the report viewer
        '================================================================================
        ReportViewer.LocalReport.EnableExternalImages = True      ' allow external images
    End Sub

    '================================================================================
    Public Sub Generate(ByVal prog As ProgressBar, ByVal lbl As Label)
        '================================================================================

        If frm IsNot Nothing Then
            ' The status text is set only when a host form exists.
            text = lbl
            text.Text = RM.GetString("Preparing")
        End If

        ' A new worker is made on each call. Because genThread is declared WithEvents, assigning
        ' it moves any Handles-bound handlers onto the new instance, and a fresh worker is never
        ' already busy when RunWorkerAsync is called.
        genThread = New BackgroundWorker

        ' Without this flag, any ReportProgress call on the worker throws
        ' InvalidOperationException.
        genThread.WorkerReportsProgress = True      ' worker reports progress

        ' The old report is emptied from the viewer before anything new is built, so a stale
        ' report is not shown while the worker runs.
        main.ReportViewer.Clear()

        ' Reset discards the viewer's current local report, so any data sources, parameters or
        ' layout set on the viewer itself before this point are lost; only the lists held in this
        ' module carry over.
        main.ReportViewer.Reset()
        ' Returns at once and the work runs on a background thread; Generate does not wait for the
        ' report to be ready.
        genThread.RunWorkerAsync()
    End Sub

    '================================================================================ 
    Private WithEvents TM59BWorker As BackgroundWorker
#Region "Data Sources"
    '================================================================================
    Public Sub SetReportType(ByVal type As reportEnums.ReportType)
        '================================================================================
        TypeField = type
    End Sub

#End Region

#Region "Data Sources"
    '================================================================================    
    Public Function AddDataSource(ByVal name As String) As Integer
        '================================================================================    
        Dim Source As New Collection
        ' The data source wraps an empty Collection, and rows are appended to it later through
        ' AddDataSourceItem using the returned index.
        Dim S As New Microsoft.Reporting.WinForms.ReportDataSource(name, Source)
        DataSourcesField.Add(S)
        ' For example, the first call after ClearDataSources returns 1 and the second returns 2.
        ' Passing 0 or any number above Count to AddDataSourceItem fails, because the Collection
        ' starts at 1.
        Return DataSourcesField.Count
    End Function

    '================================================================================ 
    Public Function AddDataSource(ByVal source As ReportDataSource) As Integer
        '================================================================================    
        DataSourcesField.Add(source)
        ' Adds a source the caller built itself, with the same 1-based numbering as the overload
        ' above, so both overloads can be mixed.
        Return DataSourcesField.Count
    End Function

    '================================================================================ 
    Public Sub AddDataSourceItem(ByVal dsID As Integer, ByVal item As Object)
        '================================================================================
        DataSourcesField(dsID).value.Add(item)
    End Sub

    '================================================================================
    Public Sub AddParameter(ByVal name As String, ByVal value As String)
        '================================================================================
        ParametersField.Add(New ReportParameter(name, value))
    End Sub
    '================================================================================
    Public Sub AddParameter(ByVal name As String, ByVal value As Double)
        '================================================================================
        Dim N As String = value.ToString("F")
        ' "F" formats with the current culture's default number of decimal places, so 3.14159
        ' becomes "3.14" where that default is two, or "3,14" where the culture uses a comma as
        ' the decimal mark.
        ParametersField.Add(New ReportParameter(name, N))
    End Sub

    '================================================================================
    Public Sub AddParameter(ByVal name As String, ByVal value As Boolean)
        '================================================================================
        ParametersField.Add(New ReportParameter(name, value))
    End Sub
    '================================================================================
    Public Sub AddParameter(ByVal name As String, ByVal value As Integer)
        '================================================================================
        ParametersField.Add(New ReportParameter(name, value))
    End Sub
    '================================================================================
    Public Sub AddParameter(ByVal parameter As ReportParameter)
        '================================================================================
        ParametersField.Add(parameter)
    End Sub


    '================================================================================
    Public Sub ClearDataSources()
        '================================================================================
        DataSourcesField.Clear()
    End Sub
    ''' <summary>
    ''' Parameters and data sources are cleared separately, so clearing one leaves the other as it
    ''' was.
    ''' </summary>
    Public Sub ClearParameters()
        '================================================================================
        ParametersField.Clear()
    End Sub

    ''' <summary>
    ''' Module-level Collection that is created when the module is first used.
    ''' </summary>
    Dim tempFileList As New Collection
    '================================================================================
    Public Sub ExportReportAsPDF(ByVal path As String, ByVal layoutType As PDFReportLayoutType)
        '================================================================================        
        Dim mimeType As String = ""
        ' These receive the renderer's output values; only bytes is used after rendering.
        Dim encoding As String = ""
        Dim fileNameExtension As String = ""
        Dim streamids As String = ""
        Dim deviceInfo As String = ""
        Dim warnings As Microsoft.Reporting.WinForms.Warning() = Nothing
        Dim streams As String() = Nothing
        Dim bytes As Byte() = Nothing
        ' The format name passed to LocalReport.Render; it selects the PDF renderer.
        mimeType = "PDF"

        ' Portrait is A4 (210 x 297 mm) and Landscape swaps the width and height. LandscapeNarrow
        ' uses the same landscape page but with 10 mm margins instead of 11.94 mm, which leaves
        ' about 3.9 mm more printable width and height.
        If layoutType = PDFReportLayoutType.Portrait Then
            deviceInfo = "<DeviceInfo>" +
                "  <OutputFormat>PDF</OutputFormat>" +
                "  <PageWidth>210mm</PageWidth>" +
                "  <PageHeight>297mm</PageHeight>" +
                "  <MarginTop>11.94mm</MarginTop>" +
                "  <MarginLeft>11.94mm</MarginLeft>" +
                "  <MarginRight>11.94mm</MarginRight>" +
                "  <MarginBottom>11.94mm</MarginBottom>" +
                "</DeviceInfo>"
        ElseIf layoutType = PDFReportLayoutType.Landscape Then
            deviceInfo = "<DeviceInfo>" +
               "  <OutputFormat>PDF</OutputFormat>" +
               "  <PageWidth>297mm</PageWidth>" +
               "  <PageHeight>210mm</PageHeight>" +
               "  <MarginTop>11.94mm</MarginTop>" +
               "  <MarginLeft>11.94mm</MarginLeft>" +
               "  <MarginRight>11.94mm</MarginRight>" +
               "  <MarginBottom>11.94mm</MarginBottom>" +
               "</DeviceInfo>"
        ElseIf layoutType = PDFReportLayoutType.LandscapeNarrow Then
            deviceInfo = "<DeviceInfo>" +
             "  <OutputFormat>PDF</OutputFormat>" +
             "  <PageWidth>297mm</PageWidth>" +
             "  <PageHeight>210mm</PageHeight>" +
             "  <MarginTop>10.00mm</MarginTop>" +
             "  <MarginLeft>10.00mm</MarginLeft>" +
             "  <MarginRight>10.00mm</MarginRight>" +
             "  <MarginBottom>10.00mm</MarginBottom>" +
             "</DeviceInfo>"
        Else
            ' Any other layout value throws here, before the Try block starts, so the caller gets
            ' this exception instead of a message box.
            Throw New NotImplementedException
        End If

        Try
            ' Renders the report the viewer already holds, so a layout and its data sources must
            ' already be loaded into it; the device info sets the page size and margins.
            bytes = ReportViewer.LocalReport.Render(mimeType, deviceInfo, encoding, fileNameExtension, streamids, streams, warnings)
            ' FileMode.Create replaces any existing file at path, so an earlier export with the
            ' same name is overwritten without a prompt.
            Using myFileStream As New System.IO.FileStream(path, IO.FileMode.Create)
                myFileStream.Write(bytes, 0, bytes.Length)
                myFileStream.Close()
            End Using

            ' After writing, the file is checked with TryOpenFile; if that returns False, a
            ' message from the resource key Error5_ReportWriteFail is thrown and ends up in the
            ' Catch below.
            If CYDAFEN.Controls.FileAccess.TryOpenFile(path) = False Then
                Throw New System.Exception(RM.GetString("Error5_ReportWriteFail"))
            End If

        Catch ex As Exception
            ' Render, file and open failures all end here and are only shown to the user; the
            ' method returns normally, so callers cannot tell that an export failed.
            MsgBox(ex.Message)
        End Try
    End Sub
    '================================================================================
    Public Sub ExportReportAsXLS(ByVal path As String)
        '================================================================================        
        Dim mimeType As String = ""
        Dim encoding As String = ""
        Dim fileNameExtension As String = ""
        Dim streamids As String = ""
        Dim warnings As Microsoft.Reporting.WinForms.Warning() = Nothing
        Dim streams As String() = Nothing
        Dim bytes As Byte() = Nothing
        ' EXCELOPENXML asks the renderer for an Excel .xlsx workbook; the device info is Nothing
        ' below, so the renderer uses its default settings.
        mimeType = "EXCELOPENXML"

        Try
            ' Like the PDF export, this renders the viewer's current report, so the same loaded
            ' layout can be exported in either format.
            bytes = ReportViewer.LocalReport.Render(mimeType, Nothing, encoding, fileNameExtension, streamids, streams, warnings)
            Using myFileStream As New System.IO.FileStream(path, IO.FileMode.Create)
                myFileStream.Write(bytes, 0, bytes.Length)
                myFileStream.Close()
            End Using

            ' The same open check and shared error key as the PDF export, shown in a message box
            ' by the Catch below.
            If CYDAFEN.Controls.FileAccess.TryOpenFile(path) = False Then
                Throw New System.Exception(RM.GetString("Error5_ReportWriteFail"))
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region

#Region "Report Calls"
    '================================================================================ 
    Public Function GetRDLCString() As String
        '================================================================================ 
        Dim RDLC As String = ""

        ' Starts as False, so every case except the two 2026 overheating layouts gets the prefix
        ' and the extension added.
        Dim embed As Boolean

        ' The layout name comes from TypeField, so SetReportType must run first. A type with no
        ' Case leaves RDLC empty and still gets wrapped below, giving
        ' "CYDAFEN.ReportGenerator..rdlc".
        Select Case TypeField

            Case reportEnums.ReportType.EPCAnnualCO2Emissions : RDLC = "rptEPCAnnualCO2Emissions"
            Case reportEnums.ReportType.EPCAnnualConsumption : RDLC = "rptEPCAnnualConsumption"
            Case reportEnums.ReportType.EPCAnnualConsumptionComparison : RDLC = "rptEPCAnnualConsumptionComparison"
            Case reportEnums.ReportType.EPCFuelConsumption : RDLC = "rptEPCFuelConsumption"
            Case reportEnums.ReportType.EPCHourlyConsumption : RDLC = "rptEPCHourlyConsumption"
            Case reportEnums.ReportType.EPCHourlyEnergy : RDLC = "rptEPCHourlyEnergy"
            Case reportEnums.ReportType.EPCMonthlyEnergy : RDLC = "rptEPCMonthlyEnergy"
            Case reportEnums.ReportType.EPCPeakConsumption : RDLC = "rptEPCPeakConsumption"
            Case reportEnums.ReportType.EPCWeeklyConsumption : RDLC = "rptEPCWeeklyConsumption"
            Case reportEnums.ReportType.EPCWeeklyEnergy : RDLC = "rptEPCWeeklyEnergy"
            Case reportEnums.ReportType.EPCAnnualRenewables : RDLC = "rptEPCAnnualRenewables"

            Case reportEnums.ReportType.NPOAnnualEnergyConsumption : RDLC = "rptNPOAnnualEnergyConsumption"
            Case reportEnums.ReportType.NPOEnvelopeCompliance : RDLC = "rptNPOEnvelopeCompliance"
            Case reportEnums.ReportType.NPOLightingCompliance : RDLC = "rptNPOLightingCompliance"
            Case reportEnums.ReportType.NPOMonthlyEnergyConsumption : RDLC = "rptNPOMonthlyEnergyConsumption"

            Case reportEnums.ReportType.PeakZoneLoads : RDLC = "rptPeakZoneLoads"
            Case reportEnums.ReportType.PeakLoads : RDLC = "rptPeakLoads"
            Case reportEnums.ReportType.PeakLoadsComparison : RDLC = "rptPeakLoadsComp"
            Case reportEnums.ReportType.Frequency : RDLC = "rptFrequency"
            Case reportEnums.ReportType.FrequencyLscp : RDLC = "rptFrequencyLscp"
            Case reportEnums.ReportType.FrequencyExcel : RDLC = "rptFrequencyExcel"

            Case reportEnums.ReportType.TPDWaterSide : RDLC = "rptTPDSystem"
            Case reportEnums.ReportType.TPDAirSide : RDLC = "rptTPDAllSystems"
            Case reportEnums.ReportType.TPDResults : RDLC = "rptTPDResults"
            Case reportEnums.ReportType.TPDResultsLscp : RDLC = "rptTPDResultsLscp"
            Case reportEnums.ReportType.TPDGeneric : RDLC = "rptTPDGeneric"
            Case reportEnums.ReportType.EPCSystemSummary : RDLC = "rptEPCInputSummary"


            Case reportEnums.ReportType.EPCAuxCalc : RDLC = "rptEPCAuxCalc"
            Case reportEnums.ReportType.EPCAnnualUse : RDLC = "rptEPCAnnualUse"
            Case reportEnums.ReportType.EPCMonthlyUse : RDLC = "rptEPCMonthlyUse"

            Case reportEnums.ReportType.EPCCaseReport : RDLC = "rptEPCCaseReport"

            Case reportEnums.ReportType.TPDMonthly : RDLC = "rptTPDMonthly"
            Case reportEnums.ReportType.TPDWeekly : RDLC = "rptTPDWeekly"
            Case reportEnums.ReportType.TPDWeeklyFuel : RDLC = "rptTPDWeeklyFuel"

                ' UKBR
            Case reportEnums.ReportType.UKBRInputSummary : RDLC = "rptInputData"
            Case reportEnums.ReportType.UKBRSystemSummary : RDLC = "rptSystemData"
            Case reportEnums.ReportType.UKBRSolarCheck : RDLC = "rptSolarGain"
            Case reportEnums.ReportType.UKBRZonesSystems : RDLC = "rptZoneAssignment"

            ' These three comparison types all share one layout.
            Case reportEnums.ReportType.TPDComparisonConsumption,
                reportEnums.ReportType.TPDComparisonDemand,
                reportEnums.ReportType.TPDComparisonCarbon : RDLC = "rptTPDComparison"

            Case reportEnums.ReportType.NPOComparisonConsumption,
                reportEnums.ReportType.NPOComparisonDemand,
                reportEnums.ReportType.NPOComparisonCarbon,
                reportEnums.ReportType.NPOComparisonConsumptionPerArea,
                 reportEnums.ReportType.NPOComparisonCarbonPerArea : RDLC = "rptNPOComparison"

            Case reportEnums.ReportType.NPOComparisonConsumptionUSUnits : RDLC = "rptNPOComparisonUSUnits"
            Case reportEnums.ReportType.BB101 : RDLC = "rptBB101"
            Case reportEnums.ReportType.DFES : RDLC = "rptDFES"
            Case reportEnums.ReportType.DFESDayByDay : RDLC = "rptDFESPerZone"
            Case reportEnums.ReportType.TPDSizing : RDLC = "rptTPDSizing"
            Case reportEnums.ReportType.DirectShading : RDLC = "rptDirectShading"
            Case reportEnums.ReportType.DaylightFactorRanges : RDLC = "rptDaylightFactorRanges"
            Case reportEnums.ReportType.NPOComparisonCost,
                reportEnums.ReportType.NPOComparisonCostPerArea : RDLC = "rptNPOCostComparison"

            Case reportEnums.ReportType.AnnualLoads : RDLC = "rptAnnualLoads"
            Case reportEnums.ReportType.AnnualLoadsLscp : RDLC = "rptAnnualLoadsLscp"
            Case reportEnums.ReportType.AnnualLoadsComparison : RDLC = "rptAnnualLoadsComp"

            Case reportEnums.ReportType.RunComparison : RDLC = "rptRunComparison"

            Case reportEnums.ReportType.CIBSEOverheating : RDLC = "rptCIBSEoh"
            Case reportEnums.ReportType.NPOXls : RDLC = "rptNPOxls"
            Case reportEnums.ReportType.NPOUnmetHours : RDLC = "rptNPOUnmetHours"

            Case reportEnums.ReportType.EPCAnnualTabularComparison : RDLC = "rptEPCAnnualTabularComparison"
            ' The layout name is read from objCBDMReportCode when this runs, and it still gets the
            ' prefix and extension below, so that value must be the plain layout name.
            Case reportEnums.ReportType.ClimateBasedDaylightModelling : RDLC = objCBDMReportCode.CurrentRDLC
            Case reportEnums.ReportType.PercentileLoads : RDLC = "rptPercentileLoads"

            Case reportEnums.ReportType.BB101_2016 : RDLC = "rptBB1012016"
            Case reportEnums.ReportType.DaylightReport : RDLC = "rptDaylightReport"
            Case reportEnums.ReportType.WindowGroupReport : RDLC = "rptWindowGroupReport"
            Case reportEnums.ReportType.DomesticOverheating_2017 : RDLC = "rptDomOverheat"
            Case reportEnums.ReportType.DomesticOverheating_2026
                ' A full embedded resource name under a TSDReports path that differs from the
                ' prefix added below, so the wrapping is skipped for it.
                RDLC = "CYDAFEN.ReportGenerator.Data.Reports.RDLCs.TSDReports.rptTM59_2026.rdlc"
                embed = True
            Case reportEnums.ReportType.DomesticOverheatingDayByDay_2017 : RDLC = "rptDomOverheatPerZone"
            Case reportEnums.ReportType.DomesticOverheatingDayByDay_2026
                RDLC = "CYDAFEN.ReportGenerator.Data.Reports.RDLCs.TSDReports.rptTM59DayByDay_2026.rdlc"
                embed = True
            Case reportEnums.ReportType.BB1012016DayByDay : RDLC = "rptBB1012016PerZone"
            Case reportEnums.ReportType.EPCAuxCalc2021 : RDLC = "rptEPCAuxCalc2021"
            Case reportEnums.ReportType.EPCComparisonReport : RDLC = "rptComparisonReport"
            Case reportEnums.ReportType.TPDFrequency : RDLC = "rptTPDFrequency"
            Case reportEnums.ReportType.TPDPeakLoads : RDLC = "rptTPDZoneSizing"
            Case reportEnums.ReportType.TSDZoneLoadBreakdown : RDLC = "rptLoadBreakdown"
        End Select
        ' Only the two 2026 overheating layouts set embed; they already hold a full resource name,
        ' so they skip the prefix. Every other name gets wrapped, e.g. EPCAnnualConsumption
        ' becomes "CYDAFEN.ReportGenerator.rptEPCAnnualConsumption.rdlc".
        If embed = False Then
            RDLC = "CYDAFEN.ReportGenerator." + RDLC + ".rdlc"
        End If
        Return RDLC
    End Function

#End Region

    ''' <summary>
    ''' An untyped array shared across the module; nothing in this module fills it or reads it.
    ''' </summary>
    Public TPDComponents() As Object
End Module
