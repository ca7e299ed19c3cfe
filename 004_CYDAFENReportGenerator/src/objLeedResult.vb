''' <summary>
''' Report row for one zone's compliance result. It exposes the zone and compliant areas and the
''' calculation's margin, working plane height and grid size as plain numbers in metres or feet,
''' chosen by a shared DisplayUnit, plus a readable accuracy label.
''' </summary>
Public Class objLeedResult
    ''' <summary>
    ''' Shared by every instance, so changing it switches the units of all rows at once.
    ''' </summary>
    Shared Property DisplayUnit As DisplayUnit
    Public Property ZoneName As String
    Public Property ZoneGuid As Guid
    Public Property ZoneArea As Area
    Public Property CompliantArea As Area
    Public Property Calculation As objLeedCalc

    Public ReadOnly Property rptAreaMargin As Double
        Get
            ' Only DisplayUnit.Imerpial gives feet; any other value gives metres.
            Return If(DisplayUnit = DisplayUnit.Imerpial, Calculation.AreaMargin.Feet, Calculation.AreaMargin.Meters)
        End Get
    End Property

    Public ReadOnly Property rptWorkingPlane As Double
        Get
            Return If(DisplayUnit = DisplayUnit.Imerpial, Calculation.PlaneHeight.Feet, Calculation.PlaneHeight.Meters)
        End Get
    End Property

    Public ReadOnly Property rptGridSize As Double
        Get
            Return If(DisplayUnit = DisplayUnit.Imerpial, Calculation.GridSize.Feet, Calculation.GridSize.Meters)
        End Get
    End Property

    Public ReadOnly Property rptZoneArea As Double
        Get
            Return If(DisplayUnit = DisplayUnit.Imerpial, ZoneArea.SquareFeet, ZoneArea.SquareMeters)
        End Get
    End Property

    Public ReadOnly Property rptCompliantArea As Double
        Get
            Return If(DisplayUnit = DisplayUnit.Imerpial, CompliantArea.SquareFeet, CompliantArea.SquareMeters)
        End Get
    End Property

    Public ReadOnly Property rptCompliantAreaPercent As Double
        Get
            ' The ratio is the same in either unit. For example, 80 of 100 gives 80. A zone area
            ' of zero gives Infinity or NaN under Double division rather than an exception.
            Return rptCompliantArea / rptZoneArea * 100
        End Get
    End Property

    Public ReadOnly Property rptAccuracy As String
        Get
            ' Uses the same labels as the calculation accuracy text elsewhere, and falls back to
            ' the enum member name for values not listed here.
            Select Case Calculation.Accuracy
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
                    Return Calculation.Accuracy.ToString
            End Select
        End Get
    End Property
End Class
