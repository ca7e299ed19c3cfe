''' <summary>
''' Holds a string-keyed dictionary of pnlWindowGroupReport.WindowItem values.
''' </summary>
Public Class pnlWindowGroupReportArgClass

    ''' <summary>
    ''' XmlSerializer cannot serialize Dictionary fields, so this field is excluded.
    ''' </summary>
    <Xml.Serialization.XmlIgnore>
    Public model As Dictionary(Of String, pnlWindowGroupReport.WindowItem)

End Class
