' Holds one zone's climate-based daylight results and exposes them to reports. objNormalCBDMResult
' takes a two-dimensional native result array whose columns hold per-row metrics. The constructor
' averages columns 3 to 6 into UDIa, UDIt, UDIe and UDIs and scores udiaMinOrPoints from UDIt,
' while DA is recounted from columns 4 and 5 on each read. All result getters round to
' resultPrecision, which is 0. generateImages fills a zone plan from a shared GUID-to-TBD-zone
' lookup and the 3D zone, then stores a square image; Invalidate drops that lookup.
' objrptNormalZoneSurfaceProperties wraps one zone's surface properties and reads the result
' figures through its parent result.
Imports System.Drawing
Imports CYDAFEN.Controls

Public Class objrptNormalZoneSurfaceProperties
    Inherits objrptZoneSurfaceProperties

    ''' <summary>
    ''' MyBase.New has to be the first statement, so the base constructor already has the parent
    ''' before the null check runs; CopyData is called only after the parent is stored.
    ''' </summary>
    Sub New(ByVal associatedZoneGuid As Guid, ByVal surfProps As objZoneSurfaceProperties, ByVal parent As objNormalCBDMResult)
        MyBase.New(associatedZoneGuid, surfProps, parent)

        If parent Is Nothing Then Throw New ArgumentNullException()
        parentCBDMResultField = parent

        CopyData(surfProps)

    End Sub

    ''' <summary>
    ''' Each result property reads the parent's already-rounded value and rounds it again with
    ''' resultPrecision; a second rounding can keep or lower the parent's precision but never
    ''' restore digits it dropped.
    ''' </summary>
    Public ReadOnly Property UDIe() As Single
        Get
            Return Math.Round(DirectCast(parentCBDMResultField, objNormalCBDMResult).UDIe, resultPrecision)
        End Get
    End Property

    Public ReadOnly Property UDIa() As Single
        Get
            Return Math.Round(DirectCast(parentCBDMResultField, objNormalCBDMResult).UDIa, resultPrecision)
        End Get
    End Property

    Public ReadOnly Property UDIt() As Single
        Get
            Return Math.Round(DirectCast(parentCBDMResultField, objNormalCBDMResult).UDIt, resultPrecision)
        End Get
    End Property

    Public ReadOnly Property UDIs() As Single
        Get
            Return Math.Round(DirectCast(parentCBDMResultField, objNormalCBDMResult).UDIs, resultPrecision)
        End Get
    End Property

    Public ReadOnly Property DA() As Single
        Get
            Return Math.Round(DirectCast(parentCBDMResultField, objNormalCBDMResult).DA, resultPrecision)
        End Get
    End Property

    Public ReadOnly Property udiaMinOrPoints() As Single
        Get
            Return Math.Round(DirectCast(parentCBDMResultField, objNormalCBDMResult).udiaMinOrPoints, resultPrecision)
        End Get
    End Property

    ''' <summary>
    ''' The lux levels pass through from the parent without a further rounding here.
    ''' </summary>
    Public ReadOnly Property acceptableLuxLevel() As Integer
        Get
            Return DirectCast(parentCBDMResultField, objNormalCBDMResult).acceptableLuxLevel
        End Get
    End Property

    Public ReadOnly Property targetLuxLevel() As Integer
        Get
            Return DirectCast(parentCBDMResultField, objNormalCBDMResult).targetLuxLevel
        End Get
    End Property

    Public ReadOnly Property excessiveLuxLevel() As Integer
        Get
            Return DirectCast(parentCBDMResultField, objNormalCBDMResult).excessiveLuxLevel
        End Get
    End Property

    ''' <summary>
    ''' Exposes the parent result's creation-order number, so rows can be ordered by when their
    ''' results were built.
    ''' </summary>
    Public ReadOnly Property parentSortIndex() As Integer
        Get
            Return DirectCast(parentCBDMResultField, objNormalCBDMResult).SortIndex
        End Get
    End Property

End Class

