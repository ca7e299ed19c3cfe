' Wraps zone options in a class that supplies display text and descriptions from the project
' resources, and holds the settings for a frequency report. The live options class keeps component
' objects and a schedule dictionary. ToSerialisableXMLClass copies it into a flat twin class,
' which replaces each component with its GUID string and each dictionary entry with a
' SerialisableKeyValuePair, leaving only strings, numbers, enums and lists.
Imports CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components
Imports CYDAFEN.ReportGenerator.Data.ResultExtraction.Extensions
Imports CYDAFEN.ReportGenerator.Data.ResultExtraction
Imports CYDAFEN.ReportGenerator.Data.ResultClasses
Imports CYDAFEN.ReportGenerator.Data

''' <summary>
''' Holds one ConnectedZoneOption so that the option can give its text through ToString and its
''' longer explanation through GetDescription.
''' </summary>
Class ConnectedZoneOptionObj
    Property ZoneOption As ConnectedZoneOption
    Sub New(o As ConnectedZoneOption)
        ZoneOption = o
    End Sub

    ''' <summary>
    ''' Maps each of the fifteen listed options to a resource string. Any other value, including one
    ''' added to the enum later, returns fixed English text instead. A new option therefore needs a
    ''' case here and in GetDescription.
    ''' </summary>
    Public Overrides Function ToString() As String
        Select Case ZoneOption
            Case ConnectedZoneOption.OccupancySensible
                Return My.Resources.tpdFreq_OccupancySensible
            Case ConnectedZoneOption.OccupancyLatent
                Return My.Resources.tpdFreq_OccupancyLatent
            Case ConnectedZoneOption.EquipmentSensible
                Return My.Resources.tpdFreq_EquipmentSensible
            Case ConnectedZoneOption.EquipmentLatent
                Return My.Resources.tpdFreq_EquipmentLatent
            Case ConnectedZoneOption.OccupancySensibleSchedule
                Return My.Resources.tpdFreq_OccupancySensibleSchedule
            Case ConnectedZoneOption.OccupancyLatentSchedule
                Return My.Resources.tpdFreq_OccupancyLatentSchedule
            Case ConnectedZoneOption.EquipmentSensibleSchedule
                Return My.Resources.tpdFreq_EquipmentSensibleSchedule
            Case ConnectedZoneOption.EquipmentLatentSchedule
                Return My.Resources.tpdFreq_EquipmentLatentSchedule
            Case ConnectedZoneOption.VentilationSchedule
                Return My.Resources.tpdFreq_VentilationSchedule
            Case ConnectedZoneOption.InfiltrationSchedule
                Return My.Resources.tpdFreq_InfiltrationSchedule
            Case ConnectedZoneOption.PollutantSchedule
                Return My.Resources.tpdFreq_PollutantSchedule
            Case ConnectedZoneOption.UpperLimitSchedule
                Return My.Resources.tpdFreq_UpperLimitSchedule
            Case ConnectedZoneOption.LowerLimitSchedule
                Return My.Resources.tpdFreq_LowerLimitSchedule
            Case ConnectedZoneOption.HumidityUpperLimitSchedule
                Return My.Resources.tpdFreq_HumidityUpperLimitSchedule
            Case ConnectedZoneOption.HumidityLowerLimitSchedule
                Return My.Resources.tpdFreq_HumidityLowerLimitSchedule
            Case Else
                Return "Not Implemented"
        End Select
    End Function

    ''' <summary>
    ''' Uses the same fifteen cases as ToString but reads the description resources. Its fallback
    ''' text differs slightly from the one in ToString, with a lower-case "i" and a full stop.
    ''' </summary>
    Function GetDescription() As String
        Select Case ZoneOption
            Case ConnectedZoneOption.OccupancySensible
                Return My.Resources.TPDFreq_OccupancySensibleDesc
            Case ConnectedZoneOption.OccupancyLatent
                Return My.Resources.TPDFreq_OccupancyLatentDesc
            Case ConnectedZoneOption.EquipmentSensible
                Return My.Resources.TPDFreq_EquipmentSensibleDesc
            Case ConnectedZoneOption.EquipmentLatent
                Return My.Resources.TPDFreq_EquipmentLatentDesc
            Case ConnectedZoneOption.OccupancySensibleSchedule
                Return My.Resources.TPDFreq_OccupancySensibleScheduleDesc
            Case ConnectedZoneOption.OccupancyLatentSchedule
                Return My.Resources.TPDFreq_OccupancyLatentScheduleDesc
            Case ConnectedZoneOption.EquipmentSensibleSchedule
                Return My.Resources.TPDFreq_EquipmentSensibleScheduleDesc
            Case ConnectedZoneOption.EquipmentLatentSchedule
                Return My.Resources.TPDFreq_EquipmentLatentScheduleDesc
            Case ConnectedZoneOption.VentilationSchedule
                Return My.Resources.TPDFreq_VentilationScheduleDesc
            Case ConnectedZoneOption.InfiltrationSchedule
                Return My.Resources.TPDFreq_InfiltrationScheduleDesc
            Case ConnectedZoneOption.PollutantSchedule
                Return My.Resources.TPDFreq_PollutantScheduleDesc
            Case ConnectedZoneOption.UpperLimitSchedule
                Return My.Resources.TPDFreq_UpperLimitScheduleDesc
            Case ConnectedZoneOption.LowerLimitSchedule
                Return My.Resources.TPDFreq_LowerLimitScheduleDesc
            Case ConnectedZoneOption.HumidityUpperLimitSchedule
                Return My.Resources.TPDFreq_HumidityUpperLimitScheduleDesc
            Case ConnectedZoneOption.HumidityLowerLimitSchedule
                Return My.Resources.TPDFreq_HumidityLowerLimitScheduleDesc
            Case Else
                Return "Not implemented."
        End Select
    End Function
End Class

''' <summary>
''' Holds the report settings in their working form, with component objects rather than identifiers.
''' </summary>
Public Class TPDFrequencyReportOptions
    ''' <summary>
    ''' Only the GUID of each component is kept when converting, so any other component state is
    ''' lost in the XML form.
    ''' </summary>
    Public SelectedComponents As New List(Of IComponent)

    Public Components As New List(Of IComponent)

    Public ResultType As Data.Enums.SystemsResultType

    ''' <summary>
    ''' Defaults to False, so peak data is left out unless it is switched on.
    ''' </summary>
    Public OutputPeakData As Boolean = False

    Public FrequencyType As TPDFrequencyReportType

    Public ComparisonType As TPDComparisonType

    Public StartValue As Double

    Public EndValue As Double

    Public Band As Double

    Public GroupingOption As TPDFrequencyGroupingOption

    Public StartDay As Integer

    Public EndDay As Integer

    ''' <summary>
    ''' Schedule entries are keyed by string. Keys are unique here, which holds only while the data
    ''' stays a dictionary.
    ''' </summary>
    Public Schedules As New Dictionary(Of String, String)

    Public ScheduleType As TPDFrequencyScheduleOption

    Public TBDScheduleOption As ConnectedZoneOption

    ''' <summary>
    ''' Builds a new object on each call. Lists keep their order and any duplicates.
    ''' SelectedComponents, Components and Schedules must not be Nothing, because For Each over
    ''' Nothing throws a NullReferenceException.
    ''' </summary>
    Function ToSerialisableXMLClass() As TPDFrequencyReportXML
        Dim x As New TPDFrequencyReportXML()

        ' For example, two selected components give two GUID strings in the same order.
        For Each component In SelectedComponents
            x.SelectedComponentGUIDs.Add(component.GUID)
        Next

        For Each component In Components
            x.ComponentGUIDs.Add(component.GUID)
        Next

        ' Enum, Boolean and numeric settings are copied by value, so later changes to these
        ' options don't reach the returned object.
        x.ResultType = ResultType
        x.OutputPeakData = OutputPeakData
        x.FrequencyType = FrequencyType
        x.ComparisonType = ComparisonType
        x.StartValue = StartValue
        x.EndValue = EndValue
        x.Band = Band
        x.GroupingOption = GroupingOption
        x.StartDay = StartDay
        x.EndDay = EndDay
        x.ScheduleType = ScheduleType
        x.TBDScheduleOption = TBDScheduleOption

        ' Each entry becomes one pair in dictionary enumeration order. For example, a key "A" with
        ' value "B" becomes a pair with Key "A" and Value "B".
        For Each item In Schedules
            x.Schedules.Add(New SerialisableKeyValuePair(Of String, String)(item))
        Next

        Return x
    End Function
