' Plain data classes that carry names, values and image paths through the report generator, one
' flat record per row. Some classes are filled once through their constructors from TBDSchedule,
' TPD.System or TPD.PlantRoom objects, or from raw strings, and then only read. The others start
' empty and are filled through their property setters. The classes share no state with one
' another. The only cross-call coupling is the ByRef flag in one objTPDSystem constructor, which
' lets a caller name a component only on the first of several rows.
Imports System.Runtime.InteropServices

''' <summary>
''' Holds a named 24-hour on/off pattern as one read-only Boolean per hour. Once built, the values
''' cannot be changed. The parameterless constructor leaves Name as Nothing and every hour as False.
''' </summary>
Public Class objTPDFrequencyScheduleInfo

    Private _Name As String
    ''' <summary>
    ''' Hour fields are numbered from 1, while the source Values index starts at 0. So _HourN always
    ''' comes from Values(N - 1).
    ''' </summary>
    Private _Hour1 As Boolean
    Private _Hour2 As Boolean
    Private _Hour3 As Boolean
    Private _Hour4 As Boolean
    Private _Hour5 As Boolean
    Private _Hour6 As Boolean
    Private _Hour7 As Boolean
    Private _Hour8 As Boolean
    Private _Hour9 As Boolean
    Private _Hour10 As Boolean
    Private _Hour11 As Boolean
    Private _Hour12 As Boolean
    Private _Hour13 As Boolean
    Private _Hour14 As Boolean
    Private _Hour15 As Boolean
    Private _Hour16 As Boolean
    Private _Hour17 As Boolean
    Private _Hour18 As Boolean
    Private _Hour19 As Boolean
    Private _Hour20 As Boolean
    Private _Hour21 As Boolean
    Private _Hour22 As Boolean
    Private _Hour23 As Boolean
    Private _Hour24 As Boolean

    Public Sub New()

    End Sub
    ''' <summary>
    ''' Copies the schedule's name and its first 24 values. Values must hold entries at indices 0
    ''' through 23, and any entries past index 23 are ignored. Each hour is a separate field rather
    ''' than an array, so each hour can be read as its own named property.
    ''' </summary>
    Public Sub New(ByVal schedule As TBDSchedule)

        _Name = schedule.Name

        ' Values(0) becomes Hour1, Values(11) becomes Hour12, and Values(23) becomes Hour24.
        _Hour1 = schedule.Values(0)
        _Hour2 = schedule.Values(1)
        _Hour3 = schedule.Values(2)
        _Hour4 = schedule.Values(3)
        _Hour5 = schedule.Values(4)
        _Hour6 = schedule.Values(5)
        _Hour7 = schedule.Values(6)
        _Hour8 = schedule.Values(7)
        _Hour9 = schedule.Values(8)
        _Hour10 = schedule.Values(9)
        _Hour11 = schedule.Values(10)
        _Hour12 = schedule.Values(11)
        _Hour13 = schedule.Values(12)
        _Hour14 = schedule.Values(13)
        _Hour15 = schedule.Values(14)
        _Hour16 = schedule.Values(15)
        _Hour17 = schedule.Values(16)
        _Hour18 = schedule.Values(17)
        _Hour19 = schedule.Values(18)
        _Hour20 = schedule.Values(19)
        _Hour21 = schedule.Values(20)
        _Hour22 = schedule.Values(21)
        _Hour23 = schedule.Values(22)
        _Hour24 = schedule.Values(23)

    End Sub

    Public ReadOnly Property Name As String
        Get
            Return _Name
        End Get
    End Property
    Public ReadOnly Property Hour1 As Boolean
        Get
            Return _Hour1
        End Get
    End Property
    Public ReadOnly Property Hour2 As Boolean
        Get
            Return _Hour2
        End Get
    End Property
    Public ReadOnly Property Hour3 As Boolean
        Get
            Return _Hour3
        End Get
    End Property
    Public ReadOnly Property Hour4 As Boolean
        Get
            Return _Hour4
        End Get
    End Property
    Public ReadOnly Property Hour5 As Boolean
        Get
            Return _Hour5
        End Get
    End Property
    Public ReadOnly Property Hour6 As Boolean
        Get
            Return _Hour6
        End Get
    End Property
    Public ReadOnly Property Hour7() As Boolean
        Get
            Return _Hour7
        End Get
    End Property
    Public ReadOnly Property Hour8 As Boolean
        Get
            Return _Hour8
        End Get
    End Property
    Public ReadOnly Property Hour9 As Boolean
        Get
            Return _Hour9
        End Get
    End Property
    Public ReadOnly Property Hour10 As Boolean
        Get
            Return _Hour10
        End Get
    End Property
    Public ReadOnly Property Hour11 As Boolean
        Get
            Return _Hour11
        End Get
    End Property
    Public ReadOnly Property Hour12 As Boolean
        Get
            Return _Hour12
        End Get
    End Property
    Public ReadOnly Property Hour13 As Boolean
        Get
            Return _Hour13
        End Get
    End Property
    Public ReadOnly Property Hour14 As Boolean
        Get
            Return _Hour14
        End Get
    End Property
    Public ReadOnly Property Hour15 As Boolean
        Get
            Return _Hour15
        End Get
    End Property
    Public ReadOnly Property Hour16 As Boolean
        Get
            Return _Hour16
        End Get
    End Property
    Public ReadOnly Property Hour17 As Boolean
        Get
            Return _Hour17
        End Get
    End Property
    Public ReadOnly Property Hour18 As Boolean
        Get
            Return _Hour18
        End Get
    End Property
    Public ReadOnly Property Hour19 As Boolean
        Get
            Return _Hour19
        End Get
    End Property
    Public ReadOnly Property Hour20 As Boolean
        Get
            Return _Hour20
        End Get
    End Property
    Public ReadOnly Property Hour21 As Boolean
        Get
            Return _Hour21
        End Get
    End Property
    Public ReadOnly Property Hour22 As Boolean
        Get
            Return _Hour22
        End Get
    End Property
    Public ReadOnly Property Hour23 As Boolean
        Get
            Return _Hour23
        End Get
    End Property
    Public ReadOnly Property Hour24 As Boolean
        Get
            Return _Hour24
        End Get
    End Property

End Class

''' <summary>
''' Read-only record for one sized property of one component, with its category, parent, unit and
''' id. All seven values are supplied at construction, and no setter exists to change them
''' afterwards.
''' </summary>
<ComClass()> _
Public Class objTPDSizing

    Private CategoryField As String
    Private ParentNameField As String
    Private CompNameField As String
    Private CompPropField As String
    Private CompValField As Double
    Private CompUnitField As String
    Private guidField As String

    ''' <summary>
    ''' Arguments are assigned by position: cat, par, name, prop, val, unit, id. Six of them are
    ''' Strings, so passing two of them in the wrong order still compiles and silently swaps the
    ''' fields.
    ''' </summary>
    Sub New(ByVal cat As String, ByVal par As String, ByVal name As String, ByVal prop As String, ByVal val As Double, ByVal unit As String, ByVal id As String)
        CategoryField = cat : ParentNameField = par : CompNameField = name : CompPropField = prop : CompValField = val : CompUnitField = unit : guidField = id
    End Sub

    ''' <summary>
    ''' Returns everything after the first " :: " separator, or the whole name when the separator is
    ''' absent. For "AHU1 :: Fan", IndexOf gives 4, adding the separator length 4 gives 8, and
    ''' Substring(8) is "Fan". For "A :: B :: C", only the first separator is cut, leaving "B :: C".
    ''' A Nothing name throws at Contains.
    ''' </summary>
    Private Function RemoveParent(fullname As String) As String
        Dim res As String = fullname
        If (fullname.Contains(" :: ")) Then res = fullname.Substring(fullname.IndexOf(" :: ") + 4)
        Return res
    End Function
    ''' <summary>
    ''' Computed on every read from the stored component name. It does not use the separate Parent
    ''' value, so the stripped prefix and Parent can differ.
    ''' </summary>
    Public ReadOnly Property NameWithoutParent As String
        Get
            Return RemoveParent(CompNameField)
        End Get
    End Property
    Public ReadOnly Property Name As String
        Get
            Return CompNameField
        End Get
    End Property
    Public ReadOnly Property CompProp As String
        Get
            Return CompPropField
        End Get
    End Property
    Public ReadOnly Property CompVal As Double
        Get
            Return CompValField
        End Get
    End Property
    Public ReadOnly Property CompUnit As String
        Get
            Return CompUnitField
        End Get
    End Property
    Public ReadOnly Property Category As String
        Get
            Return CategoryField
        End Get
    End Property
    Public ReadOnly Property Parent As String
        Get
            Return ParentNameField
        End Get
    End Property
    Public ReadOnly Property GUID As String
        Get
            Return guidField
        End Get
    End Property
End Class

''' <summary>
''' Mutable record of heating, cooling, auxiliary, equipment and lighting figures for one name and
''' time. Until a setter is called, the strings are Nothing and the numbers are 0. Time is kept as
''' text, so any ordering by it is alphabetical.
''' </summary>
<ComClass()> _
Public Class objTPDCompare

    Private NameField As String
    Private TimeField As String
    Private HeatingField As Double
    Private CoolingField As Double
    Private AuxField As Double
    Private EquipField As Double
    Private LightField As Double

    Public Property Name As String
        Get
            Return NameField
        End Get
        Set(value As String)
            NameField = value
        End Set
    End Property

    Public Property Time As String
        Get
            Return TimeField
        End Get
        Set(value As String)
            TimeField = value
        End Set
    End Property

    Public Property Heating As Double
        Get
            Return HeatingField
        End Get
        Set(value As Double)
            HeatingField = value
        End Set
    End Property

    Public Property Cooling As Double
        Get
            Return CoolingField
        End Get
        Set(value As Double)
            CoolingField = value
        End Set
    End Property

    Public Property Auxiliary As Double
        Get
            Return AuxField
        End Get
        Set(value As Double)
            AuxField = value
        End Set
    End Property

    Public Property Equipment As Double
        Get
            Return EquipField
        End Get
        Set(value As Double)
            EquipField = value
        End Set
    End Property

    Public Property Lighting As Double
        Get
            Return LightField
        End Get
        Set(value As Double)
            LightField = value
        End Set
    End Property