<Microsoft.VisualBasic.ComClass()> Public Class objNormalCBDMResult
    Inherits objCBDMResult

    ''' <summary>
    ''' Shared by every instance and never reset, so results are numbered 1, 2, 3 in creation order
    ''' for the life of the process.
    ''' </summary>
    Private Shared totalInstancesCount As Integer = 0
    Private sortIndexField As Integer
    ''' <summary>
    ''' With 0 decimals every result getter returns whole numbers, for example UDIa 54.6 reads as
    ''' 55.
    ''' </summary>
    Private resultPrecision As Integer
    ''' <summary>
    ''' Kept so DA can be recounted on every read; the first dimension indexes rows and columns 3 to
    ''' 6 hold the metrics averaged below.
    ''' </summary>
    Private naitiveResultField(,) As Double
    Private UDIaField, UDItField, UDIeField, UDIsField, DAField, udiaMinOrPointsField As Single

    Sub New(ByVal calcObj As objNormalCBDMCalc)
        MyBase.New(calcObj)
        resultPrecision = 0
        totalInstancesCount += 1
        sortIndexField = totalInstancesCount
    End Sub

    Sub New(ByVal calcObj As objNormalCBDMCalc, ByVal naitiveResult As Array, ByVal zone As TAS3D.Zone, ByVal doc As TAS3D.T3DDocument)
        ' MyClass.New runs the one-argument constructor, so this path also increments the shared
        ' counter and takes a sort index.
        MyClass.New(calcObj)

        ' The zone's GUID string is parsed here, so a string that is not in GUID format throws
        ' before any field is filled.
        setGuid(New Guid(zone.GUID))

        zoneName = zone.name
        ZoneSet = zone.zoneSet.name

        Me.zoneField = zone
        Me.docField = doc
        naitiveResultField = naitiveResult
        ' Columns 3, 4, 5 and 6 map to UDIa, UDIt, UDIe and UDIs in that order.
        Me.UDIaField = getAverage(3, naitiveResult)
        Me.UDItField = getAverage(4, naitiveResult)
        Me.UDIeField = getAverage(5, naitiveResult)
        Me.UDIsField = getAverage(6, naitiveResult)

        udiaMinOrPointsField = 0

        ' This reads the rounded UDIt. Math.Round rounds halves to even, so 54.6 scores 1 but 54.5
        ' becomes 54 and scores 0. Values from 55 up to 90 score 1.
        If UDIt >= 55 And UDIt < 90 Then
            udiaMinOrPointsField = 1
        ElseIf UDIt >= 90 Then
            udiaMinOrPointsField = 2
        End If
    End Sub

    Public ReadOnly Property CalculationObject() As objNormalCBDMCalc
        Get
            Return DirectCast(myCalcObj, objNormalCBDMCalc)
        End Get
    End Property

    Public Shared Sub Invalidate()
        zoneGuidIndexLookup = Nothing
    End Sub

    Public Overrides ReadOnly Property gridSizeSI() As Single
        Get
            Return Math.Round(CalculationObject.gridSize, 2)
        End Get
    End Property

    Public Overrides ReadOnly Property areaMarginSI() As Single
        Get
            Return Math.Round(CalculationObject.areaMargin, 2)
        End Get
    End Property

    Public Overrides ReadOnly Property planeHeight() As Single
        Get
            objTasConv.DistanceUnit.SetSIVal(CalculationObject.planeHeight)
            Return Math.Round(objTasConv.DistanceUnit.GetDisplayVal, 2)
        End Get
    End Property

    Public Overrides ReadOnly Property planeHeightSI() As Single
        Get
            Return Math.Round(CalculationObject.planeHeight, 2)
        End Get
    End Property

    Public Overrides ReadOnly Property weatherName() As String
        Get
            Return myParentField.WeatherYearName
        End Get
    End Property

    Public Overrides ReadOnly Property Area() As Single
        Get
            objTasConv.DistanceUnit.SetSIVal(AreaSI)
            Return Math.Round(objTasConv.DistanceUnit.GetDisplayVal, 2)
        End Get
    End Property

    Public Overrides ReadOnly Property calcAccuracy() As String
        Get
            Select Case CalculationObject.calcAccuracy
                Case TAS3D.DaylightAccuracyType.DETAILED_ACCURACY
                    Return "Detailed"
                Case TAS3D.DaylightAccuracyType.FACTORS_ACCURACY
                    Return "Factors"
                Case TAS3D.DaylightAccuracyType.ONE_BOUNCE_ACCURACY
                    Return "One Bounce"
                Case TAS3D.DaylightAccuracyType.NO_BOUNCE_ACCURACY
                    Return "No Bouce"
                Case TAS3D.DaylightAccuracyType.PREVIEW_ACCURACY
                    Return "Preview"
                Case Else
                    Return "???"
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Returns the mean of one column over all rows, for example column values 10, 20 and 30 give
    ''' 20. An array with no rows returns 0 instead of dividing by zero.
    ''' </summary>
    Public Function getAverage(ByVal dimension As Integer, ByVal array(,) As Double) As Double
        Dim average As Double = 0

        Dim vUpperBound As Integer = array.GetUpperBound(0)
        If vUpperBound = -1 Then
            Return 0.0
        End If
        For ctr As Integer = 0 To vUpperBound
            average += array(ctr, dimension)
        Next
        average /= vUpperBound + 1
        Return average
    End Function

    ''' <summary>
    ''' Returns the smallest value in the column; a value replaces the current minimum only when
    ''' strictly smaller. With no rows the result is Double.MaxValue.
    ''' </summary>
    Public Function getMin(ByVal dimension As Integer, ByVal array(,) As Double) As Double
        Dim thismin As Double = Double.MaxValue

        For ctr As Integer = 0 To array.GetUpperBound(0)
            If array(ctr, dimension) < thismin Then thismin = array(ctr, dimension)
        Next

        Return thismin
    End Function

    Public ReadOnly Property SortIndex() As Integer
        Get
            Return sortIndexField
        End Get
    End Property

    Sub generateImages(ByVal tdoc As TBD.TBDDocument)

        ' When automatic images are off, the method returns before the lookup is touched and the
        ' zone image is left unchanged.
        If objCBDMSettings.GetSettings().AutomaticImageOption = TasDrawZones.ZoneResultDisplays.None Then Return

        If objCBDMSettings.GetSettings().AutomaticImageOption = TasDrawZones.ZoneResultDisplays.None Then Exit Sub

        ' Reading the first cached zone's name probes whether the cached COM objects still
        ' respond; a COMException drops the cache so it is rebuilt below.
        If zoneGuidIndexLookup IsNot Nothing Then
            If zoneGuidIndexLookup.Count > 0 Then
                Try
                    Dim name As String = zoneGuidIndexLookup.Values(0).name
                Catch ex As System.Runtime.InteropServices.COMException
                    zoneGuidIndexLookup = Nothing
                End Try
            End If
        End If

        If zoneGuidIndexLookup Is Nothing Then

            zoneGuidIndexLookup = New Dictionary(Of Guid, TBD.zone)

            Dim zone As TBD.zone

            Dim count As Integer = 0

            ' GetZone is indexed from 0 until it returns Nothing. A second zone with the same GUID
            ' would make Dictionary.Add throw ArgumentException.
            Do While Not tdoc.Building.GetZone(count) Is Nothing
                zone = tdoc.Building.GetZone(count)
                zoneGuidIndexLookup.Add(New Guid(zone.GUID), zone)

                count += 1
            Loop
        End If

        ' Cleared first so data from the previous zone drawn with this plan does not carry into
        ' this image.
        zoneplan.Zone_data.ClearAll()

        Dim thisZone As TBD.zone = Nothing

        ' A zone absent from the TBD lookup gets only the 3D zone data below, without TBD data.
        If zoneGuidIndexLookup.ContainsKey(zoneGuid) Then
            thisZone = zoneGuidIndexLookup(zoneGuid)

            objTasPlanHelper.ExtractZoneDataTBD(zoneplan, thisZone)
        End If

        objTasPlanHelper.ExtractZoneData(zoneplan, zoneField, docField, Nothing)

        zoneplan.DisplayResults(objCBDMSettings.GetSettings().AutomaticImageOption)

        zoneplan.DisplaySettings.ColourBar.SetColourMap(CYDAFEN.Controls.TasDrawZones.ColourMaps.tjetInv)

        zoneplan.DisplaySettings.FooterFont = New System.Drawing.Font(System.Drawing.FontFamily.GenericSansSerif, 18, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)

        zoneplan.DisplaySettings.ColourBar.Font = New System.Drawing.Font(System.Drawing.FontFamily.GenericSansSerif, 12, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)

        zoneplan.DisplaySettings.ShowFooter = True

        ' UDIa images use a 0 to 1 colour scale; every other display uses 0 to 100.
        If objCBDMSettings.GetSettings().AutomaticImageOption = TasDrawZones.ZoneResultDisplays.CBDM_UDIa Then
            zoneplan.DisplaySettings.ColourBar.SetModeStatic(0, 1)
        Else
            zoneplan.DisplaySettings.ColourBar.SetModeStatic(0, 100)
        End If

        zoneplan.Update()

        Dim bmp As System.Drawing.Bitmap

        ' The image is square, 463 by 463 pixels.
        Dim width As Integer = 463
        Dim height As Integer = width

        bmp = zoneplan.DrawToImageFile(width, height)

        ' The bitmap is disposed straight after setZoneImage, so setZoneImage must take everything
        ' it keeps before returning.
        setZoneImage(bmp)
        bmp.Dispose()

    End Sub

    Public Property UDIe() As Single
        Get
            Return Math.Round(UDIeField, resultPrecision)
        End Get
        Set(ByVal Value As Single)
            UDIeField = Value
        End Set
    End Property

    Public Property UDIa() As Single
        Get
            Return Math.Round(UDIaField, resultPrecision)
        End Get
        Set(ByVal Value As Single)
            UDIaField = Value
        End Set
    End Property

    Public Property UDIt() As Single
        Get
            Return Math.Round(UDItField, resultPrecision)
        End Get
        Set(ByVal Value As Single)
            UDItField = Value
        End Set
    End Property

    Public Property UDIs() As Single
        Get
            Return Math.Round(UDIsField, resultPrecision)
        End Get
        Set(ByVal Value As Single)
            UDIsField = Value
        End Set
    End Property

    Public Property DA() As Single
        Get
            ' With a native result, DA is recomputed on every read and overwrites DAField; otherwise
            ' the value set is returned. It is the percentage of rows
            ' whose columns 4 and 5 together reach TimeFraction. With 7 of 10 rows meeting it, DA
            ' is 70. With no rows the division is 0/0.
            If naitiveResultField IsNot Nothing Then
                Dim sum As Double
                For ctr As Integer = 0 To naitiveResultField.GetUpperBound(0)
                    If naitiveResultField(ctr, 4) + naitiveResultField(ctr, 5) >= objCBDMSettings.GetSettings().TimeFraction Then
                        sum += 1
                    End If
                Next
                DAField = sum / (naitiveResultField.GetUpperBound(0) + 1) * 100
            End If

            Return Math.Round(DAField, resultPrecision)
        End Get
        Set(ByVal Value As Single)
            DAField = Value
        End Set
    End Property

    ''' <summary>
    ''' The three lux-level properties read and write through the parent; if myParentField is not an
    ''' objNormalCBDMCalc, TryCast yields Nothing and the access throws NullReferenceException.
    ''' </summary>
    Public Property acceptableLuxLevel() As Integer
        Get
            Return Convert.ToInt32(Math.Round(TryCast(myParentField, objNormalCBDMCalc).acceptableLuxLevel, resultPrecision))
        End Get
        Set(ByVal Value As Integer)
            TryCast(myParentField, objNormalCBDMCalc).acceptableLuxLevel = Value
        End Set
    End Property

    Public Property targetLuxLevel() As Integer
        Get
            Return Convert.ToInt32(Math.Round(TryCast(myParentField, objNormalCBDMCalc).targetLuxLevel, resultPrecision))
        End Get
        Set(ByVal Value As Integer)
            TryCast(myParentField, objNormalCBDMCalc).targetLuxLevel = Value
        End Set
    End Property

    Public Property excessiveLuxLevel() As Integer
        Get
            Return Convert.ToInt32(Math.Round(TryCast(myParentField, objNormalCBDMCalc).excessiveLuxLevel, resultPrecision))
        End Get
        Set(ByVal Value As Integer)
            TryCast(myParentField, objNormalCBDMCalc).excessiveLuxLevel = Value
        End Set
    End Property

    Public ReadOnly Property udiaMinOrPoints() As Single
        Get
            Return Math.Round(udiaMinOrPointsField, resultPrecision)
        End Get
    End Property

    ''' <summary>
    ''' Fills this result with random values: a zone name numbered 1 to 2049, UDI and DA figures
    ''' from 0 to 100, a fresh GUID, a random image and random surface properties.
    ''' </summary>
    Sub generateFakeData()
        zoneName = "Zone " & Math.Round(Rnd() * 2048 + 1, 0).ToString
        UDIa = Rnd() * 100 + 0
        UDIt = Rnd() * 100 + 0
        UDIe = Rnd() * 100 + 0
        UDIs = Rnd() * 100 + 0
        DA = Rnd() * 100 + 0
        udiaMinOrPointsField = Rnd() * 100 + 0

        setGuid(Guid.NewGuid())

        ' Throws if the directory is missing. If it holds no matching images, Next(0) returns 0
        ' and indexing the empty list throws.
        Dim imglist As Generic.List(Of Image) = loadImagesFromDirectory("C:\tmp\randomImages")

        Dim randomGenerator As New System.Random

        ' Every loaded image is disposed, including the one just passed to setZoneImage.
        setZoneImage(imglist(randomGenerator.Next(imglist.Count)))
        For Each img As Image In imglist
            img.Dispose()
        Next

        zoneSurfacePropertiesField = New Generic.List(Of objZoneSurfaceProperties)

        ' The bound is inclusive, so between 1 and 21 surface entries are added.
        For c As Integer = 0 To Math.Round(Rnd() * 20, 0)
            Dim newProps As New objZoneSurfaceProperties(zoneGuid)

            newProps.BuildingElementName = "Random name " & c
            newProps.AreaSI = Rnd() * 100 + 0
            newProps.TransmittanceOuter = Math.Round(Rnd() * 1 + 0, 2)
            newProps.TransmittanceInner = Math.Round(Rnd() * 1 + 0, 2)
            newProps.ReflectanceOuter = Math.Round(Rnd() * 1 + 0, 2)
            newProps.ReflectanceInner = Math.Round(Rnd() * 1 + 0, 2)

            addZoneSurfaceProperty(newProps)
        Next

    End Sub

    ''' <summary>
    ''' Matching is case-sensitive, so a file ending in ".PNG" or ".JPG" is skipped. Each Bitmap
    ''' built from a file keeps that file open until it is disposed, which the caller does after
    ''' use.
    ''' </summary>
    Private Function loadImagesFromDirectory(ByVal fpath As String) As Generic.List(Of Image)
        If Not IO.Directory.Exists(fpath) Then Throw New Exception("Directory does not exist. " & fpath.ToString)

        Dim result As New Generic.List(Of Image)

        Dim d As New IO.DirectoryInfo(fpath)

        For Each f As IO.FileInfo In d.GetFiles
            If (f.Extension = ".png") Or (f.Extension = ".jpg") Or (f.Extension = ".jpeg") Then
                Dim this As New Bitmap(f.FullName)
                result.Add(this)
            End If
        Next

        Return result
    End Function

End Class
