''' <summary>
''' Wraps a zone, caching its name like the zone-set wrapper and defining identity by the zone's
''' GUID, so wrappers can serve as dictionary keys or set members.
''' </summary>
Public Class ZoneWrapper

    Private ReadOnly _zone As TAS3D.Zone

    Private _cachedName As String

    Public Sub New(zone As TAS3D.Zone)
        _zone = zone
    End Sub

    Public ReadOnly Property Name As String
        Get
            ' The first read stores the name, and later reads return it without touching the zone.
            If _cachedName Is Nothing Then
                _cachedName = _zone.name
            End If

            Return _cachedName
        End Get
    End Property

    Public ReadOnly Property OriginalZone As TAS3D.Zone
        Get
            Return _zone
        End Get
    End Property

    Public Overrides Function Equals(obj As Object) As Boolean
        If Not TypeOf obj Is ZoneWrapper Then
            Return False
        Else
            Dim other As ZoneWrapper = obj
            ' Two wrappers around different zone objects with the same GUID compare equal.
            Return _zone.GUID = other._zone.GUID
        End If
    End Function

    Public Overrides Function GetHashCode() As Integer
        ' Hashing the same GUID that Equals compares keeps equal wrappers in the same hash bucket.
        Return _zone.GUID.GetHashCode()
    End Function

End Class
