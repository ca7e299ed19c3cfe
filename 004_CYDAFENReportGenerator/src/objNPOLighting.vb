' Describes lighting compliance rows for a baseline category and for proposed zones, each keeping
' floor area and lighting power density as raw SI values. Each object owns two TasUnit instances
' from the imported TasConv library and initialises them in its constructor. Every display getter
' loads the stored SI value into its unit object and reads the display value back, while AreaSI
' and LPDSI reach the same fields without conversion.
Imports TasConv

Public Class objNPOLightingComplianceBaseline


    ' lighting category
    Private CategoryField As String
    Public Property Category() As String
        Get
            Return CategoryField
        End Get
        Set(ByVal value As String)
            CategoryField = value
        End Set
    End Property

    ' lighting power density
    Private LPDField As Double
    ''' <summary>
    ''' Visual Basic runs these field initialisers before the constructor body, so Init always has
    ''' an object to act on.
    ''' </summary>
    Dim TUArea As TasUnit = New TasUnit
    Dim TUPowerArea As TasUnit = New TasUnit

    Public Sub New()
        TUArea.Init(0, UnitType.typeDistance)
        TUPowerArea.Init(0, UnitType.typeElectricalPowerSurfaceDensity)
    End Sub

    Public ReadOnly Property LPD() As Double
        Get
            ' The SI value is reloaded on each read because the unit object keeps only the last
            ' value given to it; LPD has no setter, so the density can only be stored through
            ' LPDSI.
            TUPowerArea.SetSIVal(LPDField)
            Return TUPowerArea.GetDisplayVal
        End Get
    End Property

    ' total floor area
    Private TotalFloorAreaField As Double
    Public Property TotalFloorArea() As Double
        Get
            TUArea.SetSIVal(TotalFloorAreaField)
            Return TUArea.GetDisplayVal
        End Get
        Set(ByVal value As Double)
            ' The argument is stored unconverted as the SI value, the same field AreaSI writes, so
            ' reading TotalFloorArea back returns the converted figure and not necessarily the
            ' number assigned.
            TotalFloorAreaField = value
        End Set
    End Property

    Public ReadOnly Property AllowedWatts() As Double
        Get
            ' Multiplies the two display-converted values rather than the SI fields, so the result
            ' follows whatever units the unit objects report.
            Return TotalFloorArea * LPD
        End Get
    End Property

    Public Property AreaSI() As Double
        Get
            Return TotalFloorAreaField
        End Get
        Set(ByVal value As Double)
            TotalFloorAreaField = value
        End Set
    End Property

    Public Property LPDSI() As Double
        Get
            Return LPDField
        End Get
        Set(ByVal value As Double)
            LPDField = value
        End Set
    End Property
End Class

Public Class objNPOLightingComplianceProposed

    ' Proposed room or zone category name
    Private NameField As String
    Public Property Name() As String
        Get
            Return NameField
        End Get
        Set(ByVal value As String)
            NameField = value
        End Set
    End Property

    ' Number of zones in Proposed model
    Private NumberZonesField As Integer
    Public Property NumberZones() As Integer
        Get
            Return NumberZonesField
        End Get
        Set(ByVal value As Integer)
            NumberZonesField = value
        End Set
    End Property

    ' floor area for Proposed zones
    Dim TUArea As TasUnit = New TasUnit
    Dim TUPowerArea As TasUnit = New TasUnit
    Private FloorAreaField As Double
    Public Property FloorArea() As Double
        Get
            TUArea.SetSIVal(FloorAreaField)
            Return TUArea.GetDisplayVal
        End Get
        Set(ByVal value As Double)
            FloorAreaField = value
        End Set
    End Property

    Public Sub New()
        TUArea.Init(0, UnitType.typeDistance)
        TUPowerArea.Init(0, UnitType.typeElectricalPowerSurfaceDensity)
    End Sub

    ' Proposed lighting power density
    Private ProposedLPDField As Double
    Public Property LPD() As Double
        Get
            TUPowerArea.SetSIVal(ProposedLPDField)
            Return TUPowerArea.GetDisplayVal
        End Get
        Set(ByVal value As Double)
            ' Unlike the baseline class, LPD here has a setter, which stores its argument directly
            ' as the SI value.
            ProposedLPDField = value
        End Set
    End Property

    Public ReadOnly Property ProposedWatts() As Double
        Get
            ' Like AllowedWatts, this multiplies the converted values, not the SI fields.
            Return FloorArea * LPD
        End Get
    End Property

    Public Property AreaSI() As Double
        Get
            Return FloorAreaField
        End Get
        Set(ByVal value As Double)
            FloorAreaField = value
        End Set
    End Property

    Public Property LPDSI() As Double
        Get
            Return ProposedLPDField
        End Get
        Set(ByVal value As Double)
            ProposedLPDField = value
        End Set
    End Property
End Class
