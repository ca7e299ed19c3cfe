Imports TAS3D

''' <summary>
''' An object that holds up the results of a TAS3D CBDM Calculation
''' </summary>
Public Class DLCalculation 'simpleist version of an object that holds up the results of a TAS3D Calculation
    Public ReadOnly Property Name As String
    Public ReadOnly Property GroundLux As Double
    Public ReadOnly Property CalculationAccuracy As TAS3D.DaylightAccuracyType = TAS3D.DaylightAccuracyType.t3dDaylightHighAccuracy
    Private bRemoveOutside As Integer = 0
    Private eSky As TAS3D.DaylightSkyType = TAS3D.DaylightSkyType.t3dDaylightBlendedSkyAndSun
    Private eSkyCloudiness As TAS3D.DaylightSkyCloudiness = TAS3D.DaylightSkyCloudiness.t3dDaylightSkyVariable
    Private eSkyandSun As TAS3D.DaylightSunSky = TAS3D.DaylightSunSky.t3dExtractedSunDiffuseSky

    Public ReadOnly Property Day As Integer = 0
    Public ReadOnly Property Hour As Integer = 0
    Private iMinutes As Integer = 0
    Private dGridAngle As Single = 0
    Private bGridAngle As Integer = 0
    Public ReadOnly Property GridSize As Single = 0
    Public ReadOnly Property WorkingPlaneHeight As Single = 0
    Public ReadOnly Property AreaMargin As Single = 0
    ''' <summary>
    ''' The results from the calculation
    ''' </summary>
    Public ReadOnly Property Results As Dictionary(Of T3DZoneInfo, Double(,)) = New Dictionary(Of T3DZoneInfo, Double(,))

    ''' <summary>
    ''' Default construtor. Used to initialise values and does not normally require to be used by the Report Developer.
    ''' </summary>
    ''' <param name="calc">A TAS3D Object of the Group Calculation</param>
    ''' <param name="doc">The TAS3D document containing the Group Calculation</param>
    Public Sub New(ByVal calc As TAS3D.WrLW_Calculation, ByVal doc As TAS3D.T3DDocument)
        Me._Name = calc.Name
        Me._GroundLux = calc.groundlux
        calc.GetParameters(CalculationAccuracy, bRemoveOutside, eSky, eSkyCloudiness, eSkyandSun, Day, Hour, iMinutes, GridSize, AreaMargin, WorkingPlaneHeight, dGridAngle, bGridAngle)
        ' Zone indexes start at 1. The loop stops at the first index that returns Nothing, so
        ' a gap in numbering ends the scan.
        Dim i As Integer = 1
        Dim z As TAS3D.Zone = Nothing
        Do
            z = doc.Building.GetZone(i)
            If (z Is Nothing) Then
                Exit Do
            End If
            Dim luxResults As Array = calc.GetLuxResults(z)
            ' Zones without lux results get no entry in Results, and so no zone in
            ' objLEEDCBDMCalc either.
            If luxResults.Length = 0 Then
                i = i + 1
                Continue Do
            End If

            ' There is one row per lux result point. Each point's first four values are
            ' copied, and GetValue throws if the source array is not two-dimensional with at
            ' least four columns.
            Dim vals As Double(,) = New Double(luxResults.GetUpperBound(0), 3) {}
            For j = 0 To luxResults.GetUpperBound(0)
                For k = 0 To 3
                    vals(j, k) = CDbl(luxResults.GetValue(j, k))
                Next
            Next

            Me.Results.Add(New T3DZoneInfo(z), vals)
            i = i + 1
        Loop
    End Sub

End Class

''' <summary>
''' LEED Calculation properties.
''' </summary>
''' <remarks>
''' The AreaMargin, GridSize and PlaneHeight are expressed in imperial or metric units, instead of SI units.
'''  The Accuracy is as explained in the TAS3D User's Guide.
''' </remarks>
Public Class objLeedCalc
    Public Property AreaMargin As Length
    Public Property GridSize As Length
    Public Property PlaneHeight As Length
    Public Property Accuracy As TAS3D.DaylightAccuracyType
End Class


''' <summary>
''' Class serving as Dimension for areas. The area may internally use square meters or square feet
''' </summary>
Public Class Area
    ''' <summary>
    ''' Only square meters are stored. Square feet are always derived from that value.
    ''' </summary>
    Private valMeters As Double
    ''' <summary>
    ''' Set and Get area quantity in square meters, eg: "5.00m²"
    ''' </summary>
    Public Property SquareMeters As Double
        Get
            Return valMeters
        End Get
        Set(value As Double)
            valMeters = value
        End Set
    End Property

    ''' <summary>
    ''' Get area quantity in square feet, eg: "40ft²". 
    ''' </summary>
    ''' <remarks>
    ''' This property can not be set, only retrieved.
    ''' </remarks>
    Public ReadOnly Property SquareFeet
        Get
            ' One square foot is 0.092903 m², so 5 m² is about 53.82 ft².
            Return (valMeters / 0.092903)
        End Get
    End Property

End Class

''' <summary>
''' Class serving as Dimension for length. The length may internally use meters or feet
''' </summary>
Public Class Length
    ''' <summary>
    ''' Only meters are stored. Feet are always derived from that value.
    ''' </summary>
    Private valMeters As Double
    ''' <summary>
    ''' Set and Get lenght quantity in meters, eg: "5.00m"
    ''' </summary>
    Public Property Meters As Double
        Get
            Return valMeters
        End Get
        Set(value As Double)
            valMeters = value
        End Set
    End Property

    ''' <summary>
    ''' Get length quantity in feet, eg: "40ft". 
    ''' </summary>
    ''' <remarks>
    ''' This property can not be set, only retrieved.
    ''' </remarks>
    Public ReadOnly Property Feet
        Get
            ' One meter is 3.28084 ft, so 5 m is about 16.40 ft.
            Return (valMeters * 3.28084)
        End Get
    End Property
End Class
