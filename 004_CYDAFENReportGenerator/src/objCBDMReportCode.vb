' Builds the data sources and parameters for a CBDM report from the shared settings' results list,
' choosing a LEED or a normal layout by the type of the first result. CreateCBDMReport stores the
' worker, runs CommonReportSetup and then one layout builder. CommonReportSetup copies the label
' fields from settings, clears earlier data sources and parameters, and waits for the TBD export
' when images are wanted. Each builder then adds data items, sets the parameters of its RDLC,
' closes the T3D document when running standalone and deletes the exported TBD. The same file
' holds a LEED area summary that scores points, a snapshot of a TAS3D zone, and a normal
' calculation read from a TAS3D CBDM calculation.
Imports CYDAFEN.ReportGenerator.Data

Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Threading


'Generates an input object for our report and then kicks it off passing the input object as a parameter

Partial Public Class objCBDMReportCode

    ''' <summary>
    ''' Read once when the class is first used, so every report built in the same process shares
    ''' this settings instance.
    ''' </summary>
    Private Shared settings As objCBDMSettings = objCBDMSettings.GetSettings()

    ''' <summary>
    ''' Always returns True; a failure shows up as an exception from setup or from the builders,
    ''' such as a failed export or a missing TBD document.
    ''' </summary>
    Public Shared Function CreateCBDMReport(bWorker As BackgroundWorker) As Object


        backgroundWorkerField = bWorker

        ' Setup must run first, because it clears data sources and parameters that the builders
        ' then fill.
        CommonReportSetup()

        ' The type of the first result decides the layout for the whole list, so an empty list
        ' makes First throw.
        If objCBDMSettings.GetSettings().resultsList.First.GetType Is GetType(objNormalCBDMCalc) Then
            CreateNormalCBDMReport()
        Else
            CreateLEEDCBDMReport()
        End If


        Return True
    End Function

    Private Shared Sub CreateLEEDCBDMReport()
        ' leed CBDM report logic goes here
        reportGlobals.AddDataSource("CYDAFEN_ReportGenerator_objLEEDCBDMResult")
        reportGlobals.AddDataSource("CYDAFEN_ReportGenerator_objrptLEEDZoneSurfaceProperties")
        reportGlobals.AddDataSource("CYDAFEN_ReportGenerator_objLeedSummaryResult")
        ' The first result supplies the weather label, e.g. a direct/diffuse pair of 0.8 and 0.6
        ' gives "name (0.8/0.6)".
        Dim LeedCalc As objLEEDCBDMCalc = objCBDMSettings.GetSettings().resultsList.First
        WeatherFileName_Field = String.Format("{0} ({1}/{2})", LeedCalc.WeatherYearName, LeedCalc.MapDirectEff, LeedCalc.MapDiffuseEff)
        ' If any result uses a different weather year name, the label becomes "Various" instead.
        Dim differentFiles = objCBDMSettings.GetSettings().resultsList.Where(Function(x) x.WeatherYearName <> LeedCalc.WeatherYearName).Count
        If differentFiles > 0 Then
            WeatherFileName_Field = "Various"
        End If

        Dim summary As New objLeedSummaryResult

        ' Reuses LeedCalc as the loop variable, so after the loop it holds the last result rather
        ' than the first.
        For Each LeedCalc In objCBDMSettings.GetSettings().resultsList
            For Each zone In LeedCalc.Zones
                ' Item indexes 1, 2 and 3 follow the order of the three AddDataSource calls above,
                ' and the summary totals the same zones that are listed.
                reportGlobals.AddDataSourceItem(1, zone)
                summary.AddZone(zone)
            Next

            ' Checked for each calculation, after its zones have already been added to the data
            ' source and the summary.
            If objCBDMSettings.GetSettings().tbdGen.tbddoc Is Nothing Then
                Throw New Exception("Couldn't open exported TBD")
            End If

            For Each zone In LeedCalc.Zones
                ' A GeometryChangedException is swallowed, so that zone skips its surface
                ' extraction but still gets its images and the loop goes on.
                Try
                    zone.extractZoneSurfaceProperties(objCBDMSettings.GetSettings().tbdGen.tbddoc)
                Catch ex As GeometryChangedException

                End Try

                ' Images are only generated when the option differs from its default value, the
                ' same condition under which setup waited for the TBD export.
                If settings.AutomaticImageOption <> Nothing Then
                    zone.generateImages(settings.tbdGen.tbddoc)
                End If
            Next

            For Each ZoneSurfaceProperty In LeedCalc.getReportObjects()

                ' Pairs each surface record with its zone by GUID; First throws if no zone in this
                ' calculation has that GUID.
                Dim objrptLEEDZoneSurfaceProperties As New objrptLEEDZoneSurfaceProperties(ZoneSurfaceProperty, LeedCalc.Zones.Where(Function(x) x.zoneGuid = ZoneSurfaceProperty.zoneGUID).First)
                reportGlobals.AddDataSourceItem(2, objrptLEEDZoneSurfaceProperties)
            Next

        Next

        ' Added once, after all calculations, so the summary covers every zone of every result.
        reportGlobals.AddDataSourceItem(3, summary)

        setParameters(True)

        ' The T3D document is only closed and released when running standalone; the exported TBD
        ' is deleted in either case.
        If settings.IsRunningStandalone Then

            Dim t3dDocument = objCBDMSettings.GetSettings().t3dDoc
            t3dDocument.Close()
            If t3dDocument IsNot Nothing Then
                ClearCOMObject(t3dDocument)
            End If
        End If
        objCBDMSettings.GetSettings().tbdGen.DeleteTBD()
    End Sub

    ''' <summary>
    ''' One data item per zone result and one per zone surface property record, with the zone
    ''' images when an automatic image option is set; the same steps as the LEED layout.
    ''' </summary>
    Private Shared Sub CreateNormalCBDMReport()
        reportGlobals.AddDataSource("CYDAFEN_ReportGenerator_objNormalCBDMResult")
        reportGlobals.AddDataSource("CYDAFEN_ReportGenerator_objrptNormalZoneSurfaceProperties")

        For Each calc As objNormalCBDMCalc In objCBDMSettings.GetSettings().resultsList
            ' Zones rebuilds its dictionary on every access, so it is read once here and reused
            ' for the GUID lookups below.
            Dim zones = calc.Zones
            For Each zone In zones.Values
                reportGlobals.AddDataSourceItem(1, zone)
                Try
                    zone.extractZoneSurfaceProperties(settings.tbdGen.tbddoc)
                Catch ex As GeometryChangedException
                End Try
                If settings.AutomaticImageOption <> Nothing Then
                    zone.generateImages(settings.tbdGen.tbddoc)
                End If
            Next

            For Each surfaceProperty In calc.getReportObjects()
                ' The dictionary indexer throws KeyNotFoundException if a surface record names a
                ' zone GUID that has no result.
                reportGlobals.AddDataSourceItem(2, New objrptNormalZoneSurfaceProperties(surfaceProperty.zoneGUID, surfaceProperty, zones(surfaceProperty.zoneGUID)))
            Next
        Next

        setParameters(False)

        If settings.IsRunningStandalone Then
            Dim t3dDocument = objCBDMSettings.GetSettings().t3dDoc
            t3dDocument.Close()
            ClearCOMObject(t3dDocument)
        End If
        objCBDMSettings.GetSettings().tbdGen.DeleteTBD()
    End Sub

    Private Shared Sub CommonReportSetup()
        objTasConv.Invalidate()
        ' Runs before the fields below are refreshed and before ClearParameters, so its lasting
        ' effect is setting the rptCBDM resource until setParameters picks the final layout.
        setParametersNormalCBDM()
        T3DNameLabel_Field = settings.T3DNameLabel_Field
        T3DFileName = settings.T3DFileName_Field
        DateCreatedLabel_Field = settings.DateCreatedLabel_Field
        DateCreated_Field = settings.DateCreated_Field
        WeatherFileNameLabel_Field = settings.WeatherFileNameLabel_Field
        WeatherFileName_Field = settings.WeatherFileName_Field
        ProjectDetailsTitle_Field = settings.ProjectDetailsTitle_Field
        FilePath_Field = settings.FilePath_Field
        ReportName_Field = settings.ReportName_Field
        timeFraction_Field = settings.TimeFraction

        reportGlobals.ClearDataSources()
        reportGlobals.ClearParameters()
        reportGlobals.TypeField = reportEnums.ReportType.ClimateBasedDaylightModelling

        ' Polls once a second with no upper limit, so the caller blocks until the TBD export
        ' either finishes or reports an error.
        If (settings.AutomaticImageOption <> Nothing) Then
            Do Until settings.tbdGen.isGenerated OrElse settings.tbdGen.isErrored
                Thread.Sleep(1000)
            Loop
            If settings.tbdGen.isErrored Then Throw New Exception("Failed to export t3d.")
        End If

    End Sub

    Private Shared Sub setParameters(isLEED As Boolean)
        If isLEED Then
            setParametersLEED()
        Else
            setParametersNormalCBDM()
        End If

        ' Runs after either parameter set, but it only looks at report parameters whose names
        ' start with "CBDM_".
        sanityCheckParameters()
    End Sub

    Private Shared Sub setParametersNormalCBDM()
        CurrentRDLC = "rptCBDM"
        ' The resource name is built from CurrentRDLC, e.g. "rptCBDM" gives
        ' "CYDAFEN.ReportGenerator.rptCBDM.rdlc".
        reportGlobals.ReportViewer.LocalReport.ReportEmbeddedResource = "CYDAFEN.ReportGenerator." & CurrentRDLC & ".rdlc"

        reportGlobals.AddParameter("CBDM_T3DFileName", T3DFileName)
        reportGlobals.AddParameter("CBDM_DateCreatedValue", DateCreated_Field)
        reportGlobals.AddParameter("CBDM_Weather_File", WeatherFileName_Field)
        reportGlobals.AddParameter("CBDM_FilePath", FilePath_Field)
        reportGlobals.AddParameter("CBDM_DistanceUnit", objTasConv.DistanceUnit.GetUnitString)
        reportGlobals.AddParameter("CBDM_Area_Unit", objTasConv.AreaUnit.GetUnitString)
        reportGlobals.AddParameter("DA_TimeFraction", timeFraction_Field)
    End Sub

    Private Shared Sub setParametersLEED()
        CurrentRDLC = "rptLEEDCBDM"
        reportGlobals.ReportViewer.LocalReport.ReportEmbeddedResource = "CYDAFEN.ReportGenerator." & CurrentRDLC & ".rdlc"

        reportGlobals.AddParameter("t3dFilePath", FilePath_Field)
        reportGlobals.AddParameter("CurrentDateTime", DateCreated_Field)
        reportGlobals.AddParameter("WeatherFileName", WeatherFileName_Field)
        reportGlobals.AddParameter("LengthUnit", objTasConv.DistanceUnit.GetUnitString)
        reportGlobals.AddParameter("AreaUnit", objTasConv.AreaUnit.GetUnitString)


    End Sub

    ''' <summary>
    ''' For each "CBDM_" parameter of the loaded layout, a resource string of the same name is used
    ''' as its value when one exists. A non-nullable parameter with no such string gets an empty
    ''' value and is named in one message box.
    ''' </summary>
    Private Shared Sub sanityCheckParameters()
        Dim params = reportGlobals.ReportViewer.LocalReport.GetParameters
        Dim missingParams As New List(Of String)
        For Each p In params
            If p.Name.StartsWith("CBDM_") Then
                Dim v = ""
                v = My.Resources.ResourceManager.GetString(p.Name)
                If v IsNot Nothing Then
                    reportGlobals.AddParameter(p.Name, v)
                ElseIf v Is Nothing And p.Nullable = False Then
                    reportGlobals.AddParameter(p.Name, "")
                    missingParams.Add(p.Name)
                End If

            End If
        Next

        If missingParams.Count > 0 Then
            Dim val = "The following report parameters have not been set..."
            For Each m In missingParams
                val = val & vbCrLf & m
            Next
            MsgBox(val)
        End If

    End Sub

    Private Shared backgroundWorkerField As BackgroundWorker


    Public Enum testModeCBDM
        off = 0
        on_test_panel = 1
        on_test_report_layout = 2
    End Enum


    Public Shared testMode As testModeCBDM = testModeCBDM.off


    Private Shared timeFraction_Field As Double
    Private Shared ReportName_Field As String = ""
    Private Shared T3DNameLabel_Field As String = ""
    Private Shared T3DFileName As String = ""
    Private Shared DateCreatedLabel_Field As String = ""
    Private Shared DateCreated_Field As String = ""
    Private Shared WeatherFileNameLabel_Field As String = ""
    Private Shared WeatherFileName_Field As String = ""
    Private Shared ProjectDetailsTitle_Field As String = ""
    Private Shared FilePath_Field As String = ""
    Public Shared CurrentRDLC As String


End Class


''' <summary>
''' Totals zone areas in SI units and turns the compliant share into points.
''' </summary>
Public Class objLeedSummaryResult
    Property TotalAreaSI As Double
    Property CompliantAreaSI As Double
    ''' <summary>
    ''' At least 90 percent gives 2 points and at least 75 gives 1, e.g. 160 of 200 m² is 80 percent
    ''' and scores 1. With no area added the percentage is NaN, so the score is 0.
    ''' </summary>
    ReadOnly Property Points As Integer
        Get
            If CompliantAreaPercent >= 90 Then
                Return 2
            ElseIf CompliantAreaPercent >= 75 Then
                Return 1
            Else
                Return 0
            End If
        End Get
    End Property

    ReadOnly Property CompliantAreaPercent As Double
        Get
            Return CompliantAreaSI / TotalAreaSI * 100
        End Get
    End Property

    ''' <summary>
    ''' Only accumulates, so adding the same zone twice counts its area twice.
    ''' </summary>
    Sub AddZone(result As objLEEDCBDMResult)
        TotalAreaSI += result.AreaSI
        CompliantAreaSI += result.CompliantAreaSI

    End Sub

    ''' <summary>
    ''' Sets the SI value on the shared area converter and reads its display value back through
    ''' Single, so calling it changes the converter's state.
    ''' </summary>
    ReadOnly Property TotalArea As Double
        Get
            objTasConv.AreaUnit.SetSIVal(TotalAreaSI)
            Return CSng(objTasConv.AreaUnit.GetDisplayVal)
        End Get
    End Property

    ReadOnly Property CompliantArea As Double
        Get
            objTasConv.AreaUnit.SetSIVal(CompliantAreaSI)
            Return CSng(objTasConv.AreaUnit.GetDisplayVal)
        End Get
    End Property


End Class


''' <summary>
''' Copies names, GUID and floor area when constructed and keeps the live zone in ZoneObj.
''' </summary>
Public Class T3DZoneInfo
    Public ReadOnly Property ZoneName As String
    Public ReadOnly Property ZoneSet As String
    Public ReadOnly Property GUID As String
    Public ReadOnly Property FloorArea As Single

    Public ReadOnly Property ZoneObj As TAS3D.Zone

    Public Sub New(z As TAS3D.Zone)
        ZoneName = z.name
        ZoneSet = z.zoneSet.name
        _GUID = z.GUID
        FloorArea = z.floorArea
        ZoneObj = z
    End Sub

