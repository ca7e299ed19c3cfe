''' <summary>
''' One HVAC component in a report. It holds up to 27 property header and value pairs, up to 10
''' result header, value and unit triples, and a link to its owning system.
''' </summary>
Public Class objTPDComponentData


    ''' <summary>
    ''' Backs Name. It stays Nothing until Name is set, and the setter accepts any string, so empty
    ''' or repeated names are stored as given with no check.
    ''' </summary>
    Private nameField As String
    ''' <summary>
    ''' SystemName, SystemGUID and SystemImagePath read straight through this, so it must be set
    ''' before any of them is read.
    ''' </summary>
    Public parentObject As objTPDSystem 'Used to store the parent TPD system object e.g. used to add information to the component report


    ''' <summary>
    ''' Backs ComponentType. The string is kept exactly as assigned, and nothing in this class reads
    ''' or interprets it.
    ''' </summary>
    Private componentTypeField As String
    ''' <summary>
    ''' Backs ComponentGUID. It is a plain string, so nothing here checks its format or that it is
    ''' unique, and two components may hold the same value.
    ''' </summary>
    Private componentGUIDField As String
    ''' <summary>
    ''' An upper bound of 26 gives 27 slots, indices 0 to 26, one for each numbered ComponentHeader
    ''' and ComponentProperty pair below.
    ''' </summary>
    Private componentPropertyHeaderArray(26) As String
    ''' <summary>
    ''' This array runs parallel to componentPropertyHeaderArray and must keep the same upper bound
    ''' of 26, because the numbered pairs below index both arrays with the same constant. It is also
    ''' the only array that ComponentPropertyRead exposes by index.
    ''' </summary>
    Private componentPropertyArray(26) As String
    ''' <summary>
    ''' An upper bound of 9 gives 10 result slots, indices 0 to 9, one for each numbered result
    ''' triple below.
    ''' </summary>
    Private componentResultHeaderArray(9) As String
    ''' <summary>
    ''' This array runs parallel to componentResultHeaderArray and componentResultValueArray. All
    ''' three must keep the upper bound of 9, because each numbered result triple reads the same
    ''' index from all of them.
    ''' </summary>
    Private componentResultUnitStringArray(9) As String
    ''' <summary>
    ''' Result values are held as Double, not String, unlike every other slot array in this class.
    ''' No rounding or formatting is applied when they are stored or read back.
    ''' </summary>
    Private componentResultValueArray(9) As Double
    ''' <summary>
    ''' This backs ResultsSummary. It is stored and returned unchanged.
    ''' </summary>
    Private resultsSummaryBoolean As Boolean

    ''' <summary>
    ''' A plain stored name. Unlike SystemName, it belongs to this component itself and does not
    ''' depend on parentObject.
    ''' </summary>
    Public Property Name() As String
        Get
            Return nameField
        End Get
        Set(ByVal value As String)
            nameField = value
        End Set
    End Property

    Public ReadOnly Property SystemName() As String
        Get
            ' The value is not cached here. Each read goes to parentObject again, so a change to
            ' the parent, or a new parentObject, shows at the next read.
            Return parentObject.SystemName
        End Get
    End Property

    Public ReadOnly Property SystemGUID() As String
        Get
            ' This is the owning system's GUID read through the parent, not ComponentGUID, which
            ' is stored on this object itself.
            Return parentObject.SystemGUID
        End Get
    End Property

    Public ReadOnly Property SystemImagePath() As String
        Get
            ' The path comes from the parent system, so every component that shares one
            ' parentObject reports the same image path.
            Return parentObject.SystemImagePath
        End Get
    End Property

    ''' <summary>
    ''' Free-form type text, stored and returned unchanged. No list of allowed values is enforced
    ''' here.
    ''' </summary>
    Public Property ComponentType() As String
        Get
            Return componentTypeField
        End Get
        Set(ByVal value As String)
            componentTypeField = value
        End Set
    End Property

    ''' <summary>
    ''' Stored and returned unchanged. It is separate from SystemGUID, which is read through
    ''' parentObject.
    ''' </summary>
    Public Property ComponentGUID() As String
        Get
            Return componentGUIDField
        End Get
        Set(ByVal value As String)
            componentGUIDField = value
        End Set
    End Property


    ''' <summary>
    ''' As the Default property, it lets a caller write component(3) = "Flow" to set header 3. An
    ''' index outside 0 to 26 throws IndexOutOfRangeException. Slots never set read back as Nothing.
    ''' </summary>
    Default WriteOnly Property ComponentHeaderSet(ByVal i As Integer) As String
        Set(ByVal value As String)
            ' Writing a header leaves the property value at the same index untouched, so header
            ' and value are linked only by sharing an index. A second write to the same index
            ' overwrites the first without warning.
            componentPropertyHeaderArray(i) = value
        End Set
    End Property


    ''' <summary>
    ''' The index range is 0 to 26. Each value pairs with the header at the same index.
    ''' </summary>
    WriteOnly Property ComponentPropertySet(ByVal i As Integer) As String
        Set(ByVal value As String)
            ' Example: component(3) = "Flow" followed by ComponentPropertySet(3) = "250" makes
            ' ComponentHeader3 return "Flow" and ComponentProperty3 return "250". An index outside
            ' 0 to 26 throws IndexOutOfRangeException.
            componentPropertyArray(i) = value
        End Set
    End Property

    ''' <summary>
    ''' Only property values can be read by index. Headers and results are read through the numbered
    ''' properties.
    ''' </summary>
    ReadOnly Property ComponentPropertyRead(ByVal i As Integer) As String
        Get
            ' The index is used directly, so a value outside 0 to 26 throws
            ' IndexOutOfRangeException. A slot that was never set returns Nothing rather than an
            ' empty string.
            Return componentPropertyArray(i)
        End Get
    End Property

    ''' <summary>
    ''' The index range is 0 to 9. The header, unit and value at the same index form one result.
    ''' </summary>
    WriteOnly Property ComponentResultsHeaderSet(ByVal i As Integer) As String
        Set(ByVal value As String)
            ' A result header is stored apart from its value and unit, so setting it alone leaves
            ' value 0 and unit Nothing at that index. An index outside 0 to 9 throws
            ' IndexOutOfRangeException.
            componentResultHeaderArray(i) = value
        End Set
    End Property

    ''' <summary>
    ''' The index range is 0 to 9. Each unit string belongs to the result value at the same index.
    ''' </summary>
    WriteOnly Property ComponentResultsUnitStringSet(ByVal i As Integer) As String
        Set(ByVal value As String)
            ' Overwrites any earlier unit at the same index. A slot never set reads back as
            ' Nothing through the matching ComponentResultsUnitString property.
            componentResultUnitStringArray(i) = value
        End Set
    End Property


    ''' <summary>
    ''' The index range is 0 to 9. A result slot never set reads back as 0.
    ''' </summary>
    WriteOnly Property componentResultValueSet(ByVal i As Integer) As Double
        Set(ByVal value As Double)
            ' Example: componentResultValueSet(2) = 12.5 with ComponentResultsUnitStringSet(2) =
            ' "kW" makes componentResultValue2 return 12.5 and ComponentResultsUnitString2 return
            ' "kW". An index outside 0 to 9 throws IndexOutOfRangeException.
            componentResultValueArray(i) = value
        End Set
    End Property

    ''' <summary>
    ''' Each slot has its own fixed-name property so a consumer can reach it without an index.
    ''' Adding a slot means enlarging the arrays and adding a matching header and property pair
    ''' here.
    ''' </summary>
    Public ReadOnly Property ComponentHeader0() As String
        Get
            ' The index is a fixed constant inside the array bounds, so these numbered readers
            ' never throw. They return Nothing for headers that were never written.
            Return componentPropertyHeaderArray(0)
        End Get
    End Property
    ''' <summary>
    ''' This returns the same element as ComponentPropertyRead(0). The two ways of reading a
    ''' property value always agree.
    ''' </summary>
    Public ReadOnly Property ComponentProperty0() As String
        Get
            Return componentPropertyArray(0)
        End Get
    End Property
    Public ReadOnly Property ComponentHeader1() As String
        Get
            Return componentPropertyHeaderArray(1)
        End Get
    End Property
    Public ReadOnly Property ComponentProperty1() As String
        Get
            Return componentPropertyArray(1)
        End Get
    End Property
    Public ReadOnly Property ComponentHeader2() As String
        Get
            Return componentPropertyHeaderArray(2)
        End Get
    End Property
    Public ReadOnly Property ComponentProperty2() As String
        Get
            Return componentPropertyArray(2)
        End Get
    End Property
    Public ReadOnly Property ComponentHeader3() As String
        Get
            Return componentPropertyHeaderArray(3)
        End Get
    End Property
    Public ReadOnly Property ComponentProperty3() As String
        Get
            Return componentPropertyArray(3)
        End Get
    End Property
    Public ReadOnly Property ComponentHeader4() As String
        Get
            Return componentPropertyHeaderArray(4)
        End Get
    End Property
    Public ReadOnly Property ComponentProperty4() As String
        Get
            Return componentPropertyArray(4)
        End Get
    End Property
    Public ReadOnly Property ComponentHeader5() As String
        Get
            Return componentPropertyHeaderArray(5)
        End Get
    End Property
    Public ReadOnly Property ComponentProperty5() As String
        Get
            Return componentPropertyArray(5)
        End Get
    End Property
    Public ReadOnly Property ComponentHeader6() As String
        Get
            Return componentPropertyHeaderArray(6)
        End Get
    End Property
    Public ReadOnly Property ComponentProperty6() As String
        Get
            Return componentPropertyArray(6)
        End Get
    End Property
    Public ReadOnly Property ComponentHeader7() As String
        Get
            Return componentPropertyHeaderArray(7)
        End Get
    End Property
    Public ReadOnly Property ComponentProperty7() As String
        Get
            Return componentPropertyArray(7)
        End Get
    End Property
    Public ReadOnly Property ComponentHeader8() As String
        Get
            Return componentPropertyHeaderArray(8)
        End Get
    End Property
    Public ReadOnly Property ComponentProperty8() As String
        Get
            Return componentPropertyArray(8)
        End Get
    End Property
    Public ReadOnly Property ComponentHeader9() As String
        Get
            Return componentPropertyHeaderArray(9)
        End Get
    End Property
    Public ReadOnly Property ComponentProperty9() As String
        Get
            Return componentPropertyArray(9)
        End Get
    End Property
    ''' <summary>
    ''' From here on, property slots go beyond the ten result slots. Property and result indices
    ''' live in separate arrays and have no relation to each other.
    ''' </summary>
    Public ReadOnly Property ComponentHeader10() As String
        Get
            Return componentPropertyHeaderArray(10)
        End Get
    End Property
    Public ReadOnly Property ComponentProperty10() As String
        Get
            Return componentPropertyArray(10)
        End Get
    End Property
    Public ReadOnly Property ComponentHeader11() As String
        Get
            Return componentPropertyHeaderArray(11)
        End Get
    End Property
    Public ReadOnly Property ComponentProperty11() As String
        Get
            Return componentPropertyArray(11)
        End Get
    End Property
    Public ReadOnly Property ComponentHeader12() As String
        Get
            Return componentPropertyHeaderArray(12)
        End Get
    End Property
    Public ReadOnly Property ComponentProperty12() As String
        Get
            Return componentPropertyArray(12)
        End Get
    End Property
    Public ReadOnly Property ComponentHeader13() As String
        Get
            Return componentPropertyHeaderArray(13)
        End Get
    End Property
    Public ReadOnly Property ComponentProperty13() As String
        Get
            Return componentPropertyArray(13)
        End Get
    End Property
    Public ReadOnly Property ComponentHeader14() As String
        Get
            Return componentPropertyHeaderArray(14)
        End Get
    End Property
    Public ReadOnly Property ComponentProperty14() As String
        Get
            Return componentPropertyArray(14)
        End Get
    End Property
    Public ReadOnly Property ComponentHeader15() As String
        Get
            Return componentPropertyHeaderArray(15)
        End Get
    End Property
    Public ReadOnly Property ComponentProperty15() As String
        Get
            Return componentPropertyArray(15)
        End Get
    End Property
    Public ReadOnly Property ComponentHeader16() As String
        Get
            Return componentPropertyHeaderArray(16)
        End Get
    End Property
    Public ReadOnly Property ComponentProperty16() As String
        Get
            Return componentPropertyArray(16)
        End Get
    End Property
    Public ReadOnly Property ComponentHeader17() As String
        Get
            Return componentPropertyHeaderArray(17)
        End Get
    End Property
    Public ReadOnly Property ComponentProperty17() As String
        Get
            Return componentPropertyArray(17)
        End Get
    End Property
    Public ReadOnly Property ComponentHeader18() As String
        Get
            Return componentPropertyHeaderArray(18)
        End Get
    End Property
    Public ReadOnly Property ComponentProperty18() As String
        Get
            Return componentPropertyArray(18)
        End Get
    End Property
    Public ReadOnly Property ComponentHeader19() As String
        Get
            Return componentPropertyHeaderArray(19)
        End Get
    End Property
    Public ReadOnly Property ComponentProperty19() As String
        Get
            Return componentPropertyArray(19)
        End Get
    End Property
    Public ReadOnly Property ComponentHeader20() As String
        Get
            Return componentPropertyHeaderArray(20)
        End Get
    End Property
    Public ReadOnly Property ComponentProperty20() As String
        Get
            Return componentPropertyArray(20)
        End Get
    End Property
    Public ReadOnly Property ComponentHeader21() As String
        Get
            Return componentPropertyHeaderArray(21)
        End Get
    End Property
    Public ReadOnly Property ComponentProperty21() As String
        Get
            Return componentPropertyArray(21)
        End Get
    End Property
    Public ReadOnly Property ComponentHeader22() As String
        Get
            Return componentPropertyHeaderArray(22)
        End Get
    End Property
    Public ReadOnly Property ComponentProperty22() As String
        Get
            Return componentPropertyArray(22)
        End Get
    End Property
    Public ReadOnly Property ComponentHeader23() As String
        Get
            Return componentPropertyHeaderArray(23)
        End Get
    End Property
    Public ReadOnly Property ComponentProperty23() As String
        Get
            Return componentPropertyArray(23)
        End Get
    End Property
    Public ReadOnly Property ComponentHeader24() As String
        Get
            Return componentPropertyHeaderArray(24)
        End Get
    End Property
    Public ReadOnly Property ComponentProperty24() As String
        Get
            Return componentPropertyArray(24)
        End Get
    End Property

    Public ReadOnly Property ComponentHeader25() As String
        Get
            Return componentPropertyHeaderArray(25)
        End Get
    End Property
    Public ReadOnly Property ComponentProperty25() As String
        Get
            Return componentPropertyArray(25)
        End Get
    End Property
    Public ReadOnly Property ComponentHeader26() As String
        Get
            ' Index 26 is the upper bound of both property arrays, so this header and the property
            ' after it form the last pair.
            Return componentPropertyHeaderArray(26)
        End Get
    End Property
    Public ReadOnly Property ComponentProperty26() As String
        Get
            Return componentPropertyArray(26)
        End Get
    End Property

    ''' <summary>
    ''' Result slots are read back as triples of header, value and unit that share one index.
    ''' </summary>
    Public ReadOnly Property ComponentResultsHeader0() As String
        Get
            ' The property triple readers and the result triple readers share no storage, so
            ' result header 0 is unrelated to ComponentHeader0.
            Return componentResultHeaderArray(0)
        End Get
    End Property
    ''' <summary>
    ''' This reads 0 when result slot 0 was never set, the same as a real zero result.
    ''' </summary>
    Public ReadOnly Property componentResultValue0() As Double
        Get
            ' There is no separate flag marking a slot as used. A caller that needs to tell an
            ' empty slot from a zero result can only check whether the header or unit at the same
            ' index is Nothing.
            Return componentResultValueArray(0)
        End Get
    End Property
    Public ReadOnly Property ComponentResultsUnitString0() As String
        Get
            ' Unlike the value at this index, an unset unit string reads back as Nothing, not as a
            ' default text.
            Return componentResultUnitStringArray(0)
        End Get
    End Property
    Public ReadOnly Property ComponentResultsHeader1() As String
        Get
            Return componentResultHeaderArray(1)
        End Get
    End Property
    Public ReadOnly Property componentResultValue1() As Double
        Get
            Return componentResultValueArray(1)
        End Get
    End Property
    Public ReadOnly Property ComponentResultsUnitString1() As String
        Get
            Return componentResultUnitStringArray(1)
        End Get
    End Property
    Public ReadOnly Property ComponentResultsHeader2() As String
        Get
            Return componentResultHeaderArray(2)
        End Get
    End Property

    Public ReadOnly Property componentResultValue2() As Double
        Get
            Return componentResultValueArray(2)
        End Get
    End Property
    Public ReadOnly Property ComponentResultsUnitString2() As String
        Get
            Return componentResultUnitStringArray(2)
        End Get
    End Property
    Public ReadOnly Property ComponentResultsHeader3() As String
        Get
            Return componentResultHeaderArray(3)
        End Get
    End Property
    Public ReadOnly Property componentResultValue3() As Double
        Get
            Return componentResultValueArray(3)
        End Get
    End Property
    Public ReadOnly Property ComponentResultsUnitString3() As String
        Get
            Return componentResultUnitStringArray(3)
        End Get
    End Property
    Public ReadOnly Property ComponentResultsHeader4() As String
        Get
            Return componentResultHeaderArray(4)
        End Get
    End Property
    Public ReadOnly Property componentResultValue4() As Double
        Get
            Return componentResultValueArray(4)
        End Get
    End Property
    Public ReadOnly Property ComponentResultsUnitString4() As String
        Get
            Return componentResultUnitStringArray(4)
        End Get
    End Property
    Public ReadOnly Property ComponentResultsHeader5() As String
        Get
            Return componentResultHeaderArray(5)
        End Get
    End Property
    Public ReadOnly Property componentResultValue5() As Double
        Get
            Return componentResultValueArray(5)
        End Get
    End Property
    Public ReadOnly Property ComponentResultsUnitString5() As String
        Get
            Return componentResultUnitStringArray(5)
        End Get
    End Property
    Public ReadOnly Property ComponentResultsHeader6() As String
        Get
            Return componentResultHeaderArray(6)
        End Get
    End Property
    Public ReadOnly Property componentResultValue6() As Double
        Get
            Return componentResultValueArray(6)
        End Get
    End Property
    Public ReadOnly Property ComponentResultsUnitString6() As String
        Get
            Return componentResultUnitStringArray(6)
        End Get
    End Property
    Public ReadOnly Property ComponentResultsHeader7() As String
        Get
            Return componentResultHeaderArray(7)
        End Get
    End Property
    Public ReadOnly Property componentResultValue7() As Double
        Get
            Return componentResultValueArray(7)
        End Get
    End Property
    Public ReadOnly Property ComponentResultsUnitString7() As String
        Get
            Return componentResultUnitStringArray(7)
        End Get
    End Property
    Public ReadOnly Property ComponentResultsHeader8() As String
        Get
            Return componentResultHeaderArray(8)
        End Get
    End Property
    Public ReadOnly Property componentResultValue8() As Double
        Get
            Return componentResultValueArray(8)
        End Get
    End Property
    Public ReadOnly Property ComponentResultsUnitString8() As String
        Get
            Return componentResultUnitStringArray(8)
        End Get
    End Property
    Public ReadOnly Property ComponentResultsHeader9() As String
        Get
            Return componentResultHeaderArray(9)
        End Get
    End Property
    Public ReadOnly Property componentResultValue9() As Double
        Get
            Return componentResultValueArray(9)
        End Get
    End Property
    Public ReadOnly Property ComponentResultsUnitString9() As String
        Get
            ' Index 9 is the upper bound of all three result arrays, so this is the last result
            ' slot.
            Return componentResultUnitStringArray(9)
        End Get
    End Property

    ''' <summary>
    ''' This flag is stored and returned as given. Nothing in this class reads it.
    ''' </summary>
    Public Property ResultsSummary() As Boolean
        Get
            ' The parentheses do not change the result. The stored flag is returned as is, and it
            ' is False until the setter runs.
            Return (resultsSummaryBoolean)
        End Get
        Set(ByVal value As Boolean)
            ' Any later assignment replaces the earlier flag. The class keeps no history of
            ' earlier values.
            resultsSummaryBoolean = value
        End Set
    End Property

End Class
