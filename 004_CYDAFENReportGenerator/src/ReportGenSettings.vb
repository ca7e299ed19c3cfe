Imports System.Xml.Serialization

''' <summary>
''' Annual loads report settings, read and written by XmlSerializer. Each output count is kept both
''' as an integer and as a string. ALZoneItemList is written as repeated ALZoneItem elements with no
''' wrapping element. Renaming an XmlElement changes the file layout, and existing files stop
''' loading into that member.
''' </summary>
Public Class ALXMLItem
    ''' <summary>
    ''' Monthly Output Count Integer
    ''' </summary>
    ''' <remarks></remarks>
    Public Property MonthlyOutputInteger As Integer
    ''' <summary>
    ''' Monthly Output Count String
    ''' </summary>
    ''' <remarks></remarks>
    Public Property MonthlyOutput As String
    ''' <summary>
    ''' Weekly Output Count Integer
    ''' </summary>
    ''' <remarks></remarks>
    Public Property WeeklyOutputInteger As Integer
    ''' <summary>
    ''' Weekly Output Count String
    ''' </summary>
    ''' <remarks></remarks>
    Public Property WeeklyOutput As String
    ''' <summary>
    ''' Daily Output Count Integer
    ''' </summary>
    ''' <remarks></remarks>
    Public Property DailyOutputInteger As Integer
    ''' <summary>
    ''' Daily Output Count String
    ''' </summary>
    ''' <remarks></remarks>
    Public Property DailyOutput As String
    ''' <summary>
    ''' perUnitArea
    ''' </summary>
    ''' <remarks></remarks>
    Public Property perUnitArea As Boolean
    ''' <summary>
    ''' Annual Loads Zones
    ''' </summary>
    ''' <remarks></remarks>
    <XmlElement("ALZoneItem")> _
    Public Property ALZoneItemList As List(Of pnlTSDAnnualLoads.ZoneItem)
End Class

Public Class BB101ZoneItemXmlList

    ''' <summary>
    ''' Public field rather than property; XmlSerializer writes public fields too. The New
    ''' initialiser means the list is never Nothing before loading.
    ''' </summary>
    <XmlElement("BB101ZoneItem")> _
    Public xmldatalist As New List(Of pnlBB101.ZoneItem)()

End Class

''' <summary>
''' The element name NonZoneInputs is also used by the shading and percentile classes. Each class
''' keeps its own XML, so the names do not clash.
''' </summary>
Public Class BB101_2016XMLItem
    ''' <summary>
    ''' BB101_2016Arg
    ''' </summary>
    ''' <remarks></remarks>
    <XmlElement("NonZoneInputs")> _
    Public Property BB101_2016Args As pnlBB101_2016ArgClass
    ''' <summary>
    ''' BB101_2016 Zones
    ''' </summary>
    ''' <remarks></remarks>
    <XmlElement("BB101_2016ZoneItem")> _
    Public Property BB101_2016ZoneItemList As List(Of pnlBB101_2016.ZoneItem)
End Class

Public Class DaylightFactorRangesXMLItem
    Public Property groupByZones As Boolean
    ''' <summary>
    ''' Zone items are flattened into repeated DFZoneItem elements.
    ''' </summary>
    <XmlElement("DFZoneItem")> _
    Public Property DFZoneItemList As List(Of pnlDaylightFactorRanges.ZoneItem)
End Class

Public Class DaylightReportXMLItem
    ''' <summary>
    ''' Declared as fields, not properties. XmlSerializer handles both the same way.
    ''' </summary>
    <XmlElement("NonZoneElements")> _
    Public DaylightReportArgsClass As pnlDaylightReportArgsClass

    ''' <summary>
    ''' DaylightReport zone list
    ''' </summary>
    ''' <remarks></remarks>
    <XmlElement("DaylightReportZoneItem")> _
    Public DaylightReportZoneList As List(Of pnlDaylightReport.ZoneItem)
End Class

