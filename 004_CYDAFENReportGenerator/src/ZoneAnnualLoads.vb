''' <summary>
''' Holds one zone's hourly results for a year in eight series (heating, cooling, occupancy,
''' lighting, equipment, solar, humidification and dehumidification), together with the zone's name,
''' GUID, multiplicity and floor area. Each series is a Single array indexed by hour of the year
''' from 1. The matching addTo method fills it one day at a time, copying 24 hourly values into that
''' day's slots. Each annual property hands out or replaces the whole array. A caller that reads it
''' therefore sees later day writes, and one that sets it swaps the storage the addTo method then
''' writes into.
''' </summary>
Public Class ZoneAnnualLoads

    ''' <summary>
    ''' tsdFileName and tsdNo are plain public fields with no property wrapper, and nothing in this
    ''' class reads them.
    ''' </summary>
    Public tsdFileName As String
    Public tsdNo As Integer
    Private _zoneName As String
    Private _GUID As String
    Private _Multiplicity As Integer
    Private _FloorArea As Double
    ''' <summary>
    ''' The upper bound 365 * 24 gives 8761 elements, indices 0 to 8760. The day methods write only
    ''' 1 to 8760, so index 0 is never written by them. The other seven arrays use the same layout.
    ''' </summary>
    Private heatingArray As Single() = New Single((365 * 24)) {}
    Private coolingArray As Single() = New Single((365 * 24)) {}
    Private occupancyArray As Single() = New Single((365 * 24)) {}
    Private lightingArray As Single() = New Single((365 * 24)) {}
    Private equipmentArray As Single() = New Single((365 * 24)) {}
    Private solarArray As Single() = New Single((365 * 24)) {}
    Private humidityArray As Single() = New Single((365 * 24)) {}
    Private dehumidityArray As Single() = New Single((365 * 24)) {}

    Public Property zoneName() As String
        Get
            Return Me._zoneName
        End Get
        Set(ByVal Value As String)
            Me._zoneName = Value
        End Set
    End Property

    Public Property GUID() As String
        Get
            Return Me._GUID
        End Get
        Set(ByVal value As String)
            Me._GUID = value
        End Set
    End Property

    Public Property Multiplicity() As Integer
        Get
            Return _Multiplicity
        End Get
        Set(ByVal Value As Integer)
            Me._Multiplicity = Value
        End Set
    End Property

    Public Property FloorArea() As Double
        Get
            Return Me._FloorArea
        End Get
        Set(ByVal Value As Double)
            Me._FloorArea = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the live array, not a copy. The setter stores the given reference, which must be a
    ''' Single array or the conversion to the field's type fails at runtime.
    ''' </summary>
    Public Property annualHeatingResults() As Array
        Get
            Return heatingArray
        End Get
        Set(ByVal value As Array)
            Me.heatingArray = value
        End Set
    End Property
    ''' <summary>
    ''' Overwrites, rather than sums, the 24 hours of a day numbered from 1. Day 1 fills indices 1
    ''' to 24 and day 2 fills 25 to 48, while the source is read at indices 1 to 24. A day outside 1
    ''' to 365 pushes i outside the array and throws, and the same holds for every addTo method
    ''' below.
    ''' </summary>
    Public Sub addToHeatingArray(ByVal array As Array, ByVal day As Integer)
        Dim j As Integer = 1
        For i As Integer = (day * 24 - 23) To (day * 24)
            ' CSng narrows each source element, so a Double loses precision and an element that
            ' cannot convert throws.
            heatingArray(i) = CSng(array(j))
            j += 1
        Next i
    End Sub

    Public Property annualCoolingResults() As Array
        Get
            Return coolingArray
        End Get
        Set(ByVal value As Array)
            Me.coolingArray = value
        End Set
    End Property
    Public Sub addToCoolingArray(ByVal array As Array, ByVal day As Integer)
        Dim j As Integer = 1
        For i As Integer = (day * 24 - 23) To (day * 24)
            coolingArray(i) = CSng(array(j))
            j += 1
        Next i
    End Sub

    Public Property annualOccupancyResults() As Array
        Get
            Return occupancyArray
        End Get
        Set(ByVal value As Array)
            Me.occupancyArray = value
        End Set
    End Property
    Public Sub addToOccupancyArray(ByVal array As Array, ByVal day As Integer)
        Dim j As Integer = 1
        For i As Integer = (day * 24 - 23) To (day * 24)
            occupancyArray(i) = CSng(array(j))
            j += 1
        Next i
    End Sub


    Public Property annualLightingResults() As Array
        Get
            Return lightingArray
        End Get
        Set(ByVal value As Array)
            Me.lightingArray = value
        End Set
    End Property
    Public Sub addToLightingArray(ByVal array As Array, ByVal day As Integer)
        Dim j As Integer = 1
        For i As Integer = (day * 24 - 23) To (day * 24)
            lightingArray(i) = CSng(array(j))
            j += 1
        Next i
    End Sub


    Public Property annualEquipmentResults() As Array
        Get
            Return equipmentArray
        End Get
        Set(ByVal value As Array)
            Me.equipmentArray = value
        End Set
    End Property
    Public Sub addToEquipmentArray(ByVal array As Array, ByVal day As Integer)
        Dim j As Integer = 1
        For i As Integer = (day * 24 - 23) To (day * 24)
            equipmentArray(i) = CSng(array(j))
            j += 1
        Next i
    End Sub

    Public Property annualSolarResults() As Array
        Get
            Return solarArray
        End Get
        Set(ByVal value As Array)
            Me.solarArray = value
        End Set
    End Property
    Public Sub addToSolarArray(ByVal array As Array, ByVal day As Integer)
        Dim j As Integer = 1
        For i As Integer = (day * 24 - 23) To (day * 24)
            solarArray(i) = CSng(array(j))
            j += 1
        Next i
    End Sub

    Public Property annualHumidityResults() As Array
        Get
            Return humidityArray
        End Get
        Set(ByVal value As Array)
            Me.humidityArray = value
        End Set
    End Property
    Public Sub addToHumidityArray(ByVal array As Array, ByVal day As Integer)
        Dim j As Integer = 1
        For i As Integer = (day * 24 - 23) To (day * 24)
            humidityArray(i) = CSng(array(j))
            j += 1
        Next i
    End Sub

    Public Property annualDehumidityResults() As Array
        Get
            Return dehumidityArray
        End Get
        Set(ByVal value As Array)
            Me.dehumidityArray = value
        End Set
    End Property
    Public Sub addToDehumidityArray(ByVal array As Array, ByVal day As Integer)
        Dim j As Integer = 1
        ' Same day-to-slot mapping as the other series: day 365 writes indices 8737 to 8760, the
        ' last slot of the array.
        For i As Integer = (day * 24 - 23) To (day * 24)
            dehumidityArray(i) = CSng(array(j))
            j += 1
        Next i
    End Sub
End Class