End Class

''' <summary>
''' Pairs a display name with the path of an image file. Both are Nothing until set.
''' </summary>
<ComClass()> _
Public Class objTPDResults

    Private NameField As String
    Private ImagePathField As String

    Public Property Name As String
        Get
            Return NameField
        End Get
        Set(value As String)
            NameField = value
        End Set
    End Property
    Public Property ImagePath As String
        Get
            Return ImagePathField
        End Get
        Set(value As String)
            ImagePathField = value
        End Set
    End Property

End Class

''' <summary>
''' One row describing a system, or a plant room treated as a system, with an optional component
''' property attached. Which fields are filled depends on the constructor used. The component fields
''' are only set by the six-argument constructor, and SystemSchedule is set by none of them.
''' </summary>
<ComClass()> _
Public Class objTPDSystem

    'Variables for the objTPDSystem class
    Private SystemNameField As String
    Private SystemDescField As String
    Private SystemMultField As Double
    Private SystemSchdField As String
    Private SystemGUIDField As String
    Private SystemImagePathField As String
    Private ComponentNameField As String
    Private ComponentGUIDField As String
    Private ComponentPropField As String
    Private ComponentValuField As String

    Public Sub New()
    End Sub
    ''' <summary>
    ''' Copies the system's name, GUID, description and multiplicity, and stores the image path. The
    ''' component fields stay Nothing.
    ''' </summary>
    Public Sub New(ByVal sys As TPD.System, ByVal imgpath As String)
        SystemImagePathField = imgpath
        SystemNameField = sys.Name
        SystemGUIDField = sys.GUID
        SystemDescField = sys.Description
        SystemMultField = sys.Multiplicity
    End Sub
    ''' <summary>
    ''' The plant room supplies only a name here. The caller's index therefore stands in as the
    ''' SystemGUID text; for example, index 3 gives "3". Description is set to an empty string and
    ''' multiplicity to 1.
    ''' </summary>
    Public Sub New(ByVal plant As TPD.PlantRoom, ByVal imgpath As String, ByVal index As Integer)
        SystemImagePathField = imgpath
        SystemNameField = plant.Name
        SystemGUIDField = CStr(index)
        SystemDescField = ""
        SystemMultField = 1
    End Sub
    ''' <summary>
    ''' Builds one component-property row for a system. comp is typed as Object, so GetFullName and
    ''' GUID are resolved late-bound at run time, and an object lacking either member fails when the
    ''' call runs. first is ByRef: a caller that reuses one Boolean variable across a run of calls
    ''' gets the full name only on the first row. That variable is then False, so later rows get an
    ''' empty ComponentName but still carry GUID, property and value. When the argument is omitted,
    ''' a fresh True is used each time, so the name is always filled.
    ''' </summary>
    Public Sub New(ByVal sys As TPD.System, ByVal imgpath As String, ByVal comp As Object, ByVal prop As String, ByVal val As String, Optional ByRef first As Boolean = True)
        SystemImagePathField = imgpath
        SystemNameField = sys.Name
        SystemGUIDField = sys.GUID
        SystemDescField = sys.Description
        SystemMultField = sys.Multiplicity
        ' Start from an empty string rather than Nothing, so rows after the first show a blank
        ' component name.
        ComponentNameField = ""
        If (first) Then
            ComponentNameField = CStr(comp.GetFullName)
            ' first is True inside this branch, so this always writes False back to the caller's
            ' variable.
            first = Not first
        End If
        ' The GUID, property and value are set on every row, whether or not the name was written.
        ComponentGUIDField = CStr(comp.GUID)
        ComponentPropField = prop
        ComponentValuField = val
    End Sub


#Region "System Functions"
    Public Property SystemName() As String
        Get
            Return SystemNameField
        End Get
        Set(ByVal Value As String)
            Me.SystemNameField = Value
        End Set
    End Property
    Public Property SystemDescription() As String
        Get
            Return SystemDescField
        End Get
        Set(ByVal Value As String)
            Me.SystemDescField = Value
        End Set
    End Property
    Public Property SystemMultiplicity() As Double
        Get
            Return Me.SystemMultField
        End Get
        Set(ByVal Value As Double)
            Me.SystemMultField = Value
        End Set
    End Property
    ''' <summary>
    ''' No constructor assigns this field, so it stays Nothing unless a caller uses the setter.
    ''' </summary>
    Public Property SystemSchedule() As String
        Get
            Return Me.SystemSchdField
        End Get
        Set(ByVal Value As String)
            Me.SystemSchdField = Value
        End Set
    End Property
    ''' <summary>
    ''' For plant-room rows this holds the index text from the constructor rather than an identifier
    ''' read from the model.
    ''' </summary>
    Public Property SystemGUID() As String
        Get
            Return Me.SystemGUIDField
        End Get
        Set(ByVal Value As String)
            Me.SystemGUIDField = Value
        End Set
    End Property
    Public Property SystemImagePath() As String
        Get
            Return Me.SystemImagePathField
        End Get
        Set(ByVal Value As String)
            Me.SystemImagePathField = Value
        End Set
    End Property
