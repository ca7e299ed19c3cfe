' Builds a per-zone daylight compliance result from calculations run for hour 9 and hour 15. A
' grid point is compliant when the illuminance averaged for both hours is at least 300 and below
' the parent's ExcessiveIlluminance. The compliant area is the share of compliant points times the
' zone floor area. Grid settings, weather and accuracy come from the first calculation of the
' parent objLEEDCBDMCalc, and SI values go through objTasConv for display. generateImages maps TBD
' zones to GUIDs in a lookup shared by all results, then draws the compliant points onto the
' shared zone plan as an image.
Imports System.Drawing

Public Class objLEEDCBDMResult
    Inherits objCBDMResult
    Private _CompliantAreaSI As Single
    Private _CompliantPoints(,) As Double
    Private _SortIndex As Integer = 0
    ''' <summary>
    ''' Shared by all instances and increased once per construction; the shown code never resets it,
    ''' so SortIndex gives creation order across the whole run.
    ''' </summary>
    Shared Private Property InstanceCount = 0

#Region "Public Properties"
    Public Overrides ReadOnly Property gridSizeSI As Single
        Get
            Return FirstCalcObj.GridSize
        End Get
    End Property

    ''' <summary>
    ''' Loads the SI value into the shared converter and reads the display value back, so the two
    ''' calls must stay in this order with nothing between them.
    ''' </summary>
    Public Overrides ReadOnly Property planeHeight As Single
        Get
            'WorkingPlaneHeight
            objTasConv.DistanceUnit.SetSIVal(planeHeightSI)
            Return objTasConv.DistanceUnit.GetDisplayVal
        End Get
    End Property

    Public Overrides ReadOnly Property planeHeightSI As Single
        Get
            Return FirstCalcObj.WorkingPlaneHeight
        End Get
    End Property

    Public Overrides ReadOnly Property weatherName As String
        Get
            Return myParentField.WeatherYearName
        End Get
    End Property

    Public ReadOnly Property ExcessiveIlluminanceLevel As Integer
        Get
            ' DirectCast throws InvalidCastException if the parent is not an objLEEDCBDMCalc.
            Return DirectCast(myParentField, objLEEDCBDMCalc).ExcessiveIlluminance
        End Get
    End Property

    Public Overrides ReadOnly Property calcAccuracy As String
        Get
            ' Accuracy values not listed here fall back to the enum member name.
            Select Case FirstCalcObj.CalculationAccuracy
                Case TAS3D.DaylightAccuracyType.DD_ACCURATE
                    Return "Detailed"
                Case TAS3D.DaylightAccuracyType.DD_DAYLIGHT_FACTORS
                    Return "DaylightFactors"
                Case TAS3D.DaylightAccuracyType.DD_NO_BOUNCE
                    Return "No bounce"
                Case TAS3D.DaylightAccuracyType.DD_ONE_BOUNCE
                    Return "One bounce"
                Case TAS3D.DaylightAccuracyType.DD_PREVIEW
                    Return "Preview"
                Case Else
                    Return FirstCalcObj.CalculationAccuracy.ToString
            End Select
        End Get
    End Property
#End Region

#Region "Hidden Properties"
    Public Overrides ReadOnly Property areaMarginSI As Single
        Get
            Return FirstCalcObj.AreaMargin
        End Get
    End Property

    Public Overrides ReadOnly Property Area As Single
        Get
            objTasConv.AreaUnit.SetSIVal(AreaSI)
            Return objTasConv.AreaUnit.GetDisplayVal
        End Get
    End Property

    Public ReadOnly Property CompliantArea As Single
        Get
            objTasConv.AreaUnit.SetSIVal(CompliantAreaSI)
            Return objTasConv.AreaUnit.GetDisplayVal
        End Get
    End Property

    Public ReadOnly Property CompliantAreaSI As Single
        Get
            Return _CompliantAreaSI
        End Get
    End Property

    Public ReadOnly Property CompliantPoints As Double(,)
        Get
            Return _CompliantPoints
        End Get
    End Property

    Private ReadOnly Property FirstCalcObj As DLCalculation
        Get
            ' First() throws if the parent has no calculations, and every property built on this
            ' throws with it.
            Return CType(myParentField, objLEEDCBDMCalc).Calculations.First()
        End Get
    End Property

    Public ReadOnly Property SortIndex As Integer
        Get
            Return _SortIndex
        End Get
    End Property
