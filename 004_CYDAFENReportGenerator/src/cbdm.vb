Imports TAS3D
Imports CYDAFEN.ReportGenerator.MainModule


''' <summary>
''' An object that holds up the results of a TAS3D CBDM Calculation (family of four calculations)
''' </summary>
Public Class objLEEDCBDMCalc
    Inherits objCBDMCalc
    ''' <summary>
    ''' A reference to each of different calculations by reflectance 20%, 40%, 60% and 80%
    ''' </summary>
    Public ReadOnly Calculations As New List(Of DLCalculation)
    ''' <summary>
    ''' The zones of interest in the Calculation
    ''' </summary>
    Public ReadOnly Zones As New List(Of objLEEDCBDMResult)

    ''' <summary>
    ''' Keyword values parsed in the constructor. The first three read -1 when the keyword is
    ''' missing or not a whole number, so check for a negative before using them.
    ''' </summary>
    Private _MapDirectEff As Long
    Private _MapDiffuseEff As Long
    Private _InterpolationIntervalMinutes As Long
    Private _ExcessiveIlluminance As Long

    Public ReadOnly Property MapDirectEff As Long
        Get
            Return _MapDirectEff
        End Get
    End Property

    Public ReadOnly Property MapDiffuseEff As Long
        Get
            Return _MapDiffuseEff
        End Get
    End Property

    Public ReadOnly Property InterpolationIntervalMinutes As Long
        Get
            Return _InterpolationIntervalMinutes
        End Get
    End Property

    Public ReadOnly Property ExcessiveIlluminance As Long
        Get
            Return _ExcessiveIlluminance
        End Get
    End Property

    ''' <summary>
    ''' Default construtor. Never to be used.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' The standard costructor, based around the TAS3D Object
    ''' </summary>
    ''' <param name="gc">The TAS3D Group Calculation object that is used to initialise data from</param>
    ''' <param name="doc">the TAS3D document</param>
    Public Sub New(ByVal gc As TAS3D.WrLW_GroupCalculation, ByVal doc As TAS3D.T3DDocument)
        MyBase.New(doc)
        Dim i As Integer

        calcNameField = gc.Name
        calcDescriptionField = gc.GetKeyword("Description")

        'Extract the TAS3D keywords associated with a LEED group calculation
        Dim svMapDirectEff As String
        svMapDirectEff = gc.GetKeyword("MapDirectEff")
        ' TryParse puts zero into the field on failure, so the -1 has to be assigned after it.
        If Not Long.TryParse(svMapDirectEff, _MapDirectEff) Then
            _MapDirectEff = -1
        End If

        Dim svMapDiffuseEff As String
        svMapDiffuseEff = gc.GetKeyword("MapDiffuseEff")
        If Not Long.TryParse(svMapDiffuseEff, _MapDiffuseEff) Then
            _MapDiffuseEff = -1
        End If

        Dim svInterpolationIntervalMinutes As String
        svInterpolationIntervalMinutes = gc.GetKeyword("InterpolationIntervalMinutes")
        If Not Long.TryParse(svInterpolationIntervalMinutes, _InterpolationIntervalMinutes) Then
            _InterpolationIntervalMinutes = -1
        End If

        Dim svExcessiveIlluminance As String
        svExcessiveIlluminance = gc.GetKeyword("ExcessiveIlluminance")
        If Not Long.TryParse(svExcessiveIlluminance, _ExcessiveIlluminance) Then
            ' Unlike the other keywords, a missing or non-numeric ExcessiveIlluminance falls
            ' back to 3000 rather than -1.
            _ExcessiveIlluminance = 3000
        End If

        WeatherYearName = gc.GetKeyword("WeatherYear")
        WeatherYearName = WeatherYearName

        'set the dl calculation objects for each of the reflectance values 20%-80%
        For i = 1 To 4
            ' Group calculation indexes start at 1. The list keeps that order, so
            ' Calculations(0) is calculation 1.
            Calculations.Add(New DLCalculation(gc.GetCalculation(i), doc))
        Next

        ' Only zones with lux results in the first calculation become zones here. A zone with
        ' results only in later calculations is left out.
        Dim firstCalc As DLCalculation = Calculations.First()

        'extract data from any change over time calculation and inject them in to each zone
        For Each x In firstCalc.Results.Keys
            ' A zone with a floor area below 0.01 triggers DaylightInitCalculation on the
            ' document before its result object is built.
            If x.ZoneObj.floorArea < 0.01 Then
                doc.DaylightInitCalculation(1, 0, 1, 0)
            End If
            ' The Guid constructor throws if x.GUID is not a valid GUID string, and that
            ' aborts the whole constructor.
            Dim o As New objLEEDCBDMResult(x.ZoneObj, New Guid(x.GUID), Me)
            ' The same object goes into Zones and the inherited results list, so a change made
            ' through one list shows in the other.
            Zones.Add(o)
            results.Add(o)
        Next
    End Sub