#End Region

#Region "Component Functions"
    ''' <summary>
    ''' The row-building constructor leaves this empty on every row after the first when the caller
    ''' passes its flag ByRef.
    ''' </summary>
    Public Property ComponentName() As String
        Get
            Return Me.ComponentNameField
        End Get
        Set(ByVal Value As String)
            Me.ComponentNameField = Value
        End Set
    End Property
    Public Property ComponentGUID() As String
        Get
            Return Me.ComponentGUIDField
        End Get
        Set(ByVal Value As String)
            Me.ComponentGUIDField = Value
        End Set
    End Property
    Public Property ComponentPropertyName() As String
        Get
            Return Me.ComponentPropField
        End Get
        Set(ByVal Value As String)
            Me.ComponentPropField = Value
        End Set
    End Property
    Public Property ComponentPropertyValue() As String
        Get
            Return Me.ComponentValuField
        End Get
        Set(ByVal Value As String)
            Me.ComponentValuField = Value
        End Set
    End Property
#End Region

End Class
''' <summary>
''' Mutable record of fuel consumption, cost and CO2 for one named, identified item in one week.
''' Week is an Integer, and its range is not checked.
''' </summary>
<ComClass()> _
Public Class objTPDWeeklyFuel

    'Variables for the objTPDWeeklyFuel class
    Private GUIDField As String
    Private NameField As String
    Private WeekField As Integer
    Private ConsumptionField As Double
    Private CostField As Double
    Private CO2Field As Double

    Public Property Name As String
        Get
            Return NameField
        End Get
        Set(value As String)
            NameField = value
        End Set
    End Property

    Public Property GUID As String
        Get
            Return GUIDField
        End Get
        Set(value As String)
            GUIDField = value
        End Set
    End Property

    Public Property Week As Integer
        Get
            Return WeekField
        End Get
        Set(value As Integer)
            WeekField = value
        End Set
    End Property

    Public Property Consumption As Double
        Get
            Return ConsumptionField
        End Get
        Set(value As Double)
            ConsumptionField = value
        End Set
    End Property

    Public Property Cost As Double
        Get
            Return CostField
        End Get
        Set(value As Double)
            CostField = value
        End Set
    End Property

    Public Property CO2 As Double
        Get
            Return CO2Field
        End Get
        Set(value As Double)
            CO2Field = value
        End Set
    End Property
