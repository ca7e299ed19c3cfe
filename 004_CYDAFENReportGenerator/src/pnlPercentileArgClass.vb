''' <summary>
''' Carries the percentile panel settings through XmlSerializer under fixed element names, but
''' leaves the model list out of the XML.
''' </summary>
Public Class pnlPercentileArgClass
    ''' <summary>
    ''' This field is not written to XML, so after deserializing it stays Nothing until code assigns
    ''' it.
    ''' </summary>
    <Xml.Serialization.XmlIgnore> Public model As List(Of pnlPercentileLoads.TSDItem)
    <Xml.Serialization.XmlElement("StartDay")> Public startDay As Integer
    <Xml.Serialization.XmlElement("EndDay")> Public endDay As Integer
    <Xml.Serialization.XmlElement("ParameterSelectedIndex")> Public cbxParamSelectedIndex As Integer
    <Xml.Serialization.XmlElement("OnlyAnalyseOccupiedHours")> Public analyseOccupiedHoursOnly As Boolean
    <Xml.Serialization.XmlElement("ParameterText")> Public cbxParamSelectedText As String
End Class
