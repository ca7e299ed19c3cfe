''' <summary>
''' Holds one hourly load series and finds its peak: the constructor takes the largest value and the
''' first index that holds it, then turns that zero-based index into a one-based day and hour, so
''' index 30 gives day 2, hour 7. ShallowCopy clones the fields and shares the same hourly array.
''' </summary>
Public Class PeakLoad
    Public ReadOnly Property Type As PeakLoadType
    Public ReadOnly Property HourlyValues As Double()
    Public ReadOnly Property HeatingOrCooling As HeatingOrCooling
    Public Value As Double
    Public Day As Integer = 1
    Public Hour As Integer = 1
    Public Sub New(HeatCool As HeatingOrCooling, sensible As PeakLoadType, load() As Double)

        Me.Type = sensible
        Me._HourlyValues = load
        Me.HeatingOrCooling = HeatCool

        Dim _MaxValue = load.Max
        Dim _IndexOfMax = load.ToList.IndexOf(_MaxValue)

        Dim dayIndex = Math.Floor(_IndexOfMax / 24) + 1
        Dim hourIndex = (_IndexOfMax Mod 24) + 1

        Me.Value = _MaxValue
        Me.Day = dayIndex
        Me.Hour = hourIndex

        If (Me.Day = 0) Then
            Me.Day = 1
        End If
        If (Me.Hour = 0) Then
            Me.Hour = 1
        End If
    End Sub

    Friend Function ShallowCopy() As PeakLoad
        Return Me.MemberwiseClone()

    End Function
End Class
