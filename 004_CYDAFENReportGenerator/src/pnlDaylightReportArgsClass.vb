' Carries a daylight report model as an argument object, keeping the model out of XML
' serialization.
Imports CYDAFEN.ReportGenerator.Data

Public Class pnlDaylightReportArgsClass
    <Xml.Serialization.XmlIgnore()>
    Public model As pnlDaylightReport.DaylightReportModelData

    Public Sub New(_data As pnlDaylightReport.DaylightReportModelData)
        model = _data
    End Sub
    ''' <summary>
    ''' Leaves model as Nothing; XmlSerializer requires a public parameterless constructor.
    ''' </summary>
    Public Sub New()

    End Sub

End Class
