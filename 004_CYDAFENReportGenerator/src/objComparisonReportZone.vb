''' <summary>
''' One zone's row set for the comparison report, with every figure held three times, for the
''' actual, notional and reference buildings. Lighting and daylighting values are stored here, while
''' the ventilation values are read through from AuxReportObject.
''' </summary>
Public Class objComparisonReportZone
    Public Property Name As String
    Public Property Multiplicity As Integer
    Public Property FloorArea As Double
    Public Property NCMActivityName As String
    Public Property OrderInt As Integer
    ''' <summary>
    ''' No setup is done here. Until the caller assigns them, String properties stay Nothing and
    ''' numeric properties stay 0.
    ''' </summary>
    Public Sub New()
    End Sub
    'Zone Data
    Public Property ActualDaylightControl As String
    Public Property NotionalDaylightControl As String
    Public Property ReferenceDaylightControl As String


    ''' <summary>
    ''' The set properties perform no validation or range checks. Whatever the caller assigns is
    ''' what the report shows.
    ''' </summary>
    Public Property ActualAPD As String
    Public Property NotionalAPD As String
    Public Property ReferenceAPD As String
    ''' <summary>
    ''' The factors are held as Double next to the String APD values, so numeric work is done on
    ''' these rather than on the text fields.
    ''' </summary>
    Public Property ActualAPDFactor As Double
    Public Property NotionalAPDFactor As Double
    Public Property ReferenceAPDFactor As Double

    Public Property ActualConstIllControl As String
    Public Property NotionalConstIllControl As String
    Public Property ReferenceConstIllControl As String

    Public Property ActualEfficacy As String
    Public Property NotionalEfficacy As String
    Public Property ReferenceEfficacy As String
    Public Property ActualPowerDensity As String
    Public Property NotionalPowerDensity As String
    Public Property ReferencePowerDensity As String

    ''' <summary>
    ''' Daylight factors are Double with no bounds enforced, so out-of-range inputs pass through
    ''' unchanged.
    ''' </summary>
    Public Property ActualDF As Double
    Public Property NotionalDF As Double
    Public Property ReferenceDF As Double
    Public Property ActualMF As String
    Public Property NotionalMF As String
    Public Property ReferenceMF As String
    Public Property ActualIlluminanceLevel As Double
    Public Property NotionalIlluminanceLevel As Double
    Public Property ReferenceIlluminanceLevel As Double

    Public Property ActualBackSpaceSensor As String
    Public Property NotionalBackSpaceSensor As String
    Public Property ReferenceBackSpaceSensor As String
    Public Property ActualParasiticPower As Double
    Public Property NotionalParasiticPower As Double
    Public Property ReferenceParasiticPower As Double

    Public Property ActualPhotocellTimerClock As String
    Public Property NotionalPhotocellTimerClock As String
    Public Property ReferencePhotocellTimerClock As String
    Public Property ActualDisplayLightingEfficacy As String
    Public Property NotionalDisplayLightingEfficacy As String
    Public Property ReferenceDisplayLightingEfficacy As String
    Public Property ActualDisplayATS As String
    Public Property NotionalDisplayATS As String
    Public Property ReferenceDisplayATS As String
    ''' <summary>
    ''' Every ventilation getter below reads through this field on each call rather than keeping a
    ''' copy. Assign it before the report reads those properties, and expect them to reflect any
    ''' later change to the linked object. It starts as Nothing, and the getters use ?. so that a
    ''' missing calculation does not throw a null-reference error in the getter itself.
    ''' </summary>
    Public AuxReportObject As objAuxCalc2021 = Nothing
    ''' <summary>
    ''' Gives Nothing when no auxiliary calculation is linked.
    ''' </summary>
    Public ReadOnly Property ActualSystemType As String
        Get
            Return Me.AuxReportObject?.SystemType
        End Get
    End Property
    ''' <summary>
    ''' Each value in this block comes from the same linked object. The Actual, Notional and
    ''' Reference entries of one figure always come from one source and stay consistent with each
    ''' other.
    ''' </summary>
    Public ReadOnly Property ActualPPD As Double
        Get
            Return Me.AuxReportObject?.ActualPPD
        End Get
    End Property
    Public ReadOnly Property ActualHours As Double
        Get
            Return Me.AuxReportObject?.ActualHours
        End Get
    End Property
    Public ReadOnly Property ActualFPS As Double
        Get
            Return Me.AuxReportObject?.ActualFPS
        End Get
    End Property
    Public ReadOnly Property NotionalPPD As Double
        Get
            Return Me.AuxReportObject?.NotionalPPD
        End Get
    End Property
    Public ReadOnly Property NotionalHours As Double
        Get
            Return Me.AuxReportObject?.NotionalHours
        End Get
    End Property
    Public ReadOnly Property NotionalFPS As Double
        Get
            Return Me.AuxReportObject?.NotionalFPS
        End Get
    End Property
    Public ReadOnly Property ReferencePPD As Double
        Get
            Return Me.AuxReportObject?.ReferencePPD
        End Get
    End Property
    Public ReadOnly Property ReferenceFPS As Double
        Get
            Return Me.AuxReportObject?.ReferenceFPS
        End Get
    End Property
    Public ReadOnly Property ActualAdditionalExtractFPS As Double
        Get
            Return Me.AuxReportObject?.ActualAdditionalExtractFPS
        End Get
    End Property
    Public ReadOnly Property NotionalAdditionalExtractFPS As Double
        Get
            Return Me.AuxReportObject?.NotionalAdditionalExtractFPS
        End Get
    End Property
    Public ReadOnly Property ReferenceAdditionalExtractFPS As Double
        Get
            Return Me.AuxReportObject?.ReferenceAdditionalExtractFPS
        End Get
    End Property
    Public ReadOnly Property ActualIntegralFanRatio As Double
        Get
            Return Me.AuxReportObject?.ActualIntegralFanRatio
        End Get
    End Property
    Public ReadOnly Property NotionalIntegralFanRatio As Double
        Get
            Return Me.AuxReportObject?.NotionalIntegralFanRatio
        End Get
    End Property
    Public ReadOnly Property ReferenceIntegralFanRatio As Double
        Get
            Return Me.AuxReportObject?.ReferenceIntegralFanRatio
        End Get
    End Property
    Public ReadOnly Property ActualAdditionalExtractSFP As Double
        Get
            Return Me.AuxReportObject?.ActualAdditionalExtractSFP
        End Get
    End Property
    Public ReadOnly Property NotionalAdditionalExtractSFP As Double
        Get
            Return Me.AuxReportObject?.NotionalAdditionalExtractSFP
        End Get
    End Property
    Public ReadOnly Property ReferenceAdditionalExtractSFP As Double
        Get
            Return Me.AuxReportObject?.ReferenceAdditionalExtractSFP
        End Get
    End Property
    Public ReadOnly Property ActualSystemSFP As Double
        Get
            Return Me.AuxReportObject?.ActualSystemSFP
        End Get
    End Property
    Public ReadOnly Property NotionalSystemSFP As Double
        Get
            Return Me.AuxReportObject?.NotionalSystemSFP
        End Get
    End Property
    Public ReadOnly Property ReferenceSystemSFP As Double
        Get
            Return Me.AuxReportObject?.ReferenceSystemSFP
        End Get
    End Property
    Public ReadOnly Property ActualFAR As Double
        Get
            Return Me.AuxReportObject?.ActualFAR
        End Get
    End Property
    Public ReadOnly Property NotionalFAR As Double
        Get
            Return Me.AuxReportObject?.NotionalFAR
        End Get
    End Property
    Public ReadOnly Property ReferenceFAR As Double
        Get
            Return Me.AuxReportObject?.ReferenceFAR
        End Get
    End Property
    Public ReadOnly Property ActualSCR As Double
        Get
            Return Me.AuxReportObject?.ActualSCR
        End Get
    End Property
    Public ReadOnly Property NotionalSCR As Double
        Get
            Return Me.AuxReportObject?.NotionalSCR
        End Get
    End Property
    Public ReadOnly Property ReferenceSCR As Double
        Get
            Return Me.AuxReportObject?.ReferenceSCR
        End Get
    End Property
    Public ReadOnly Property ActualAdditionalExtractFlowRate As Double
        Get
            Return Me.AuxReportObject?.ActualAdditionalExtractFlowRate
        End Get
    End Property
    Public ReadOnly Property NotionalAdditionalExtractFlowRate As Double
        Get
            Return Me.AuxReportObject?.NotionalAdditionalExtractFlowRate
        End Get
    End Property
    Public ReadOnly Property ReferenceAdditionalExtractFlowRate As Double
        Get
            Return Me.AuxReportObject?.ReferenceAdditionalExtractFlowRate
        End Get
    End Property
End Class