End Class

''' <summary>
''' Mirrors the options class field for field, but uses GUID strings for components and a list of
''' pairs for schedules.
''' </summary>
Public Class TPDFrequencyReportXML
    Public SelectedComponentGUIDs As New List(Of String)

    Public ComponentGUIDs As New List(Of String)

    Public ResultType As Data.Enums.SystemsResultType

    Public OutputPeakData As Boolean = False

    Public FrequencyType As TPDFrequencyReportType

    Public ComparisonType As TPDComparisonType

    Public StartValue As Double

    Public EndValue As Double

    Public Band As Double

    Public GroupingOption As TPDFrequencyGroupingOption

    Public StartDay As Integer

    Public EndDay As Integer

    Public ScheduleType As TPDFrequencyScheduleOption

    Public TBDScheduleOption As ConnectedZoneOption

    ''' <summary>
    ''' A list of pairs does not enforce unique keys the way the source dictionary does.
    ''' </summary>
    Public Schedules As New List(Of SerialisableKeyValuePair(Of String, String))
End Class

''' <summary>
''' Gives Key and Value settable properties, unlike KeyValuePair, whose properties are read-only.
''' Being a structure, it is copied on assignment.
''' </summary>
<Serializable>
Public Structure SerialisableKeyValuePair(Of K, V)
    Property Key As K
    Property Value As V

    ''' <summary>
    ''' Copies both parts of the pair. The implicit parameterless constructor of a structure leaves
    ''' Key and Value at their defaults.
    ''' </summary>
    Sub New(pair As KeyValuePair(Of K, V))
        Key = pair.Key
        Value = pair.Value
    End Sub
End Structure