End Class

''' <summary>
''' Base Class that holds up the results of a TAS3D CBDM Calculation (non-Visualisation)
''' </summary>
Public MustInherit Class objCBDMResult
    Protected zoneImageField As Byte()
    ''' <summary>
    ''' Bounds for setZoneImage: the stored image is 400 pixels high unless that would make it
    ''' wider than 500.
    ''' </summary>
    Protected imgWidthLimit As Integer = 500
    Protected imgHeight As Integer = 400
    Protected myParentField As objCBDMCalc = Nothing
    Property zoneName As String
    Property AreaSI As Double
    Protected hasSurfaceResultsField As Boolean = True

    Public MustOverride ReadOnly Property gridSizeSI As Single
    Public MustOverride ReadOnly Property planeHeight As Single
    Public MustOverride ReadOnly Property planeHeightSI As Single

    Protected docField As TAS3D.T3DDocument
    Protected zoneField As TAS3D.Zone
    Property ZoneSet As String

    Public MustOverride ReadOnly Property areaMarginSI As Single
    Public MustOverride ReadOnly Property weatherName As String
    Public MustOverride ReadOnly Property Area As Single
    Public MustOverride ReadOnly Property calcAccuracy As String
    ''' <summary>
    ''' Shared by every result instance and keyed by zone GUID. The first instance for a zone
    ''' registers its own list here, so properties it adds later are visible to later instances
    ''' for that zone.
    ''' </summary>
    Private Shared zoneSurfacePropertiesLookup As New Dictionary(Of Guid, List(Of objZoneSurfaceProperties))
    Protected Shared zoneGuidIndexLookup As Dictionary(Of Guid, TBD.zone)
    Protected zoneSurfacePropertiesField As List(Of objZoneSurfaceProperties)
    Protected Shared zoneplan As New CYDAFEN.Controls.TasDrawZones.ZonePlan()
    Private Shared investigator As objMaterialPropertiesInvestigator

    ''' <summary>
    ''' The standard constructor of the class
    ''' </summary>
    ''' <param name="calcObj">the parent Calculation object that initialise this result set</param>
    Public Sub New(ByVal calcObj As objCBDMCalc)
        myParentField = calcObj
        Me.docField = calcObj.T3DDocument

        If objTasConv.DistanceUnit Is Nothing Then
            objTasConv.DistanceUnit.Init(0.0, 12)
        End If
    End Sub

    ''' <summary>
    ''' The parent Calculation object that initialise this result set
    ''' </summary>
    ReadOnly Property myCalcObj As objCBDMCalc
        Get
            Return myParentField
        End Get
    End Property

    ''' <summary>
    ''' Unique Identifier for each zone
    ''' </summary>
    Private _zoneGuid As Guid
    ReadOnly Property zoneGuid As Guid
        Get
            Return _zoneGuid
        End Get
    End Property

    Protected Sub setGuid(guid As Guid)
        _zoneGuid = guid
    End Sub

    ''' <summary>
    ''' The unit of measure for distances (eg: meters, feet etc)
    ''' </summary>
    ReadOnly Property DistanceUnit As TasConv.UnitType
        Get
            Return objTasConv.DistanceUnit.GetUnitType()
        End Get
    End Property

    ''' <summary>
    ''' A boolean operator that indicates whether the calculation has point by point surface results 
    ''' </summary>
    ReadOnly Property hasSurfaceResults As Boolean
        Get
            ' Reading this builds zoneSurfaceProperties on first use. That registers the zone
            ' in the shared lookup even when the answer is False.
            If zoneSurfaceProperties.Count = 0 Then Return False
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Results for the computations
    ''' </summary>
    ReadOnly Property zoneSurfaceProperties As List(Of objZoneSurfaceProperties)
        Get
            ' The list is cached per instance and keyed by zoneGuid, so setGuid must run
            ' before the first access. A later setGuid does not reload it.
            If zoneSurfacePropertiesField Is Nothing Then
                If zoneSurfacePropertiesLookup.ContainsKey(zoneGuid) Then
                    Dim lst As List(Of objZoneSurfaceProperties) = zoneSurfacePropertiesLookup.Item(zoneGuid)
                    zoneSurfacePropertiesField = New List(Of objZoneSurfaceProperties)()
                    ' Each entry goes through getCopy, so adding to or removing from this
                    ' instance's list leaves the shared list unchanged.
                    For Each p In lst
                        zoneSurfacePropertiesField.Add(p.getCopy())
                    Next
                Else
                    zoneSurfacePropertiesField = New List(Of objZoneSurfaceProperties)()
                    zoneSurfacePropertiesLookup.Add(zoneGuid, zoneSurfacePropertiesField)
                End If
            End If

            Return zoneSurfacePropertiesField
        End Get
    End Property

    ''' <summary>
    ''' The image associated with the thermal calculation that is extracted from the the ThermalImage3D object of the Visualisation.
    ''' </summary>
    ReadOnly Property zoneImage As Byte()
        Get
            Return zoneImageField
        End Get
    End Property

    ''' <summary>
    ''' Pseudo-Private function used to convert an image data into a byte array
    ''' </summary>
    ''' <param name="img">Image object to convert</param>
    ''' <returns>byte array containing the image data. This data is to be stored in the database.</returns>
    Shared Function imgToByte(ByVal img As Image) As Byte()
        Dim oConverter As ImageConverter = New ImageConverter()
        Return DirectCast(oConverter.ConvertTo(img, GetType(Byte())), Byte())
    End Function

    ''' <summary>
    ''' Used to assign images to result data for the thermal image and to maintain aspect ratio constrains
    ''' </summary>
    ''' <param name="zoneImg">Image object to assign</param>
    Public Sub setZoneImage(ByVal zoneImg As Bitmap)
        'keep the aspect ratio between from and to Image
        Dim heightRatio = imgHeight / zoneImg.Height
        ' Scale to 400 high first, then clamp the width to 500. For example, 600x800 gives
        ' 300x400, and 1000x500 gives 800 wide, which is clamped to 500x250. Images smaller
        ' than the bounds are scaled up: 200x100 becomes 500x250.
        Dim scaledWidth As Integer = (heightRatio * zoneImg.Width)
        Dim imgLimitRatio = imgWidthLimit / zoneImg.Width
        Dim scaledLimitHeight As Integer = (imgLimitRatio * zoneImg.Height)
        Dim newWidth As Integer
        Dim newHeight As Integer

        If scaledWidth > imgWidthLimit Then
            newWidth = imgWidthLimit
            newHeight = scaledLimitHeight
        Else
            newWidth = scaledWidth
            newHeight = imgHeight
        End If

        Using resized As Bitmap = DirectCast(resizeImage(zoneImg, newWidth, newHeight), Bitmap)
            zoneImageField = imgToByte(resized)
        End Using
    End Sub

    ''' <summary>
    ''' Clear up the space for the image associated with the zone if unuse or not required
    ''' </summary>
    Public Sub clearZoneImage()
        zoneImageField = Nothing
    End Sub

    ''' <summary>
    ''' There are situation where sourrounding context require the image to be smaller. Such method allows the resizing of the image to takes place.
    ''' Typically the Visualisation thermal image is very large and needs to be resized to fit on a report rather than having the report having to scale
    ''' the image unncessarily.
    ''' </summary>
    ''' <param name="image">Image object to resize</param>
    ''' <param name="width">width measured in pixels of the new image</param>
    ''' <param name="height">height measured in pixels of the new image</param>
    ''' <returns>Returns a smaller Image object </returns>
    Public Shared Function resizeImage(ByVal image As Image, width As Integer, height As Integer)

        ' The caller owns the returned Bitmap and is responsible for disposing it.
        Dim destRect As Object = New Rectangle(0, 0, width, height)
        Dim destImage = New Bitmap(width, height)
        ' The source DPI is carried over so that the resized image keeps the same resolution
        ' metadata as the original.
        If image.HorizontalResolution > 0 Then destImage.SetResolution(image.HorizontalResolution, image.VerticalResolution)

        Using graph = Graphics.FromImage(destImage)
            ' SourceCopy overwrites destination pixels, including alpha, instead of blending
            ' them with the empty bitmap.
            graph.CompositingMode = Drawing2D.CompositingMode.SourceCopy
            graph.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
            graph.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
            graph.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
            graph.PixelOffsetMode = Drawing2D.PixelOffsetMode.HighQuality

            Using wrapMode = New Imaging.ImageAttributes()
                ' TileFlipXY mirrors the edge pixels, so bicubic sampling past the source
                ' border does not pull in a dark or transparent fringe.
                wrapMode.SetWrapMode(Drawing2D.WrapMode.TileFlipXY)
                graph.DrawImage(image, destRect, 0, 0, image.Width, image.Height, GraphicsUnit.Pixel, wrapMode)
            End Using
        End Using

        Return destImage

    End Function

    ''' <summary>
    ''' The area margin in current set units (as opposed to SI) (eg: meters/feet).
    ''' </summary>
    ''' <remarks>
    ''' see areaMarginSI.
    ''' </remarks>
    ReadOnly Property areaMargin As Single
        Get
            ' The converter is shared state. SetSIVal must come right before GetDisplayVal, or
            ' another caller's value could be read back.
            objTasConv.DistanceUnit.SetSIVal(areaMarginSI)
            Return objTasConv.DistanceUnit.GetDisplayVal()
        End Get
    End Property
    ''' <summary>
    ''' The grid size in current set units (as opposed to SI) (eg: meters/feet).
    ''' </summary>
    ''' <remarks>
    ''' see gridSizeSI.
    ''' </remarks>
    ReadOnly Property gridSize As Single
        Get
            objTasConv.DistanceUnit.SetSIVal(gridSizeSI)
            Return objTasConv.DistanceUnit.GetDisplayVal()
        End Get
    End Property


    ''' <summary>
    ''' Extract the embeddiness of each of the zone surfaces from the TAS3D document. A tbd
    ''' document may be provided otherwise if one isn't supplied the t3d document will be exported to
    ''' a tbd and the embeddiness will be extracted from that
    ''' </summary>
    Public Sub extractZoneSurfaceProperties(tbddoc As TBD.TBDDocument)

        Dim temp_tbd_file As String, is_temp_doc As Boolean = False

        If (tbddoc Is Nothing) Then
            ' The temporary TBD gets a unique name in the temp folder. ClearTBD is the only
            ' cleanup step here.
            temp_tbd_file = System.IO.Path.Combine(System.IO.Path.GetTempPath, Guid.NewGuid().ToString & ".tbd")
            If Not docField.ExportNew(1, 1, 1, 0, 0, 1, temp_tbd_file, 0, 0, 0) Then
                Throw New Exception("Could not export TBD from T3D")
            Else
                tbddoc = New TBD.TBDDocumentClass
                ' openReadOnly signals success with a non-zero return.
                If tbddoc.openReadOnly(temp_tbd_file) <> 0 Then
                    is_temp_doc = True
                Else
                    Throw New Exception("Couldn't open exported TBD")
                End If
            End If
        End If
        ' Extraction runs only once per zone. If surface properties already exist, nothing
        ' more is added.
        If Not hasSurfaceResults Then
            ' The investigator is shared but reset to Nothing after each extraction, so every
            ' call builds a new one against the document passed in.
            If investigator Is Nothing Then
                investigator = New objMaterialPropertiesInvestigator(docField, tbddoc)
            End If
            Dim res As List(Of objZoneSurfaceProperties) = Nothing
            Try
                res = investigator.getZoneSurfMaterialProperties(zoneGuid)
            Catch ex As GeometryChangedException

            End Try

            If Not res Is Nothing Then
                For Each surf In res
                    addZoneSurfaceProperty(surf)
                Next
            End If
            ' The TBD is cleared only when it was exported here. A document supplied by the
            ' caller is left open.
            If is_temp_doc Then
                investigator.ClearTBD()
            End If
            investigator = Nothing
        End If
    End Sub

    Public Sub extractZoneSurfaceProperties()
        extractZoneSurfaceProperties(Nothing)
    End Sub

    Public Sub addZoneSurfaceProperty(ByVal zoneSurfaceProperty As objZoneSurfaceProperties)
        ' For the first instance of a zone, this list is the one held in the shared lookup, so
        ' later instances with the same GUID also receive the addition.
        zoneSurfaceProperties.Add(zoneSurfaceProperty)
    End Sub


End Class
