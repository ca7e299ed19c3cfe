''' <summary>
''' Holds the options for a pnlBB101_2016 report, which XmlSerializer writes under each attribute's
''' element name.
''' </summary>
Public Class pnlBB101_2016ArgClass
    ''' <summary>
    ''' XmlIgnore keeps this list out of the XML, so it must be set in code after loading.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> Public model As List(Of pnlBB101_2016.TSDItem)
    ''' <summary>
    ''' The category is saved both as this index and as text; nothing here keeps them in step.
    ''' </summary>
    <Xml.Serialization.XmlElement("BuildingCategoryInteger")> Public buildingCatIndex As Integer
    <Xml.Serialization.XmlElement("BuildingCategory")> Public buildingCat As String
    <Xml.Serialization.XmlElement("OutputWeatherData")> Public outputWeatherData As Boolean
    <Xml.Serialization.XmlElement("OutputOverheating")> Public outputOverheatingData As Boolean
    <Xml.Serialization.XmlElement("OutputPollutant")> Public outputPollutantData As Boolean
    <Xml.Serialization.XmlElement("DayByDayBreakdown")> Public dayByDayBreakdown As Boolean
End Class
