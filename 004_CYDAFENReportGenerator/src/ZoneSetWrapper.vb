''' <summary>
''' Wraps a zone set, reading its name from the underlying object on first access and keeping it,
''' while still exposing the wrapped object for direct use.
''' </summary>
Public Class ZoneSetWrapper

    Private ReadOnly _zoneSet As TAS3D.zoneSet

    Private _cachedName As String

    Public Sub New(zoneSet As TAS3D.zoneSet)
        _zoneSet = zoneSet
    End Sub

    Public ReadOnly Property Name As String
        Get
            ' The name is fetched once and reused; if the underlying name is Nothing, each call
            ' fetches it again.
            If _cachedName Is Nothing Then
                _cachedName = _zoneSet.name
            End If

            Return _cachedName
        End Get
    End Property

    Public ReadOnly Property OriginalZoneSet As TAS3D.zoneSet
        Get
            Return _zoneSet
        End Get
    End Property

End Class
