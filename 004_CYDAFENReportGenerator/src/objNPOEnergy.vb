''' <summary>
''' Holds a named proposed pair and four baseline pairs, labelled 000, 090, 180 and 270, each pair
''' made of an En and a Co value. The read-only BaseAvEn and BaseAvCo average the four baselines,
''' and PercentImprove compares the proposed Co value with the baseline Co average and returns it as
''' text. Every derived value is computed from the current fields on each read, so the setters can
''' be called in any order.
''' </summary>
<ComClass()>
Public Class objNPOEnergy

    ' name
    Private NameField As String
    Public Property Name() As String
        Get
            Return NameField
        End Get
        Set(ByVal value As String)
            NameField = value
        End Set
    End Property

    ' proposed
    Private PropEnField As Double
    Public Property PropEn() As Double
        Get
            Return PropEnField
        End Get
        Set(ByVal value As Double)
            PropEnField = value
        End Set
    End Property

    Private PropCoField As Double
    Public Property PropCo() As Double
        Get
            Return PropCoField
        End Get
        Set(ByVal value As Double)
            PropCoField = value
        End Set
    End Property

    ' baseline 000
    Private Base000EnField As Double
    Public Property Base000En() As Double
        Get
            Return Base000EnField
        End Get
        Set(ByVal value As Double)
            Base000EnField = value
        End Set
    End Property

    Private Base000CoField As Double
    Public Property Base000Co() As Double
        Get
            Return Base000CoField
        End Get
        Set(ByVal value As Double)
            Base000CoField = value
        End Set
    End Property


    ' baseline 090
    Private Base090EnField As Double
    Public Property Base090En() As Double
        Get
            Return Base090EnField
        End Get
        Set(ByVal value As Double)
            Base090EnField = value
        End Set
    End Property

    Private Base090CoField As Double
    Public Property Base090Co() As Double
        Get
            Return Base090CoField
        End Get
        Set(ByVal value As Double)
            Base090CoField = value
        End Set
    End Property

    ' baseline 180
    Private Base180EnField As Double
    Public Property Base180En() As Double
        Get
            Return Base180EnField
        End Get
        Set(ByVal value As Double)
            Base180EnField = value
        End Set
    End Property

    Private Base180CoField As Double
    Public Property Base180Co() As Double
        Get
            Return Base180CoField
        End Get
        Set(ByVal value As Double)
            Base180CoField = value
        End Set
    End Property

    ' baseline 270
    Private Base270EnField As Double
    Public Property Base270En() As Double
        Get
            Return Base270EnField
        End Get
        Set(ByVal value As Double)
            Base270EnField = value
        End Set
    End Property

    Private Base270CoField As Double
    Public Property Base270Co() As Double
        Get
            Return Base270CoField
        End Get
        Set(ByVal value As Double)
            Base270CoField = value
        End Set
    End Property

    Public ReadOnly Property BaseAvEn() As Double
        Get
            ' Plain mean with each baseline weighted equally; an unset baseline counts as zero and
            ' pulls the average down, so 100, 100, 100 and 0 give 75.
            Return (Base000EnField + Base090EnField + Base180EnField + Base270EnField) / 4.0#
        End Get
    End Property

    Public ReadOnly Property BaseAvCo() As Double
        Get
            Return (Base000CoField + Base090CoField + Base180CoField + Base270CoField) / 4.0#
        End Get
    End Property

    ' percent improvement
    Public ReadOnly Property PercentImprove() As String
        Get
            ' Saving of PropCo against BaseAvCo: PropCo 80 with a baseline average of 100 gives
            ' 100*(1-0.8) = 20, formatted with "F" using the current culture's default decimals,
            ' such as "20.00%". A proposed value above the average gives a negative percentage,
            ' and a zero average does not throw for Doubles but yields an infinite or NaN result
            ' that is formatted as text.
            Return (100.0# * (1.0# - PropCo / BaseAvCo)).ToString("F") & "%"
        End Get
    End Property
End Class
