Imports TBD
Imports TasConv

''' <summary>
''' Every optical value starts at -1, which the override lookup reads as "not set".
''' </summary>
Public Class SurfaceProperties
    Protected Friend ReflectanceOuterField As Double = -1
    Protected Friend ReflectanceInnerField As Double = -1
    Protected Friend TransmittanceOuterField As Double = -1
    Protected Friend TransmittanceInnerField As Double = -1

    Protected Friend BuildingElementNameField As String
    Public Property ReflectanceOuter As Double
        Get
            Return ReflectanceOuterField
        End Get
        Set(value As Double)
            ReflectanceOuterField = value
        End Set
    End Property

    Public Property ReflectanceInner As Double
        Get
            Return ReflectanceInnerField
        End Get
        Set(value As Double)
            ReflectanceInnerField = value
        End Set
    End Property

    Public Property TransmittanceOuter As Double
        Get
            Return TransmittanceOuterField
        End Get
        Set(value As Double)
            TransmittanceOuterField = value
        End Set
    End Property

    Public Property TransmittanceInner As Double
        Get
            Return TransmittanceInnerField
        End Get
        Set(value As Double)
            TransmittanceInnerField = value
        End Set
    End Property

    Public Property BuildingElementName As String
        Get
            Return BuildingElementNameField
        End Get
        Set(value As String)
            BuildingElementNameField = value
        End Set
    End Property

End Class

''' <summary>
''' Adds geometry (inclination, area in SI), facing side and a zone link to the optical values; the
''' zone GUID can be set only through the constructor.
''' </summary>
Public Class objZoneSurfaceProperties
    Inherits SurfaceProperties
    Private inclinationField As Double
    Private areaField As Double
    Private sideFacingZoneField As sideFacingZone
    Private associatedZoneGuidField As Guid

    ''' <summary>
    ''' Subclasses can read these two fields directly; CopyData and getCopy carry both over.
    ''' </summary>
    Protected resultPrecision As Integer = 0
    Protected imgVisibleField As Boolean = False

    ''' <summary>
    ''' getCopy calls this constructor by reflection with the current zoneGUID, so subclasses must
    ''' keep an equivalent public constructor taking a single Guid.
    ''' </summary>
    Sub New(associatedZoneGuid As Guid)
        associatedZoneGuidField = associatedZoneGuid
    End Sub

    ''' <summary>
    ''' The zone GUID is not copied. It stays as passed to the constructor.
    ''' </summary>
    Protected Sub CopyData(surfProps As objZoneSurfaceProperties)
        ' Only fields declared on this class and SurfaceProperties are copied; fields added by a
        ' subclass keep whatever the target already holds.
        inclinationField = surfProps.inclinationField
        areaField = surfProps.areaField
        sideFacingZoneField = surfProps.sideFacingZoneField
        resultPrecision = surfProps.resultPrecision
        imgVisibleField = surfProps.imgVisibleField

        ' Reflectances are read through their properties and transmittances through their fields;
        ' both give the same values because the getters return the fields unchanged.
        ReflectanceOuterField = surfProps.ReflectanceOuter
        ReflectanceInnerField = surfProps.ReflectanceInner
        TransmittanceOuterField = surfProps.TransmittanceOuterField
        TransmittanceInnerField = surfProps.TransmittanceInnerField
        BuildingElementNameField = surfProps.BuildingElementNameField
    End Sub

    ''' <summary>
    ''' Activator.CreateInstance needs the runtime type to have a public constructor taking a single
    ''' Guid.
    ''' </summary>
    Public Function getCopy() As objZoneSurfaceProperties
        ' Creating the copy from Me.GetType keeps the runtime subclass, but subclass-only fields
        ' are left at their constructor defaults, not copied.
        Dim copy As objZoneSurfaceProperties = Activator.CreateInstance(Me.GetType, zoneGUID)
        ' Private fields of the new instance can be assigned here because it is the same class.
        copy.inclinationField = Me.inclinationField
        copy.areaField = Me.areaField
        copy.sideFacingZoneField = Me.sideFacingZoneField
        copy.resultPrecision = Me.resultPrecision
        copy.imgVisibleField = Me.imgVisibleField

        copy.ReflectanceOuterField = Me.ReflectanceOuter
        copy.ReflectanceInnerField = Me.ReflectanceInner
        copy.TransmittanceOuterField = Me.TransmittanceOuterField
        copy.TransmittanceInnerField = Me.TransmittanceInnerField
        copy.BuildingElementNameField = Me.BuildingElementNameField

        Return copy
    End Function

    ''' <summary>
    ''' Read-only with no setter, so a surface stays tied to the zone given at construction;
    ''' CopyData also leaves it untouched.
    ''' </summary>
    Public ReadOnly Property zoneGUID As Guid
        Get
            Return associatedZoneGuidField
        End Get
    End Property


    Public Property inclination As Double
        Get
            Return inclinationField
        End Get
        Set(value As Double)
            inclinationField = value
        End Set
    End Property

    ''' <summary>
    ''' Converts through the shared AreaUnit. If Init throws, the shared units are rebuilt and Init
    ''' is tried once more. A second failure propagates.
    ''' </summary>
    Public ReadOnly Property area As Double
        Get
            Try
                ' Init loads the stored SI value into the shared AreaUnit, and GetDisplayVal then
                ' reads it back in display units; the two calls must stay paired, since any other
                ' Init on the shared unit in between would change the result.
                objTasConv.AreaUnit.Init(areaField, TASSIUnit.AREA)
            Catch ex As Exception
                ' Invalidate is expected to rebuild the shared units, so the retry runs against
                ' fresh converter objects.
                objTasConv.Invalidate()
                objTasConv.AreaUnit.Init(areaField, TASSIUnit.AREA)
            End Try
            Return objTasConv.AreaUnit.GetDisplayVal()
        End Get
    End Property

    ''' <summary>
    ''' Typed as Object but stored as Double. The getter boxes the value and the setter converts it,
    ''' so a non-numeric value throws InvalidCastException.
    ''' </summary>
    Public Property AreaSI As Object
        Get
            ' Returns the raw SI value, with no display conversion, unlike area.
            Return areaField
        End Get
        Set(value As Object)
            areaField = value
        End Set
    End Property

    Public ReadOnly Property UnitDistance As String
        Get
            ' The label comes from the shared DistanceUnit; it has no link to any field of this
            ' surface.
            Return objTasConv.DistanceUnit.GetUnitString()
        End Get
    End Property

    Public ReadOnly Property UnitArea As String
        Get
            ' Uses the same shared AreaUnit as area, so this label names the unit of the value
            ' area returns.
            Return objTasConv.AreaUnit.GetUnitString()
        End Get
    End Property

    ''' <summary>
    ''' The property has the same name as its enum type; VB resolves the As clause to the type.
    ''' </summary>
    Public Property sideFacingZone As sideFacingZone
        Get
            Return sideFacingZoneField
        End Get
        Set(value As sideFacingZone)
            sideFacingZoneField = value
        End Set
    End Property
End Class