End Class

''' <summary>
''' Mutable record of consumption, demand, cost and generated amount for one named item and type in
''' one week. It has the same shape as objTPDMonthly, except that the period is an Integer week
''' instead of a month string.
''' </summary>
<ComClass()> _
Public Class objTPDWeekly

    'Variables for the objTPDWeekly class
    Private GUIDField As String
    Private NameField As String
    Private WeekField As Integer
    Private TypeField As String
    Private ConsumptionField As Double
    Private DemandField As Double
    Private CostField As Double
    Private GenField As Double

    Public Property Name As String
        Get
            Return NameField
        End Get
        Set(value As String)
            NameField = value
        End Set
    End Property
    Public Property Type As String
        Get
            Return TypeField
        End Get
        Set(value As String)
            TypeField = value
        End Set
    End Property
    Public Property GUID As String
        Get
            Return GUIDField
        End Get
        Set(value As String)
            GUIDField = value
        End Set
    End Property
    Public Property Week As Integer
        Get
            Return WeekField
        End Get
        Set(value As Integer)
            WeekField = value
        End Set
    End Property
    Public Property Consumption As Double
        Get
            Return ConsumptionField
        End Get
        Set(value As Double)
            ConsumptionField = value
        End Set
    End Property
    Public Property Demand As Double
        Get
            Return DemandField
        End Get
        Set(value As Double)
            DemandField = value
        End Set
    End Property
    Public Property Cost As Double
        Get
            Return CostField
        End Get
        Set(value As Double)
            CostField = value
        End Set
    End Property
    Public Property Generated As Double
        Get
            Return GenField
        End Get
        Set(value As Double)
            GenField = value
        End Set
    End Property

End Class
''' <summary>
''' Monthly counterpart of objTPDWeekly. Month is held as a String, so sorting by it orders the
''' values as text rather than in calendar order.
''' </summary>
<ComClass()> _
Public Class objTPDMonthly

    'Variables for the objTPDMonthly class
    Private GUIDField As String
    Private NameField As String
    Private MonthField As String
    Private TypeField As String
    Private ConsumptionField As Double
    Private DemandField As Double
    Private CostField As Double
    Private GenField As Double
    Public Property Name As String
        Get
            Return NameField
        End Get
        Set(value As String)
            NameField = value
        End Set
    End Property
    Public Property Type As String
        Get
            Return TypeField
        End Get
        Set(value As String)
            TypeField = value
        End Set
    End Property
    Public Property GUID As String
        Get
            Return GUIDField
        End Get
        Set(value As String)
            GUIDField = value
        End Set
    End Property
    Public Property Month As String
        Get
            Return MonthField
        End Get
        Set(value As String)
            MonthField = value
        End Set
    End Property
    Public Property Consumption As Double
        Get
            Return ConsumptionField
        End Get
        Set(value As Double)
            ConsumptionField = value
        End Set
    End Property
    Public Property Demand As Double
        Get
            Return DemandField
        End Get
        Set(value As Double)
            DemandField = value
        End Set
    End Property
    Public Property Cost As Double
        Get
            Return CostField
        End Get
        Set(value As Double)
            CostField = value
        End Set
    End Property
    Public Property Generated As Double
        Get
            Return GenField
        End Get
        Set(value As Double)
            GenField = value
        End Set
    End Property

End Class
''' <summary>
''' Generic name, value and peak record with a unit and a pair of colour names chosen from its
''' numeric id. Unlike most classes here, it does not carry the ComClass attribute.
''' </summary>
Public Class objTPDGeneric
    Private _Name As String
    Private _ID As String
    Private _Value As Double
    Private _Peak As Double
    Private _Unit As String
    Private _ColourA As String
    Private _ColourB As String

    Public Property Name As String
        Get
            Return _Name
        End Get
        Set(value As String)
            _Name = value
        End Set
    End Property

    Public Property ID As String
        Get
            Return _ID
        End Get
        Set(value As String)
            _ID = value
        End Set
    End Property

    Public Property Value As Double
        Get
            Return _Value
        End Get
        Set(value As Double)
            _Value = value
        End Set
    End Property

    Public Property Peak As Double
        Get
            Return _Peak
        End Get
        Set(value As Double)
            _Peak = value
        End Set
    End Property

    Public Property Unit As String
        Get
            Return _Unit
        End Get
        Set(value As String)
            _Unit = value
        End Set
    End Property

    Public Property ColourA As String
        Get
            Return _ColourA
        End Get
        Set(value As String)
            _ColourA = value
        End Set
    End Property

    Public Property ColourB As String
        Get
            Return _ColourB
        End Get
        Set(value As String)
            _ColourB = value
        End Set
    End Property


    ''' <summary>
    ''' Value and Peak arrive as text and are converted with CType, which parses using the current
    ''' culture. For example, "1.5" may parse differently where the decimal separator is a comma,
    ''' and non-numeric text throws InvalidCastException before any colour is set. IDInt is stored
    ''' as its string form and also selects the colours. For example, IDInt 2 gives ID "2", ColourA
    ''' "RoyalBlue" and ColourB "CornflowerBlue".
    ''' </summary>
    Public Sub New(ByVal nameStr As String, ByVal IDInt As Integer, ByVal unitStr As String, ByVal valueStr As String, ByVal peakStr As String)
        Name = nameStr
        Unit = unitStr
        Value = CType(valueStr, Double)
        Peak = CType(peakStr, Double)
        ID = CStr(IDInt)
        ' Ids 1 to 7 each map to a fixed pair of .NET named colours. Reusing an id reuses the same
        ' pair, so two records with the same id get identical colours.
        Select Case (IDInt)
            Case (1) : ColourA = "Firebrick" : ColourB = "IndianRed"            'Brown
            Case (2) : ColourA = "RoyalBlue" : ColourB = "CornflowerBlue"       'Blue
            Case (3) : ColourA = "LightSeaGreen" : ColourB = "Turquoise"        'Aqua
            Case (4) : ColourA = "Gold" : ColourB = "Khaki"                     'Yellow
            Case (5) : ColourA = "DarkOrchid" : ColourB = "Orchid"              'Purple
            Case (6) : ColourA = "DarkOrange" : ColourB = "SandyBrown"          'Orange
            Case (7) : ColourA = "ForestGreen" : ColourB = "LimeGreen"          'Green
            ' Any id outside 1 to 7, such as 0, 8 or a negative id, gets empty colour names rather
            ' than Nothing. Code reading these values must handle the empty strings.
            Case Else : ColourA = "" : ColourB = ""

        End Select
    End Sub

    ''' <summary>
    ''' Leaves every string as Nothing and Value and Peak at 0 until the setters are used.
    ''' </summary>
    Public Sub New()

    End Sub


End Class
