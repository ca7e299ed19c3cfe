''' <summary>
''' Holds one zone's figures for a report that compares three variants of the same building: Actual,
''' Notional and Reference. Lighting and daylight figures are plain settable properties. Most are
''' strings, so the report receives text as given, and a few are doubles. The ventilation figures
''' are read-only and are not stored here at all; each one forwards to the linked AuxReportObject. A
''' caller creates the zone with the empty constructor, fills the settable properties, links the
''' auxiliary calculation, and only then reads the values for output.
''' </summary>
Public Class objComparisonReportZone
    Public Property Name As String
    Public Property Multiplicity As Integer
    Public Property FloorArea As Double
    Public Property NCMActivityName As String
    Public Property OrderInt As Integer
    ''' <summary>
    ''' Nothing is derived or defaulted at construction. Until assigned, every String property stays
    ''' Nothing and every numeric property stays 0, so an unset numeric value cannot be told apart
    ''' from a real zero.
    ''' </summary>
    Public Sub New()
    End Sub
    'Zone Data
    Public Property ActualDaylightControl As String
    Public Property NotionalDaylightControl As String
    Public Property ReferenceDaylightControl As String


    ''' <summary>
    ''' Each variant carries its APD twice: as text and as a separate Double factor. The two are
    ''' independent properties, and nothing here keeps them consistent, so the caller must set both
    ''' together.
    ''' </summary>
    Public Property ActualAPD As String
    Public Property NotionalAPD As String
    Public Property ReferenceAPD As String
    Public Property ActualAPDFactor As Double
    Public Property NotionalAPDFactor As Double
    Public Property ReferenceAPDFactor As Double

    Public Property ActualConstIllControl As String
    Public Property NotionalConstIllControl As String
    Public Property ReferenceConstIllControl As String

    ''' <summary>
    ''' Efficacy and power density are strings, so any unit or number formatting has to happen
    ''' before assignment; the report cannot reformat them as numbers.
    ''' </summary>
    Public Property ActualEfficacy As String
    Public Property NotionalEfficacy As String
    Public Property ReferenceEfficacy As String
    Public Property ActualPowerDensity As String
    Public Property NotionalPowerDensity As String
    Public Property ReferencePowerDensity As String

    ''' <summary>
    ''' DF and illuminance level are Doubles while MF is a String, so within this group only MF can
    ''' be left empty (Nothing) instead of reading as 0.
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

    ''' <summary>
    ''' The back-space sensor setting is text, but its parasitic power is numeric, giving three
    ''' pairs that are set independently.
    ''' </summary>
    Public Property ActualBackSpaceSensor As String
    Public Property NotionalBackSpaceSensor As String
    Public Property ReferenceBackSpaceSensor As String
    Public Property ActualParasiticPower As Double
    Public Property NotionalParasiticPower As Double
    Public Property ReferenceParasiticPower As Double

    Public Property ActualPhotocellTimerClock As String
    Public Property NotionalPhotocellTimerClock As String
    Public Property ReferencePhotocellTimerClock As String
    ''' <summary>
    ''' The display lighting efficacy and ATS values follow the same three-variant pattern as the
    ''' general lighting ones above. They are stored as text.
    ''' </summary>
    Public Property ActualDisplayLightingEfficacy As String
    Public Property NotionalDisplayLightingEfficacy As String
    Public Property ReferenceDisplayLightingEfficacy As String
    Public Property ActualDisplayATS As String
    Public Property NotionalDisplayATS As String
    Public Property ReferenceDisplayATS As String
    ''' <summary>
    ''' Every ventilation getter below reads through this field on each call rather than keeping a
    ''' copy. Assign it before the report reads those properties, and expect them to reflect any
    ''' later change to the linked object. It starts as Nothing, and the getters use ?. and give 0
    ''' (SystemType: Nothing) when no calculation is linked.
    ''' </summary>
    Public AuxReportObject As objAuxCalc2021 = Nothing
    Public ReadOnly Property ActualSystemType As String
        Get
            Return Me.AuxReportObject?.SystemType
        End Get
    End Property
    Public ReadOnly Property ActualPPD As Double
        Get
            ' The ?. yields a nullable Double, and the two-argument If replaces Nothing with 0.0.
            ' For example, a linked ActualPPD of 2.5 returns 2.5, while no link returns 0. A
            ' linked value of exactly 0 also returns 0, so the two cases look the same to the
            ' report.
            Return If(Me.AuxReportObject?.ActualPPD, 0.0)
        End Get
    End Property
    Public ReadOnly Property ActualHours As Double
        Get
            Return If(Me.AuxReportObject?.ActualHours, 0.0)
        End Get
    End Property
    Public ReadOnly Property ActualFPS As Double
        Get
            Return If(Me.AuxReportObject?.ActualFPS, 0.0)
        End Get
    End Property
    Public ReadOnly Property NotionalPPD As Double
        Get
            Return If(Me.AuxReportObject?.NotionalPPD, 0.0)
        End Get
    End Property
    ''' <summary>
    ''' Hours are exposed only for Actual and Notional; there is no Reference hours property in this
    ''' class.
    ''' </summary>
    Public ReadOnly Property NotionalHours As Double
        Get
            Return If(Me.AuxReportObject?.NotionalHours, 0.0)
        End Get
    End Property
    Public ReadOnly Property NotionalFPS As Double
        Get
            Return If(Me.AuxReportObject?.NotionalFPS, 0.0)
        End Get
    End Property
    ''' <summary>
    ''' The Reference getters have the same shape as the Actual and Notional ones. Each reads its
    ''' own like-named member on the linked object, so the three variants never share a value here.
    ''' </summary>
    Public ReadOnly Property ReferencePPD As Double
        Get
            Return If(Me.AuxReportObject?.ReferencePPD, 0.0)
        End Get
    End Property
    Public ReadOnly Property ReferenceFPS As Double
        Get
            Return If(Me.AuxReportObject?.ReferenceFPS, 0.0)
        End Get
    End Property
    Public ReadOnly Property ActualAdditionalExtractFPS As Double
        Get
            Return If(Me.AuxReportObject?.ActualAdditionalExtractFPS, 0.0)
        End Get
    End Property
    Public ReadOnly Property NotionalAdditionalExtractFPS As Double
        Get
            Return If(Me.AuxReportObject?.NotionalAdditionalExtractFPS, 0.0)
        End Get
    End Property
    Public ReadOnly Property ReferenceAdditionalExtractFPS As Double
        Get
            Return If(Me.AuxReportObject?.ReferenceAdditionalExtractFPS, 0.0)
        End Get
    End Property
    Public ReadOnly Property ActualIntegralFanRatio As Double
        Get
            Return If(Me.AuxReportObject?.ActualIntegralFanRatio, 0.0)
        End Get
    End Property
    Public ReadOnly Property NotionalIntegralFanRatio As Double
        Get
            Return If(Me.AuxReportObject?.NotionalIntegralFanRatio, 0.0)
        End Get
    End Property
    Public ReadOnly Property ReferenceIntegralFanRatio As Double
        Get
            Return If(Me.AuxReportObject?.ReferenceIntegralFanRatio, 0.0)
        End Get
    End Property
    ''' <summary>
    ''' From here on, every group forwards one like-named value per variant. Renaming a member on
    ''' objAuxCalc2021 means updating the matching getter here.
    ''' </summary>
    Public ReadOnly Property ActualAdditionalExtractSFP As Double
        Get
            Return If(Me.AuxReportObject?.ActualAdditionalExtractSFP, 0.0)
        End Get
    End Property
    Public ReadOnly Property NotionalAdditionalExtractSFP As Double
        Get
            Return If(Me.AuxReportObject?.NotionalAdditionalExtractSFP, 0.0)
        End Get
    End Property
    Public ReadOnly Property ReferenceAdditionalExtractSFP As Double
        Get
            Return If(Me.AuxReportObject?.ReferenceAdditionalExtractSFP, 0.0)
        End Get
    End Property
    Public ReadOnly Property ActualSystemSFP As Double
        Get
            Return If(Me.AuxReportObject?.ActualSystemSFP, 0.0)
        End Get
    End Property
    Public ReadOnly Property NotionalSystemSFP As Double
        Get
            Return If(Me.AuxReportObject?.NotionalSystemSFP, 0.0)
        End Get
    End Property
    Public ReadOnly Property ReferenceSystemSFP As Double
        Get
            Return If(Me.AuxReportObject?.ReferenceSystemSFP, 0.0)
        End Get
    End Property
    Public ReadOnly Property ActualFAR As Double
        Get
            Return If(Me.AuxReportObject?.ActualFAR, 0.0)
        End Get
    End Property
    Public ReadOnly Property NotionalFAR As Double
        Get
            Return If(Me.AuxReportObject?.NotionalFAR, 0.0)
        End Get
    End Property
    Public ReadOnly Property ReferenceFAR As Double
        Get
            Return If(Me.AuxReportObject?.ReferenceFAR, 0.0)
        End Get
    End Property
    Public ReadOnly Property ActualSCR As Double
        Get
            Return If(Me.AuxReportObject?.ActualSCR, 0.0)
        End Get
    End Property
    Public ReadOnly Property NotionalSCR As Double
        Get
            Return If(Me.AuxReportObject?.NotionalSCR, 0.0)
        End Get
    End Property
    Public ReadOnly Property ReferenceSCR As Double
        Get
            Return If(Me.AuxReportObject?.ReferenceSCR, 0.0)
        End Get
    End Property
    ''' <summary>
    ''' To add another ventilation figure, add the member on objAuxCalc2021 and a getter of this
    ''' same If(?., 0.0) form. Keeping that form means the new getter also returns 0 while no
    ''' calculation is linked.
    ''' </summary>
    Public ReadOnly Property ActualAdditionalExtractFlowRate As Double
        Get
            Return If(Me.AuxReportObject?.ActualAdditionalExtractFlowRate, 0.0)
        End Get
    End Property
    Public ReadOnly Property NotionalAdditionalExtractFlowRate As Double
        Get
            Return If(Me.AuxReportObject?.NotionalAdditionalExtractFlowRate, 0.0)
        End Get
    End Property
    Public ReadOnly Property ReferenceAdditionalExtractFlowRate As Double
        Get
            Return If(Me.AuxReportObject?.ReferenceAdditionalExtractFlowRate, 0.0)
        End Get
    End Property
End Class
