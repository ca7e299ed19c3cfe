''' <summary>
''' Describes one surface row of a daylight report. The surface's own name, area, reflectances and
''' transmittances are stored locally, while every zone-level figure is read through from the parent
''' objDaylightReport each time it is accessed. ParentObject must be assigned before any of those
''' pass-through properties are read, because they all dereference it. Many surface rows can share
''' one parent, so all of them show the same zone figures, and later changes to the parent appear in
''' them too.
''' </summary>
Public Class objDaylightReportSurfacesData
    ''' <summary>
    ''' This stores a reference to the parent, not a copy. Edits made to the parent after assignment
    ''' are therefore visible through this object's read-only properties.
    ''' </summary>
    Public WriteOnly Property ParentObject As objDaylightReport
        Set(value As objDaylightReport)
            parentObjectField = value
        End Set
    End Property
    Private parentObjectField As objDaylightReport

    Public ReadOnly Property ZoneName() As String
        Get
            Return parentObjectField.ZoneName
        End Get
    End Property
    Public ReadOnly Property CalculationName() As String
        Get
            Return parentObjectField.CalculationName
        End Get
    End Property
    Public ReadOnly Property ZoneGuid() As System.Guid
        Get
            Return parentObjectField.ZoneGuid
        End Get
    End Property
    ''' <summary>
    ''' This exposes the parent's ReportUUID under a different name. Every surface row attached to
    ''' the same parent returns the same value here.
    ''' </summary>
    Public ReadOnly Property ReportZoneUUID() As System.Guid
        Get
            Return parentObjectField.ReportUUID
        End Get
    End Property
    Public ReadOnly Property MinLux() As System.Double
        Get
            Return parentObjectField.MinLux
        End Get
    End Property
    Public ReadOnly Property MaxLux() As System.Double
        Get
            Return parentObjectField.MaxLux
        End Get
    End Property
    Public ReadOnly Property MinDF() As System.Double
        Get
            Return parentObjectField.MinDF
        End Get
    End Property
    Public ReadOnly Property MaxDF() As System.Double
        Get
            Return parentObjectField.MaxDF
        End Get
    End Property
    Public ReadOnly Property AvgLux() As System.Double
        Get
            Return parentObjectField.AvgLux
        End Get
    End Property
    Public ReadOnly Property AvgDF() As System.Double
        Get
            Return parentObjectField.AvgDF
        End Get
    End Property
    Public ReadOnly Property Uniformity() As System.Double
        Get
            Return parentObjectField.Uniformity
        End Get
    End Property
    Public ReadOnly Property BaseDF() As System.Double
        Get
            Return parentObjectField.BaseDF
        End Get
    End Property
    Public ReadOnly Property PercentageAboveBase() As System.Double
        Get
            Return parentObjectField.PercentageAboveBase
        End Get
    End Property
    ''' <summary>
    ''' Each read passes through to the parent, which converts its bitmap to bytes again. Reading
    ''' this once per surface row repeats that conversion for every row.
    ''' </summary>
    Public ReadOnly Property WindowGroupImageBytes() As System.Byte()
        Get
            Return parentObjectField.WindowGroupImageBytes
        End Get
    End Property
    ''' <summary>
    ''' The surface-specific properties from here on are plain storage with no range or type checks,
    ''' unlike the optical factors in objConstructionForWindow.
    ''' </summary>
    Public Property BuildingElementName() As System.String
        Get
            Return Me.buildingElementNameField
        End Get
        Set(ByVal value As System.String)
            Me.buildingElementNameField = value
        End Set
    End Property
    Public Property SurfaceArea() As System.Double
        Get
            Return Me.areaField
        End Get
        Set(ByVal value As System.Double)
            Me.areaField = value
        End Set
    End Property
    ''' <summary>
    ''' The numeric fields default to 0 and the name defaults to Nothing until they are set.
    ''' </summary>
    Private areaField As System.Double
    Private buildingElementNameField As System.String

    Public Property ReflectanceOuter As System.Double
        Get
            Return reflectanceOuterField
        End Get
        Set(value As System.Double)
            reflectanceOuterField = value
        End Set
    End Property
    Private reflectanceOuterField As System.Double

    Public Property ReflectanceInner As System.Double
        Get
            Return reflectanceInnerField
        End Get
        Set(value As System.Double)
            reflectanceInnerField = value
        End Set
    End Property
    Private reflectanceInnerField As System.Double

    Public Property TransmittanceOuter As System.Double
        Get
            Return transmittanceOuterField
        End Get
        Set(value As System.Double)
            transmittanceOuterField = value
        End Set
    End Property
    Private transmittanceOuterField As System.Double

    Public Property TransmittanceInner As System.Double
        Get
            Return transmittanceInnerField
        End Get
        Set(value As System.Double)
            transmittanceInnerField = value
        End Set
    End Property
    Private transmittanceInnerField As System.Double

End Class
