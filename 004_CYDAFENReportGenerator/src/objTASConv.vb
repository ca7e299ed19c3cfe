' Holds process-wide TasUnit converters for length and area, created and initialised lazily on
' first access. Callers share one instance per quantity, so a setSIVal followed by getDisplayVal
' must not interleave with other users, and Invalidate drops both so the next access builds them
' again.
Imports TasConv

Public Class objTasConv
    Private Shared distanceUnitField As TasUnit = Nothing
    Private Shared areaUnitField As TasUnit = Nothing
    Public Shared ReadOnly Property DistanceUnit As TasUnit
        Get
            If distanceUnitField Is Nothing Then
                distanceUnitField = New TasUnit
                distanceUnitField.Init(0, TASSIUnit.LENGTH)
            End If
            Return distanceUnitField
        End Get
    End Property

    Public Shared ReadOnly Property AreaUnit As TasUnit
        Get
            If areaUnitField Is Nothing Then
                areaUnitField = New TasUnit
                areaUnitField.Init(0, TASSIUnit.AREA)
            End If
            Return areaUnitField
        End Get
    End Property

    Public Shared Sub Invalidate()
        distanceUnitField = Nothing
        areaUnitField = Nothing
    End Sub
End Class
