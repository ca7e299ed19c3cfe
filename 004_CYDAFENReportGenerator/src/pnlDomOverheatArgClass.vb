' Holds panel settings that XmlSerializer writes and reads under the element names given, with
' defaults for anything absent from the XML.
Imports System.Xml.Serialization
Public Class pnlDomOverheatArgClass
    ''' <summary>
    ''' XmlSerializer cannot handle Dictionary types, so the model is skipped and never saved.
    ''' </summary>
    <XmlIgnore>
    Public model As Dictionary(Of String, pnlDomOverheat.ZoneItem)
    <XmlElement("SelectedBuildingCatInt")>
    Public selectedCatInt As Integer = -1
    <XmlElement("SelectedBuildingCat")>
    Public selectedCat As String
    <XmlElement("ShowWeatherTable")>
    Public showWeatherTable As Boolean = True
    <XmlElement("DayByDayBreakdown")>
    Public dayByDayBreakdown As Boolean = False
    <XmlElement("CustomWindSpeeds")>
    Public customWindSpeeds As Boolean = False
    <XmlElement("Version")>
    Public Version As String = "2017"
End Class
