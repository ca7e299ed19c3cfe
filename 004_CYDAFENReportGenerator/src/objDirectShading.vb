''' <summary>
''' Holds direct-shading data for one surface of a zone, including an array of 24 hourly values.
''' From that array it derives the count of hours with positive values and the clock times of the
''' first and last such hours. The class is exposed to COM through ComClass.
''' </summary>
<ComClass()>
Public Class objDirectShading
    Public Property Orientation As Integer
    Public Property BuildingElementName As String
    Public Property ZoneName As String
    Public Property ZoneNumber As Integer
    Public Property SurfaceNumber As Integer
    Public Property SurfaceArea As Double
    Public Property MeanAltitude As Double
    ''' <summary>
    ''' The array has 24 slots, with index 0 to 23 standing for the hour of the day.
    ''' </summary>
    Public Property Hours As Single() = New Single(23) {}
    Private Function HourToString(Hour As Integer) As String
        Return String.Format("{0:00}", Hour) & ":00"
    End Function
    Public ReadOnly Property StartOfFirstHour As String
        Get
            ' The guard is needed because FindIndex returns -1 when no value is positive; in that
            ' case an empty string is returned.
            If TotalHours > 0 Then
                Return HourToString(Array.FindIndex(Me.Hours, Function(x As Single) x > 0))
            Else
                Return ""
            End If
        End Get
    End Property
    Public ReadOnly Property EndOfLastHour As String
        Get
            If TotalHours > 0 Then
                ' Adding 1 turns the last positive hour into its end time, and Mod 24 wraps index
                ' 23 to "00:00". Gaps are not reflected: if only hours 6 and 18 are positive, the
                ' range shows "06:00" to "19:00" while TotalHours is 2.
                Return HourToString((Array.FindLastIndex(Me.Hours, Function(x As Single) x > 0) + 1) Mod 24)
            Else
                Return ""
            End If
        End Get
    End Property
    Public ReadOnly Property TotalHours As Integer
        Get
            Return Array.FindAll(Me.Hours, Function(x As Single) x > 0).Count
        End Get
    End Property

End Class