#End Region

    Public Sub New(zone As TAS3D.Zone, guid As Guid, calcObject As objLEEDCBDMCalc)
        MyBase.New(calcObject)
        MyBase.zoneName = zone.name
        MyBase.ZoneSet = zone.zoneSet.name
        MyBase.AreaSI = zone.floorArea
        MyBase.setGuid(guid)
        Me.zoneField = zone
        Dim nhours As Integer

        ' The counter is increased before it is read, so the first instance gets SortIndex 1.
        InstanceCount += 1
        _SortIndex = InstanceCount

        ' initialize our 2d arrays
        Dim tmp9 = calcObject.Calculations.First.Results.Where(Function(x) x.Key.ZoneName = zoneName).First().Value
        ' nhours is the last row index, not a count: a result with 50 grid rows gives 49. Each row
        ' holds coordinates in columns 0 to 2 and illuminance in column 3. First() throws if the
        ' zone has no result.
        nhours = tmp9.GetUpperBound(0)

        ' VB array bounds are inclusive, so each array has nhours + 1 rows and 4 columns.
        Dim lightResult9Hr(nhours, 3) As Double
        Dim lightResult15Hr(nhours, 3) As Double

        ' Get the average value between both results 
        ' (calculation 1 = 9am, calculation 2 = 3pm ,
        ' thus there should be 2 results in this
        ' calculation.

        For Each calc In calcObject.Calculations
            ' Rows are read up to the first calculation's bound, so every calculation must have at
            ' least that many rows for this zone.
            Dim tmp = calc.Results.Where(Function(x) x.Key.ZoneName = zoneName).First().Value
            For i = 0 To nhours
                ' The calculation's hour chooses which array collects column 3; any hour other
                ' than 9 or 15 throws NotImplementedException.
                If calc.Hour = 9 Then
                    lightResult9Hr(i, 3) += tmp(i, 3)
                ElseIf calc.Hour = 15 Then
                    lightResult15Hr(i, 3) += tmp(i, 3)
                Else
                    Throw New NotImplementedException
                End If

                ' The coordinates are copied from every calculation in turn, so the last
                ' calculation's coordinates remain. Only the 9-hour array keeps them, and it is
                ' the coordinate source below.
                lightResult9Hr(i, 0) = tmp(i, 0)
                lightResult9Hr(i, 1) = tmp(i, 1)
                lightResult9Hr(i, 2) = tmp(i, 2)
            Next
        Next

        'Should be one or the other???
        For i = 0 To nhours
            ' Each sum is halved. With one calculation per hour, 700 at hour 9 becomes 350 before
            ' the test below.
            lightResult9Hr(i, 3) /= 2
            lightResult15Hr(i, 3) /= 2
        Next

        Dim iCountCompliant As Long = 0

        'Determine what's going on
        ReDim _CompliantPoints(nhours, 3)

        For i = 0 To nhours
            ' The 300 lower limit includes its value and the excessive limit excludes it. With
            ' ExcessiveIlluminance 3000, values of 350 and 2999 pass, while 350 and 3000 fail.
            If (lightResult9Hr(i, 3) >= 300) AndAlso (lightResult9Hr(i, 3) < calcObject.ExcessiveIlluminance) AndAlso (lightResult15Hr(i, 3) >= 300) AndAlso (lightResult15Hr(i, 3) < calcObject.ExcessiveIlluminance) Then
                'This point is compliant
                Me.CompliantPoints(i, 3) = 1
                iCountCompliant += 1
            Else
                'This point is non compliant
                Me.CompliantPoints(i, 3) = 0
            End If

            'Generate a correct zone file for the compliant points so the dll gives the shape corresponding to the points
            Me.CompliantPoints(i, 0) = lightResult9Hr(i, 0)
            Me.CompliantPoints(i, 1) = lightResult9Hr(i, 1)
            Me.CompliantPoints(i, 2) = lightResult9Hr(i, 2)
        Next

        ' VB "/" gives a Double, so nothing is cut off before scaling. For example, 40 compliant
        ' of 50 points on a 100 m² floor gives 0.8 × 100 = 80.
        _CompliantAreaSI = CSng((iCountCompliant / (nhours + 1)) * AreaSI)
    End Sub

    Public Sub generateImages(tdoc As TBD.TBDDocument)
        ' Comparing an enum with Nothing tests for its zero value, so an option whose value is 0
        ' also skips image output.
        If objCBDMSettings.GetSettings.AutomaticImageOption = Nothing Then Exit Sub

        ' Reading a name from the shared lookup checks that its TBD zone objects still respond. A
        ' COMException clears the lookup so the next block rebuilds it from tdoc.
        If (objCBDMResult.zoneGuidIndexLookup IsNot Nothing) AndAlso (objCBDMResult.zoneGuidIndexLookup.Count > 0) Then
            Try
                Dim tmp = objCBDMResult.zoneGuidIndexLookup.Values(0).name
            Catch ex As System.Runtime.InteropServices.COMException
                ' TDB has been regenerated
                objCBDMResult.zoneGuidIndexLookup = Nothing
            End Try
        End If

        If objCBDMResult.zoneGuidIndexLookup Is Nothing Then
            ' define new lookup from guid to TBD zone
            objCBDMResult.zoneGuidIndexLookup = New Dictionary(Of Guid, TBD.zone)
            ' defining this as a sub routine breaks the For Each as we can't get the Item with a GUID
            Dim z As TBD.zone
            Dim n As Integer = 0
            ' Zones are read by index until GetZone returns Nothing. Dictionary.Add throws if two
            ' zones share a GUID.
            While tdoc.Building.GetZone(n) IsNot Nothing
                z = tdoc.Building.GetZone(n)
                objCBDMResult.zoneGuidIndexLookup.Add(New Guid(z.GUID), z)
                n += 1
            End While
        End If

        ' Create plan of current Zone
        objCBDMResult.zoneplan.Zone_data.ClearAll()
        Dim tbdzone As TBD.zone = Nothing
        ' If this zone's GUID is missing from the TBD lookup, only the 3D zone data is loaded into
        ' the plan.
        If objCBDMResult.zoneGuidIndexLookup.ContainsKey(zoneGuid) Then
            tbdzone = objCBDMResult.zoneGuidIndexLookup.Item(zoneGuid)
            objTasPlanHelper.ExtractZoneDataTBD(zoneplan, tbdzone)
        End If

        objTasPlanHelper.ExtractZoneData(zoneplan, Me.zoneField, docField, Nothing)

        ' Column 3 of the compliant points, holding 0 or 1, becomes the Compliant result layer.
        zoneplan.Zone_data.LightResults(Controls.TasDrawZones.ZoneResultDisplays.Compliant) = Controls.TasDrawZones.DataConversions.CoordinatesToArray(_CompliantPoints, 3) ' Results
        zoneplan.DisplayResults(objCBDMSettings.GetSettings.AutomaticImageOption)

        ' Set up a custom colour pallet
        Dim MyColours(,) As Integer = {{255, 224, 52, 36}, {255, 43, 204, 86}}       ' define colours to use (a(0) = Alpha, a(1) = Red, a(2) = Blue, a(3) = Green --03 = ARGB starting with zero ; but reversed for SetCustomColourMap)
        zoneplan.DisplaySettings.ColourBar.SetCustomColourMap(MyColours)
        ' Two squares match the two colours and the static range 0 to 1 set below, so
        ' non-compliant and compliant points each get one colour.
        zoneplan.DisplaySettings.ColourBar.ColourbarSquareCount = 2

        ' Set up the look of the output image
        zoneplan.DisplaySettings.FooterFont = New Font(System.Drawing.FontFamily.GenericSansSerif, 18, FontStyle.Regular, GraphicsUnit.Pixel)
        zoneplan.DisplaySettings.ColourBar.Font = New Font(System.Drawing.FontFamily.GenericSansSerif, 12, FontStyle.Regular, GraphicsUnit.Pixel)
        zoneplan.DisplaySettings.ShowFooter = True
        ' Display compliant area as max result ; minimum result floors to 0
        zoneplan.DisplaySettings.ColourBar.SetModeStatic(0, 1)
        ' rescale
        zoneplan.Update()
        Dim objbm As System.Drawing.Bitmap
        objbm = zoneplan.DrawToImageFile(1500, 1500)
        setZoneImage(objbm)
        objbm.Dispose()
    End Sub

End Class
