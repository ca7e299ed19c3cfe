''' <summary>
''' Wraps a TBD.dayType and reads its name once, in the constructor, into the read-only Name
''' property.
''' </summary>
Public Class TBDDayType
    Private dayType As TBD.dayType
    Private _Name As String
    Public ReadOnly Property Name As String
        Get
            Name = _Name
        End Get
    End Property

    Public Sub New(dayType As TBD.dayType)
        Me.dayType = dayType
        _Name = dayType.name
    End Sub
End Class
