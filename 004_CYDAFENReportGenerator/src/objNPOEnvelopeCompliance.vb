''' <summary>
''' Stores one named envelope element's type and area together with a proposed and a baseline
''' U-value, as plain properties over private fields with no derived values, unit conversion or
''' checks. The properties have no access modifier and are therefore Public by default in Visual
''' Basic, and unlike the neighbouring row classes this one has no ComClass attribute.
''' </summary>
Public Class objNPOEnvelopeCompliance

    Private NameField As String

    Property Name() As String
        Get
            Return NameField
        End Get
        Set(ByVal value As String)
            NameField = value
        End Set
    End Property

    Private TypeField As String

    Property Type() As String
        Get
            Return TypeField
        End Get
        Set(ByVal value As String)
            TypeField = value
        End Set
    End Property


    Private AreaField As Double

    Property Area() As Double
        Get
            Return AreaField
        End Get
        Set(ByVal value As Double)
            AreaField = value
        End Set
    End Property

    Private PropUValueField As Double

    Property ProposedUValue() As Double
        Get
            Return PropUValueField
        End Get
        Set(ByVal value As Double)
            PropUValueField = value
        End Set
    End Property

    Private BaseUValueField As Double

    Property BaselineUValue() As Double
        Get
            Return BaseUValueField
        End Get
        Set(ByVal value As Double)
            BaseUValueField = value
        End Set
    End Property


End Class
