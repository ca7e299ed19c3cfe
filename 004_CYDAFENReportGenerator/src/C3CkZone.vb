''' <summary>
''' Holds one zone's identity, lit type, facade length, area, solar gain beside its limit, glazing
''' percentage, blinds, exposed roof area and daylight factor as auto-properties with no logic.
''' </summary>
Public Class C3CkZone
    Public Property GUID As String
    Public Property Name As String
    Public Property LitType As LitType
    Public Property FacadeLength As Double 'm?
    Public Property Area As Double 'm2
    Public Property SolarGain As Double 'W?
    Public Property SolarLimit As Double 'W?
    Public Property Percentage As Double 'Finestration%
    Public Property InternalBlinds As Boolean
    Public Property ExposedRoofArea As Double 'm2
    Public Property SolarGainCheck As Integer
    Public Property DaylightFactor As Double


End Class