Public Class DFESXMLItem
    Public Property CustomWindSpeeds As Boolean
    Public Property WeatherDataOutput As Boolean
    Public Property PSPB As Boolean
    Public Property DayByDayBreakdown As Boolean
    Public Property BC As Integer
    Public Property BuildingCategory As String
    ''' <summary>
    ''' Zone items are flattened into repeated DFESZoneItem elements beside the scalar settings.
    ''' </summary>
    <XmlElement("DFESZoneItem")> _
    Public Property DFESZoneItemList As List(Of pnlDFES.ZoneItem)
End Class

Public Class DirectShadingXMLItem
    <XmlElement("NonZoneInputs")> _
    Public Property DirectShadingArgs As pnlDirectShadingArgsClass
    <XmlElement("DirectShadingZoneItem")> _
    Public Property DirectShadingZoneItemList As List(Of pnlDirectShading.ZoneItem)

    ''' <summary>
    ''' Declaring this constructor removes the implicit parameterless one. That is why the empty Sub
    ''' New below exists.
    ''' </summary>
    Sub New(_args As pnlDirectShadingArgsClass, _list As List(Of pnlDirectShading.ZoneItem))
        DirectShadingArgs = _args
        DirectShadingZoneItemList = _list
    End Sub

    ''' <summary>
    ''' XmlSerializer needs a public parameterless constructor. Removing this one makes the class
    ''' fail to serialise.
    ''' </summary>
    Public Sub New()

    End Sub
End Class

''' <summary>
''' SpecVersion is written as an attribute on the root element. When a file has no such attribute,
''' the initialiser value "2017" stays after loading.
''' </summary>
Public Class DomOverheatXMLItem
    ''' <summary>
    ''' Spec Version
    ''' </summary>
    ''' <remarks></remarks>
    <XmlAttribute("SpecVersion")> _
    Public SpecVersion As String = "2017"
    ''' <summary>
    ''' DomOverheat ARGS
    ''' </summary>
    ''' <remarks></remarks>
    <XmlElement("NonZoneElements")> _
    Public DomOverheatArgsClass As pnlDomOverheatArgClass
    ''' <summary>
    ''' DomOverheat zone list
    ''' </summary>
    ''' <remarks></remarks>
    <XmlElement("DomOverheatZoneItem")> _
    Public DomOverheatZoneList As List(Of pnlDomOverheat.ZoneItem)
End Class

''' <summary>
''' Frequency report settings. Parameter, frequency type and comparison type are each stored as an
''' integer and as a string.
''' </summary>
Public Class FreqXMLItem
    Public Property ExternalValuesOutput As Boolean
    Public Property OutputMonthlyValues As Boolean
    Public Property PeakDataOutput As Boolean
    Public Property AvgDiffOutput As Boolean
    Public Property StartTempOrHum As Double
    Public Property EndTempOrHum As Double
    Public Property Band As Double
    Public Property XTemp As Double
    Public Property ParameterInteger As Integer
    Public Property Parameter As String
    Public Property FreqTypeInteger As Integer
    Public Property FreqType As String
    Public Property ComparisonTypeInteger As Integer
    Public Property ComparisonType As String
    Public Property StartDay As Integer
    Public Property EndDay As Integer
    ''' <summary>
    ''' ScheduleList and DayScheduleList are flattened in the same way, each under its own element
    ''' name.
    ''' </summary>
    <XmlElement("FreqZoneItem")>
    Public Property FreqZoneItemList As List(Of pnlTSDFrequency.ZoneItem)
    <XmlElement("ScheduleItem")> _
    Public Property ScheduleList As List(Of pnlTSDFrequency.ScheduleItem)
    <XmlElement("DayScheduleItem")> _
    Public Property DayScheduleList As List(Of DayScheduleXML)
End Class

''' <summary>
''' DayType and Schedule are plain strings. Nothing here checks them against known day types or
''' schedules.
''' </summary>
Public Class DayScheduleXML
    Public Property DayType As String
    Public Property Schedule As String
End Class

''' <summary>
''' Day range and design margins for peak loads. Nothing here enforces startDay being no later than
''' endDay.
''' </summary>
Public Class PeakLoadsXMLItem
    ''' <summary>
    ''' PeakLoads startDay
    ''' </summary>
    ''' <remarks></remarks>
    Public Property startDay As Integer
    ''' <summary>
    ''' PeakLoads endDay
    ''' </summary>
    ''' <remarks></remarks>
    Public Property endDay As Integer
    ''' <summary>
    ''' Peak Load Heating Design Margin
    ''' </summary>
    ''' <remarks></remarks>
    Public Property HeatingDesignMargin As Double
    ''' <summary>
    ''' Peak Load Cooling Design Margin
    ''' </summary>
    ''' <remarks></remarks>
    Public Property CoolingDesignMargin As Double
    ''' <summary>
    ''' OutputHeat Boolean
    ''' </summary>
    ''' <remarks></remarks>
    Public Property OutputHeatingLoads As Boolean
    ''' <summary>
    ''' OutputCooling Boolean
    ''' </summary>
    ''' <remarks></remarks>
    Public Property OutputCoolingLoads As Boolean
    ''' <summary>
    ''' PeakLoads Zones
    ''' </summary>
    ''' <remarks></remarks>
    <XmlElement("PeakLoadsZoneItem")> _
    Public Property PeakLoadsZoneItemList As List(Of pnlTSDPeakLoads.ZoneItem)
End Class

Public Class PercentileLoadsXMLItem
    ''' <summary>
    ''' PercentileLoadsArg
    ''' </summary>
    ''' <remarks></remarks>
    <XmlElement("NonZoneInputs")> _
    Public Property PercentileLoadsArgs As pnlPercentileArgClass
    ''' <summary>
    ''' PercentileLoads Zones
    ''' </summary>
    ''' <remarks></remarks>
    <XmlElement("PercentileLoadsZoneItem")> _
    Public Property PercentileLoadsZoneItemList As List(Of pnlPercentileLoads.ZoneItem)
End Class

Public Class WindowGroupReportXMLItem

    ''' <summary>
    ''' Window items are flattened into repeated WindowGroupReportWindowItem elements.
    ''' </summary>
    <XmlElement("WindowGroupReportWindowItem")> _
   Public Property WindowReportWindowItemList As List(Of pnlWindowGroupReport.WindowItem)
End Class
