' Builds tree nodes that mirror a system zone and its zone components, and holds the options for a
' peak-load report. A SystemZoneNode takes its label from the zone's first zone load and adds one
' ZoneComponentNode child for each component. Each node's Text property reads and writes its Name.
' The options structure holds on/off flags and a string list of included system zones.
Imports CYDAFEN.ReportGenerator.Data.ResultExtraction.Data

Friend Class SystemZoneNode
    Inherits Controls.Tree.Node

    Public ReadOnly _systemZone As Data.ResultExtraction.TPDCalc.Components.AirSide.SystemZone
    Public ReadOnly Property Name As String
    ''' <summary>
    ''' Leaves the zone and Name as Nothing and adds no children.
    ''' </summary>
    Public Sub New()
    End Sub
    Public Sub New(zone As Data.ResultExtraction.TPDCalc.Components.AirSide.SystemZone)

        _systemZone = zone
        ' Loads are indexed from 1, and the name needs load 1, so a zone with no loads is
        ' rejected.
        If _systemZone.GetZoneLoadCount = 0 Then
            Throw New Exception("No TSD Data for SystemZone")
        End If
        _Name = _systemZone.GetZoneLoad(1).Name
        ' When the component count is zero, no child nodes are added.
        For i = 1 To _systemZone.GetZoneComponentCount
            Nodes.Add(New ZoneComponentNode(_systemZone.GetZoneComponent(i)))
        Next
    End Sub
    ''' <summary>
    ''' Setting Text writes the backing field of the read-only Name, so Name then returns the new
    ''' text.
    ''' </summary>
    Public Overrides Property Text As String
        Get
            Return Name
        End Get
        Set(value As String)
            _Name = value
        End Set
    End Property
End Class
Friend Class ZoneComponentNode
    Inherits Controls.Tree.Node

    Dim zoneComponent As Data.ResultExtraction.TPDCalc.Components.AirSide.ZoneComponent
    Public ReadOnly Property Name As String

    Public Sub New()

    End Sub

    Public Overrides Property Text As String
        Get
            Return Name
        End Get
        Set(value As String)
            _Name = value
        End Set
    End Property
    ''' <summary>
    ''' Name is copied once here, so later changes to the component's Name are not reflected in the
    ''' node.
    ''' </summary>
    Public Sub New(zoneComponent As Data.ResultExtraction.TPDCalc.Components.AirSide.ZoneComponent)
        Me.zoneComponent = zoneComponent
        _Name = zoneComponent.Name
    End Sub

End Class
Public Structure rptTPDPeakLoadOptions
    Public ZoneComponentCooling As Boolean
    Public ZoneComponentHeating As Boolean
    Public AirsideComponents As Boolean
    Public AirsideDiagrams As Boolean
    Public AllComponents As Boolean
    Public StoreyNames As Boolean

    Public Property IncludedSystemZones As List(Of String)
End Structure
