''' <summary>
''' Holds six consumption figures (SBEM fan, SBEM pump, internal fan, second circuit, ancillary and
''' total) for each of three parallel sets named Actual, Notional and Reference. That makes eighteen
''' private fields in all, each behind a pass-through property. No value is computed or checked, and
''' a new instance reads 0 everywhere until a caller assigns the figures.
''' </summary>
Public Class ObjComparisonReportAux

    'FANS AND PUMPS - COMBINED CONSUMPTION BY ZONE
    Private _ActualSBEMFanCon As Double
    Private _ActualSBEMPumpCon As Double
    Private _ActualIntFanCon As Double
    Private _ActualSecondCircCon As Double
    Private _ActualAncillaryCon As Double
    ''' <summary>
    ''' The total is a stored value of its own and is never summed from the five fields above, so it
    ''' can disagree with them unless the caller keeps it in step.
    ''' </summary>
    Private _ActualTotalCon As Double

    ''' <summary>
    ''' The notional group mirrors the actual group field for field, and each of the six names
    ''' differs only by its prefix.
    ''' </summary>
    Private _NotionalSBEMFanCon As Double
    Private _NotionalSBEMPumpCon As Double
    Private _NotionalIntFanCon As Double
    Private _NotionalSecondCircCon As Double
    Private _NotionalAncillaryCon As Double
    Private _NotionalTotalCon As Double

    ''' <summary>
    ''' The reference group follows the same six-field layout, so code that walks one group can be
    ''' repeated for the others by swapping the prefix.
    ''' </summary>
    Private _ReferenceSBEMFanCon As Double
    Private _ReferenceSBEMPumpCon As Double
    Private _ReferenceIntFanCon As Double
    Private _ReferenceSecondCircCon As Double
    Private _ReferenceAncillaryCon As Double
    Private _ReferenceTotalCon As Double

    'ACTUAL
    Public Property ActualSBEMFanCon() As Double
        Get
            Return _ActualSBEMFanCon
        End Get
        Set(ByVal value As Double)
            ' Setters store any Double, including negative values or NaN, without a check; every
            ' other property in the class behaves the same way.
            _ActualSBEMFanCon = value
        End Set
    End Property
    Public Property ActualSBEMPumpCon() As Double
        Get
            Return _ActualSBEMPumpCon
        End Get
        Set(ByVal value As Double)
            _ActualSBEMPumpCon = value
        End Set
    End Property
    Public Property ActualIntFanCon() As Double
        Get
            Return _ActualIntFanCon
        End Get
        Set(ByVal value As Double)
            _ActualIntFanCon = value
        End Set
    End Property
    Public Property ActualSecondCircCon() As Double
        Get
            Return _ActualSecondCircCon
        End Get
        Set(ByVal value As Double)
            _ActualSecondCircCon = value
        End Set
    End Property
    Public Property ActualAncillaryCon() As Double
        Get
            Return _ActualAncillaryCon
        End Get
        Set(ByVal value As Double)
            _ActualAncillaryCon = value
        End Set
    End Property
    Public Property ActualTotalCon() As Double
        Get
            Return _ActualTotalCon
        End Get
        Set(ByVal value As Double)
            _ActualTotalCon = value
        End Set
    End Property

    ''' <summary>
    ''' Notional properties read and write only their own backing fields, so setting a notional
    ''' value never touches the actual or reference figures.
    ''' </summary>
    Public Property NotionalSBEMFanCon() As Double
        Get
            Return _NotionalSBEMFanCon
        End Get
        Set(ByVal value As Double)
            _NotionalSBEMFanCon = value
        End Set
    End Property
    Public Property NotionalSBEMPumpCon() As Double
        Get
            Return _NotionalSBEMPumpCon
        End Get
        Set(ByVal value As Double)
            _NotionalSBEMPumpCon = value
        End Set
    End Property
    Public Property NotionalIntFanCon() As Double
        Get
            Return _NotionalIntFanCon
        End Get
        Set(ByVal value As Double)
            _NotionalIntFanCon = value
        End Set
    End Property
    Public Property NotionalSecondCircCon() As Double
        Get
            Return _NotionalSecondCircCon
        End Get
        Set(ByVal value As Double)
            _NotionalSecondCircCon = value
        End Set
    End Property
    Public Property NotionalAncillaryCon() As Double
        Get
            Return _NotionalAncillaryCon
        End Get
        Set(ByVal value As Double)
            _NotionalAncillaryCon = value
        End Set
    End Property
    Public Property NotionalTotalCon() As Double
        Get
            Return _NotionalTotalCon
        End Get
        Set(ByVal value As Double)
            _NotionalTotalCon = value
        End Set
    End Property


    ''' <summary>
    ''' Reference properties follow the same pass-through pattern, and an unset reference value
    ''' reads as 0.
    ''' </summary>
    Public Property ReferenceSBEMFanCon() As Double
        Get
            Return _ReferenceSBEMFanCon
        End Get
        Set(ByVal value As Double)
            _ReferenceSBEMFanCon = value
        End Set
    End Property
    Public Property ReferenceSBEMPumpCon() As Double
        Get
            Return _ReferenceSBEMPumpCon
        End Get
        Set(ByVal value As Double)
            _ReferenceSBEMPumpCon = value
        End Set
    End Property
    Public Property ReferenceIntFanCon() As Double
        Get
            Return _ReferenceIntFanCon
        End Get
        Set(ByVal value As Double)
            _ReferenceIntFanCon = value
        End Set
    End Property
    Public Property ReferenceSecondCircCon() As Double
        Get
            Return _ReferenceSecondCircCon
        End Get
        Set(ByVal value As Double)
            _ReferenceSecondCircCon = value
        End Set
    End Property
    Public Property ReferenceAncillaryCon() As Double
        Get
            Return _ReferenceAncillaryCon
        End Get
        Set(ByVal value As Double)
            _ReferenceAncillaryCon = value
        End Set
    End Property
    Public Property ReferenceTotalCon() As Double
        Get
            Return _ReferenceTotalCon
        End Get
        Set(ByVal value As Double)
            _ReferenceTotalCon = value
        End Set
    End Property

End Class
