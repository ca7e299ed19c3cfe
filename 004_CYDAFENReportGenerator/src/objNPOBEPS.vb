''' <summary>
''' Holds one named set of end-use energy figures as eight independent Double fields and derives a
''' total on demand by adding them. Values are only stored and returned, with no unit conversion and
''' no checks, so negative or NaN inputs pass straight into Total. The ComClass attribute exposes
''' the public properties to COM callers, relying on the implicit parameterless constructor.
''' </summary>
<ComClass()>
Public Class objNPOBEPS

    ' name
    Private NameField As String
    Public Property Name() As String
        Get
            Return NameField
        End Get
        Set(ByVal value As String)
            NameField = value
        End Set
    End Property

    ' total end use of lights
    Private AreaLightsField As Double
    Public Property AreaLights() As Double
        Get
            Return AreaLightsField
        End Get
        Set(ByVal value As Double)
            AreaLightsField = value
        End Set
    End Property

    Private MiscEquipmentField As Double
    Public Property MiscEquipment() As Double
        Get
            Return MiscEquipmentField
        End Get
        Set(ByVal value As Double)
            MiscEquipmentField = value
        End Set
    End Property

    ' total end use of heating
    Private SpaceHeatField As Double
    Public Property SpaceHeat() As Double
        Get
            Return SpaceHeatField
        End Get
        Set(ByVal value As Double)
            SpaceHeatField = value
        End Set
    End Property

    ' total end use of cooling
    Private SpaceCoolField As Double

    Public Property SpaceCool() As Double
        Get
            Return SpaceCoolField
        End Get
        Set(ByVal value As Double)
            SpaceCoolField = value
        End Set
    End Property

    Private HeatRejectField As Double
    Public Property HeatReject() As Double
        Get
            Return HeatRejectField
        End Get
        Set(ByVal value As Double)
            HeatRejectField = value
        End Set
    End Property

    Private PumpsMiscField As Double
    Public Property PumpsMisc() As Double
        Get
            Return PumpsMiscField
        End Get
        Set(ByVal value As Double)
            PumpsMiscField = value
        End Set
    End Property

    Private VentFansField As Double
    Public Property VentFans() As Double
        Get
            Return VentFansField
        End Get
        Set(ByVal value As Double)
            VentFansField = value
        End Set
    End Property

    Private DHWField As Double
    Public Property DHW() As Double
        Get
            Return DHWField
        End Get
        Set(ByVal value As Double)
            DHWField = value
        End Set
    End Property

    ' total
    Public ReadOnly Property Total() As Double
        Get
            ' Recomputed from the eight fields on every read rather than cached, so it always
            ' reflects the latest setter calls; for example SpaceHeat 5 and DHW 2 with the rest
            ' left at zero give 7.
            Return AreaLightsField _
                + MiscEquipmentField _
                + SpaceHeatField _
                + SpaceCoolField _
                + HeatRejectField _
                + PumpsMiscField _
                + VentFansField _
                + DHWField
        End Get
    End Property
End Class
