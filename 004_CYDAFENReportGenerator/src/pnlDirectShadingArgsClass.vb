' Carries a selected shade day, written to XML as SelectedShadeDay, together with a model item
' that XML serialization skips.
Option Strict Off
Option Explicit On

Imports System.Xml.Serialization

Public Class pnlDirectShadingArgsClass
    <XmlElement("SelectedShadeDay")> Public shadeDay As Integer
    <XmlIgnore> Public TBDModelItem As pnlDirectShading.TBDItem   'import from pnlDirectShading

    Sub New(ByVal SelectedShadeDay As Integer, ByVal SelectedZones As pnlDirectShading.TBDItem)
        shadeDay = SelectedShadeDay
        TBDModelItem = SelectedZones
    End Sub

    ''' <summary>
    ''' XmlSerializer needs this parameterless constructor; after deserializing, TBDModelItem stays
    ''' Nothing because it is ignored.
    ''' </summary>
    Sub New()
    End Sub

End Class
