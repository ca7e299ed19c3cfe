''' <summary>
''' Represents a named, GUID-identified window construction whose ConstructionType (Opaque or
''' Transparent) decides which of its physical values can be used. Each value getter returns its
''' backing field only when the type matches, and otherwise returns -9999 as a "do not present"
''' marker. Each setter throws an Exception on a type mismatch, using the message from the key
''' WindowGroupReport_ConstructionPropertyError. The transparent optical factors also throw when the
''' value is outside 0 to 1. The constructor fixes the type before any value can be set.
''' </summary>
Public Class objConstructionForWindow
    Public Enum ConstructionType
        Opaque
        Transparent
    End Enum
#Region "Properties"
    Public Property Name As String
    Public Property GUID As Guid
    ''' <summary>
    ''' This is the gate read by every getter and setter below. It stays publicly settable, so
    ''' changing it after values are stored switches which properties read real data. The stored
    ''' fields are kept rather than cleared, so switching back reveals the old values again.
    ''' </summary>
    Public Property TheConstructionType As ConstructionType
    ''' <summary>
    ''' This is the only Double value; the rest are Single. For an Opaque construction, reading it
    ''' gives -9999 and assigning it, for example 1.2, throws.
    ''' </summary>
    Public Property UValueTrans As Double
        Get
            If TheConstructionType = ConstructionType.Transparent Then
                Return UValueTransField
            Else
                Return -9999 'No match, do not present
            End If
        End Get
        Set(value As Double)
            If TheConstructionType = ConstructionType.Transparent Then
                UValueTransField = value
            Else
                Throw New Exception(RM.GetString("WindowGroupReport_ConstructionPropertyError"))
            End If
        End Set
    End Property
    ''' <summary>
    ''' This field starts at 0, so a Transparent construction that was never assigned reads 0 here,
    ''' not -9999.
    ''' </summary>
    Private UValueTransField As Double
    ''' <summary>
    ''' This is the first of the three opaque U-value properties. They use the same pattern as
    ''' UValueTrans with the gate reversed: they read real values only for Opaque and throw on
    ''' assignment for Transparent.
    ''' </summary>
    Public Property UValueOpaqueHorFlow As Single
        Get
            If TheConstructionType = ConstructionType.Opaque Then
                Return UValueOpaqueHorFlowField
            Else
                Return -9999 'No match, do not present
            End If
        End Get
        Set(value As Single)
            If TheConstructionType = ConstructionType.Opaque Then
                UValueOpaqueHorFlowField = value
            Else
                Throw New Exception(RM.GetString("WindowGroupReport_ConstructionPropertyError"))
            End If
        End Set
    End Property
    Private UValueOpaqueHorFlowField As Single
    Public Property UValueOpaqueUpFlow As Single
        Get
            If TheConstructionType = ConstructionType.Opaque Then
                Return UValueOpaqueUpFlowField
            Else
                Return -9999 'No match, do not present
            End If
        End Get
        Set(value As Single)
            If TheConstructionType = ConstructionType.Opaque Then
                UValueOpaqueUpFlowField = value
            Else
                Throw New Exception(RM.GetString("WindowGroupReport_ConstructionPropertyError"))
            End If
        End Set
    End Property
    Private UValueOpaqueUpFlowField As Single
    Public Property UValueOpaqueDownFlow As Single
        Get
            If TheConstructionType = ConstructionType.Opaque Then
                Return UValueOpaqueDownFlowField
            Else
                Return -9999 'No match, do not present
            End If
        End Get
        Set(value As Single)
            If TheConstructionType = ConstructionType.Opaque Then
                UValueOpaqueDownFlowField = value
            Else
                Throw New Exception(RM.GetString("WindowGroupReport_ConstructionPropertyError"))
            End If
        End Set
    End Property
    Private UValueOpaqueDownFlowField As Single
    ''' <summary>
    ''' From here on, each transparent optical factor also requires a value between 0 and 1. Both
    ''' tests share one AndAlso, so the range check runs only for Transparent constructions. A wrong
    ''' type and an out-of-range value raise the same exception, so the message does not tell the
    ''' two cases apart. For example, 1.05 throws and 1.0 is stored.
    ''' </summary>
    Public Property LightTrans As Single
        Get
            If TheConstructionType = ConstructionType.Transparent Then
                Return lightTransmittanceField
            Else
                Return -9999 'No match, do not present
            End If
        End Get
        Set(value As Single)
            If (TheConstructionType = ConstructionType.Transparent) AndAlso (checkFactorIsBetween0And1(value)) Then
                lightTransmittanceField = value
            Else
                Throw New Exception(RM.GetString("WindowGroupReport_ConstructionPropertyError"))
            End If
        End Set
    End Property
    Private lightTransmittanceField As Single
    Public Property LightReflectance As Single
        Get
            If TheConstructionType = ConstructionType.Transparent Then
                Return lightReflectanceField
            Else
                Return -9999 'No match, do not present
            End If
        End Get
        Set(value As Single)
            If (TheConstructionType = ConstructionType.Transparent) AndAlso (checkFactorIsBetween0And1(value)) Then
                lightReflectanceField = value
            Else
                Throw New Exception(RM.GetString("WindowGroupReport_ConstructionPropertyError"))
            End If
        End Set
    End Property
    Private lightReflectanceField As Single
    Public Property SolarDirectTrans As Single
        Get
            If TheConstructionType = ConstructionType.Transparent Then
                Return solarDirectTransField
            Else
                Return -9999 'No match, do not present
            End If
        End Get
        Set(value As Single)
            If (TheConstructionType = ConstructionType.Transparent) AndAlso (checkFactorIsBetween0And1(value)) Then
                solarDirectTransField = value
            Else
                Throw New Exception(RM.GetString("WindowGroupReport_ConstructionPropertyError"))
            End If
        End Set
    End Property
    Private solarDirectTransField As Single
    Public Property DirectReflectance As Single
        Get
            If TheConstructionType = ConstructionType.Transparent Then
                Return directReflectField
            Else
                Return -9999 'No match, do not present
            End If
        End Get
        Set(value As Single)
            If (TheConstructionType = ConstructionType.Transparent) AndAlso (checkFactorIsBetween0And1(value)) Then
                directReflectField = value
            Else
                Throw New Exception(RM.GetString("WindowGroupReport_ConstructionPropertyError"))
            End If
        End Set
    End Property
    Private directReflectField As Single
    Public Property DirectSolarAbsorptance As Single
        Get
            If TheConstructionType = ConstructionType.Transparent Then
                Return directSolarAbsorptanceField
            Else
                Return -9999 'No match, do not present
            End If
        End Get
        Set(value As Single)
            If (TheConstructionType = ConstructionType.Transparent) AndAlso (checkFactorIsBetween0And1(value)) Then
                directSolarAbsorptanceField = value
            Else
                Throw New Exception(RM.GetString("WindowGroupReport_ConstructionPropertyError"))
            End If
        End Set
    End Property
    Private directSolarAbsorptanceField As Single
    ''' <summary>
    ''' GValue keeps the same two conditions as the other optical factors, so a Transparent
    ''' construction given 0.6 stores it, while 1.2 or -0.1 throws.
    ''' </summary>
    Public Property GValue As Single
        Get
            If TheConstructionType = ConstructionType.Transparent Then
                Return gValueField
            Else
                Return -9999 'No match, do not present
            End If
        End Get
        Set(value As Single)
            If (TheConstructionType = ConstructionType.Transparent) AndAlso (checkFactorIsBetween0And1(value)) Then
                gValueField = value
            Else
                Throw New Exception(RM.GetString("WindowGroupReport_ConstructionPropertyError"))
            End If
        End Set
    End Property
    Private gValueField As Single
    ''' <summary>
    ''' The bounds are inclusive. Exactly 0 and exactly 1 pass, while -0.01 and 1.01 fail.
    ''' </summary>
    Private Function checkFactorIsBetween0And1(value As Single)
        If (value < 0) Or (value > 1) Then
            Return False
        Else
            Return True
        End If
    End Function
#End Region
    ''' <summary>
    ''' Because the type is set here, every instance has its gate fixed before any value setter can
    ''' run. All values start at 0 until they are assigned.
    ''' </summary>
    Public Sub New(ConstrName As String, ConstrGUID As Guid, constrType As ConstructionType)
        Me.Name = ConstrName
        Me.GUID = ConstrGUID
        Me.TheConstructionType = constrType
    End Sub

End Class