End Class

<ComClass()>
Public Class objNormalCBDMCalc
    Inherits objCBDMCalc
    Private _gridSize As Single
    Private _areaMargin As Single
    Private _planeHeight As Single

    ReadOnly Property gridSize As Single
        Get
            Return _gridSize
        End Get
    End Property

    ReadOnly Property areaMargin As Single
        Get
            Return _areaMargin
        End Get
    End Property

    ReadOnly Property planeHeight As Single
        Get
            Return _planeHeight
        End Get
    End Property

    Public ReadOnly calcAccuracy As TAS3D.DaylightAccuracyType = TAS3D.DaylightAccuracyType.dlaMeshCentres

    Public Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' Copies the calculation's settings, then makes a result for each building zone that has a
    ''' CBDM result in this calculation.
    ''' </summary>
    Public Sub New(calcObj As TAS3D.WrCBDM_Calc, parentDoc As TAS3D.T3DDocument)
        MyBase.New(parentDoc)

        calcNameField = calcObj.name
        calcDescriptionField = calcObj.description
        Me.WeatherYearName = calcObj.weatherFileName
        Me.acceptableLuxLevel = calcObj.acceptableLuxLevel
        Me.targetLuxLevel = calcObj.targetLuxLevel
        Me.excessiveLuxLevel = calcObj.excessiveLuxLevel
        _gridSize = calcObj.gridSize
        _areaMargin = calcObj.areaMargin
        _planeHeight = calcObj.workingPlaneHeight
        calcAccuracy = calcObj.accuracy

        ' Zones are fetched from index 1 until GetZone returns Nothing, with 100000 as the upper
        ' bound.
        For index = 1 To 100000
            Dim cZone As TAS3D.Zone = parentDoc.Building.GetZone(index)
            If cZone Is Nothing Then
                Exit For
            End If
            Dim result = calcObj.GetCBDMResult(cZone.GUID)
            If result IsNot Nothing Then
                Dim rez As New objNormalCBDMResult(Me, result, cZone, parentDoc)
                Me.results.Add(rez)

            End If
        Next
    End Sub

    Property acceptableLuxLevel As Integer
    Property targetLuxLevel As Integer
    Property excessiveLuxLevel As Integer

    ''' <summary>
    ''' Built anew on each read, keyed by zone GUID; when several results share a GUID the first one
    ''' is kept.
    ''' </summary>
    ReadOnly Property Zones As Dictionary(Of Guid, objNormalCBDMResult)
        Get
            Dim dict As New Dictionary(Of Guid, objNormalCBDMResult)

            For Each obj In Me.results
                Dim result = CType(obj, objNormalCBDMResult)
                If dict.ContainsKey(result.zoneGuid) Then
                Else
                    dict.Add(result.zoneGuid, result)
                End If
            Next
            Return dict
        End Get
    End Property


    ''' <summary>
    ''' Random levels fall in 100–400, 200–700 and 2000–7000 lux, and the weather name is picked at
    ''' random from a fixed list.
    ''' </summary>
    Public Sub generateFakeData()
        Me.acceptableLuxLevel = Math.Round(CSng(Rnd()) * 300 + 100, 0)
        Me.targetLuxLevel = Math.Round(CSng(Rnd()) * 500 + 200, 0)
        Me.excessiveLuxLevel = Math.Round(CSng(Rnd()) * 5000 + 2000, 0)
        _areaMargin = 0.5
        _planeHeight = 0.75
        _gridSize = 0.25


        Dim strs As New List(Of String)
        strs.Add("Manchester TRY")
        strs.Add("London TRY")
        strs.Add("HELLO THERE DSY")
        strs.Add("Prometheus excessively long weather name TRY")
        strs.Add("Leeds DSY")

        Dim rand As New Random
        WeatherYearName = strs.Item(rand.Next(strs.Count))
    End Sub
End Class
