' Plain property holders that carry per-name figures for the same six categories
' (DisplacedElectricity, Lighting, Auxiliary, Cooling, DHW, Heating) at weekly, peak and annual
' level, plus a zone summary record. No class holds logic or validation, so each property is
' whatever the caller assigns, with Nothing for an unset string and zero for an unset number.
' Every class except objEPCSysSum carries ComClass, which exposes it to COM clients.
Imports CYDAFEN.ReportGenerator.Data

Public Class objEPCSysSum
    Public Property Name As String
    Public Property Type As String
    Public Property ZoneName As String
    Public Property Area As Double
    Public Property MinFA As Double


End Class

''' <summary>
''' ComClass makes the compiler generate a COM interface from the public properties, so renaming or
''' removing one changes what COM callers see.
''' </summary>
<ComClass()>
Public Class objEPCWeeklyConsumption

    Public Property Name As String
    Public Property Week As Integer
    Public Property DisplacedElectricity As Double
    Public Property Lighting As Double
    Public Property Auxiliary As Double
    Public Property Cooling As Double
    Public Property DHW As Double
    Public Property Heating As Double


End Class

''' <summary>
''' Each category value has its own Day and Hour integers beside it; nothing here links the three,
''' so callers must set them together.
''' </summary>
<ComClass()>
Public Class objEPCPeakConsumption

    Public Property Name As String
    Public Property DisplacedElectricity As Double
    Public Property DisplacedElectricityDay As Integer
    Public Property DisplacedElectricityHour As Integer
    Public Property Lighting As Double
    Public Property LightingDay As Integer
    Public Property LightingHour As Integer
    Public Property Auxiliary As Double
    Public Property AuxiliaryDay As Integer
    Public Property AuxiliaryHour As Integer
    Public Property Cooling As Double
    Public Property CoolingDay As Integer
    Public Property CoolingHour As Integer
    Public Property DHW As Double
    Public Property DHWDay As Integer
    Public Property DHWHour As Integer
    Public Property Heating As Double
    Public Property HeatingDay As Integer
    Public Property HeatingHour As Integer

End Class

''' <summary>
''' Holds the same fields as objEPCAnnualConsumption plus Rating, but the two are separate types, so
''' a field added to one is not added to the other.
''' </summary>
<ComClass()>
Public Class objEPCAnnualCO2Emissions

    Public Property Name As String
    Public Property Area As Double
    Public Property DisplacedElectricity As Double
    Public Property Lighting As Double
    Public Property Auxiliary As Double
    Public Property Cooling As Double
    Public Property DHW As Double
    Public Property Heating As Double
    Public Property Rating As Double

End Class

<ComClass()>
Public Class objEPCAnnualConsumption

    Public Property Name As String
    Public Property Area As Double
    Public Property DisplacedElectricity As Double
    Public Property Lighting As Double
    Public Property Auxiliary As Double
    Public Property Cooling As Double
    Public Property DHW As Double
    Public Property Heating As Double

End Class
