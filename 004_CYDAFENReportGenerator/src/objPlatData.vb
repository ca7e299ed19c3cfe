' Report data objects: auxiliary-energy figures per system and zone, project and gain components,
' renewables per building, zone-to-system assignments, plant circuit rows and solar gain checks.
' The objects are mostly plain containers that callers fill and then read back. Only two hold
' logic. objPlantData turns a circuit type code into an image key or a display label, and flags
' whether a row is a graph point or a component value. objSolarGain scales and rounds its gains
' and derives a pass flag from them.
Imports CYDAFEN.Controls
Imports CYDAFEN.ReportGenerator.Data


''' <summary>
''' Each quantity appears three times, as Actual, Notional and Reference values for one system in
''' one zone, so the three variants can be reported side by side. Reference has no Hours property.
''' The trailing comments give the units assumed for people, hours and flow.
''' </summary>
Public Class objAuxCalc2021

    Public Property SystemName As String
    Public Property SystemType As String
    Public Property ZoneName As String


    Public Property ActualPPD As Double 'Persons
    Public Property ActualHours As Double 'Hours
    Public Property ActualFPS As Double 'm3/s
    Public Property NotionalPPD As Double 'Persons
    Public Property NotionalHours As Double 'Hours
    Public Property NotionalFPS As Double 'm3/s
    Public Property ReferencePPD As Double 'Persons
    Public Property ReferenceFPS As Double 'm3/s
    ''' <summary>
    ''' Area and Multi carry no unit comment, and nothing in this class derives anything from them.
    ''' </summary>
    Public Property Area As Double
    Public Property Multi As Integer

    ''' <summary>
    ''' Nothing in the class ties these three values to the AdditionalExtractFlowRate properties
    ''' further down. Each is set independently by whoever fills the object.
    ''' </summary>
    Public Property ActualAdditionalExtractFPS As Double
    Public Property NotionalAdditionalExtractFPS As Double
    Public Property ReferenceAdditionalExtractFPS As Double

    ''' <summary>
    ''' Unlike the Notional and Reference values, ActualIntegralFanRatio has no initialiser. It
    ''' still starts at zero, because that is the default for Double, so every numeric property here
    ''' starts at 0.
    ''' </summary>
    Public Property ActualIntegralFanRatio As Double
    Public Property NotionalIntegralFanRatio As Double = 0
    Public Property ReferenceIntegralFanRatio As Double = 0

    Public Property ActualAdditionalExtractSFP As Double = 0
    Public Property NotionalAdditionalExtractSFP As Double = 0
    Public Property ReferenceAdditionalExtractSFP As Double = 0

    Public Property ActualSystemSFP As Double = 0
    Public Property NotionalSystemSFP As Double = 0
    Public Property ReferenceSystemSFP As Double = 0

    Public Property ActualFAR As Double = 0
    Public Property NotionalFAR As Double = 0
    Public Property ReferenceFAR As Double = 0

    Public Property ActualSCR As Double = 0
    Public Property NotionalSCR As Double = 0
    Public Property ReferenceSCR As Double = 0

    Public Property ActualAdditionalExtractFlowRate As Double = 0
    Public Property NotionalAdditionalExtractFlowRate As Double = 0
    Public Property ReferenceAdditionalExtractFlowRate As Double = 0

End Class

''' <summary>
''' Immutable name and description pair. Both values are fixed by the constructor, and there are no
''' setters.
''' </summary>
Public Class objProjComp

    Private namefield As String
    Private descfield As String

    Public Sub New(n As String, d As String)
        Me.namefield = n
        Me.descfield = d
    End Sub

    Public ReadOnly Property Name As String
        Get
            Return namefield
        End Get
    End Property

    Public ReadOnly Property Description As String
        Get
            Return descfield
        End Get
    End Property

End Class

''' <summary>
''' Fully mutable record with no validation. Time and Colour are kept as free text, and Val is a
''' bare number whose meaning comes only from the separate Unit string.
''' </summary>
Public Class objGainComp

    Private namefield As String
    Private typefield As String
    Private timefield As String
    Private valuefield As Double
    Private colfield As String
    Private unitField As String

    Public Property Name As String
        Get
            Return namefield
        End Get
        Set(value As String)
            namefield = value
        End Set
    End Property

    Public Property Type As String
        Get
            Return typefield
        End Get
        Set(value As String)
            typefield = value
        End Set
    End Property

    Public Property Colour As String
        Get
            Return colfield
        End Get
        Set(value As String)
            colfield = value
        End Set
    End Property

    Public Property Time As String
        Get
            Return timefield
        End Get
        Set(value As String)
            timefield = value
        End Set
    End Property

    Public Property Val As Double
        Get
            Return valuefield
        End Get
        Set(value As Double)
            valuefield = value
        End Set
    End Property

    Public Property Unit As String
        Get
            Return unitField
        End Get
        Set(value As String)
            unitField = value
        End Set
    End Property

End Class

''' <summary>
''' ComClass exposes the class to COM. There is no explicit constructor, so COM clients create it
''' with the implicit parameterless one and then set each property.
''' </summary>
<ComClass()>
Public Class objEPCRenewables

    Private NameField As String
    Private PVField As Double
    Private SHWField As Double
    Private TurbinesField As Double
    Private CHPField As Double
    Private AreaField As Double

    Public Property Name As String
        Get
            Return NameField
        End Get
        Set(value As String)
            NameField = value
        End Set
    End Property

    Public Property Area As Double
        Get
            Return AreaField
        End Get
        Set(value As Double)
            AreaField = value
        End Set
    End Property

    Public Property PV As Double
        Get
            Return PVField
        End Get
        Set(value As Double)
            PVField = value
        End Set
    End Property

    Public Property SHW As Double
        Get
            Return SHWField
        End Get
        Set(value As Double)
            SHWField = value
        End Set
    End Property

    Public Property Turbines As Double
        Get
            Return TurbinesField
        End Get
        Set(value As Double)
            TurbinesField = value
        End Set
    End Property

    Public Property CHP As Double
        Get
            Return CHPField
        End Get
        Set(value As Double)
            CHPField = value
        End Set
    End Property

End Class

''' <summary>
''' Records which ICName, system, heating circuit and cooling circuit serve a zone. The opaque
''' fields fld1 to fld5 back the five properties in constructor order.
''' </summary>
Public Class objZoneAssignment

    Private fld1 As String
    Private fld2 As String
    Private fld3 As String
    Private fld4 As String
    Private fld5 As String

    ''' <summary>
    ''' Argument order maps straight onto fld1 to fld5. All five are strings, so swapped arguments
    ''' still compile and only show up as wrong names in the report.
    ''' </summary>
    Public Sub New(zon As String, ic As String, sys As String, hc As String, cc As String)
        fld1 = zon
        fld2 = ic
        fld3 = sys
        fld4 = hc
        fld5 = cc
    End Sub

    Public Property ZoneName As String
        Set(value As String)
            fld1 = value
        End Set
        Get
            Return fld1
        End Get
    End Property

    Public Property ICName As String
        Set(value As String)
            fld2 = value
        End Set
        Get
            Return fld2
        End Get
    End Property

    Public Property SysName As String
        Set(value As String)
            fld3 = value
        End Set
        Get
            Return fld3
        End Get
    End Property

    Public Property HeatCircName As String
        Set(value As String)
            fld4 = value
        End Set
        Get
            Return fld4
        End Get
    End Property

    Public Property CoolCircName As String
        Set(value As String)
            fld5 = value
        End Set
        Get
            Return fld5
        End Get
    End Property


End Class

''' <summary>
''' One row of plant output, in one of two shapes. It is either a component variable and its value
''' on a named circuit, or an x/y point for a graph. The constructor used decides which fields are
''' filled and sets IsGraphObj accordingly.
''' </summary>
Public Class objPlantData

    Private circGuidField As String
    Private circNameField As String
    Private circTypeField As Integer
    Private compNameField As String
    Private compVarNameField As String
    Private compValField As String

    Private xVarNameField As String
    Private xValField As Double
    Private yVarNameField As String
    Private yValField As Double

    Private bGraph As Boolean


    ''' <summary>
    ''' Component-value row. The graph fields stay at Nothing or 0, and bGraph is False.
    ''' </summary>
    Public Sub New(circname As String, circguid As String, _
                   circtype As Integer, _
                   compname As String, compvar As String, compval As String)
        circNameField = circname
        circGuidField = circguid
        circTypeField = circtype
        compNameField = compname
        compVarNameField = compvar
        compValField = compval
        bGraph = False
    End Sub


    ''' <summary>
    ''' Graph-point row. Circuit name, circuit type, component variable and component value are
    ''' never set. CircuitName is therefore Nothing and CircuitType is 0, and the image properties
    ''' return whatever 0 maps to in the Select below.
    ''' </summary>
    Public Sub New(circguid As String, _
                   compname As String, xvarname As String, xval As Double, yvarname As String, yval As Double)

        circGuidField = circguid
        compNameField = compname
        xVarNameField = xvarname
        xValField = xval
        yVarNameField = yvarname
        yValField = yval

        bGraph = True

    End Sub

    Public ReadOnly Property CircuitName() As String
        Get
            Return circNameField
        End Get
    End Property

    Public ReadOnly Property CircuitGUID() As String
        Get
            Return circGuidField
        End Get
    End Property

    Public ReadOnly Property CircuitType() As Integer
        Get
            Return circTypeField
        End Get
    End Property

    ''' <summary>
    ''' Maps the circuit type code to an image key. Codes not listed, including types set by the
    ''' graph constructor that don't match, give an empty string. The negative codes -1 and -2 sit
    ''' outside the TPDsysID cases and are used for PV and wind turbines.
    ''' </summary>
    Public ReadOnly Property CircuitTypeImgStr As String
        Get
            Dim img As String = ""
            Select Case circTypeField
                Case TPDsysID.HcOneboiler
                    img = "heatcirc_oneboiler"
                Case TPDsysID.HcOneChiller
                    img = "coolcirc_onechiller"
                Case TPDsysID.DHWBoilerNoTank
                    img = "dhwcirc_boilernotank"
                Case TPDsysID.HDCircuitBoilerTank
                    img = "hdcirc_boilertank"
                Case TPDsysID.HDCircuitBoilerTankShwTank
                    img = "hdcirc_boiler2tankshw"
                Case TPDsysID.HDCircuitBoilerTankSHW
                    img = "hdcirc_boilertankshw"
                Case TPDsysID.HDCircuitCHP
                    img = "hdcirc_chp"
                Case TPDsysID.TriGeneration
                    img = "trigen"
                Case -1 'PV   
                    img = "pv"
                Case -2 'Wind Turbine
                    img = "turbine"
            End Select

            ' Assigning to the property name sets its return value, the same as Return img.
            CircuitTypeImgStr = img

        End Get
    End Property

    ''' <summary>
    ''' Despite the name, this returns a human-readable label, not an image. It mirrors
    ''' CircuitTypeImgStr case for case, so a new circuit type has to be added to both Select
    ''' blocks, or one of them will return an empty string for it.
    ''' </summary>
    Public ReadOnly Property CircuitTypeImg() As String
        Get
            Dim imgName As String = ""
            Select Case circTypeField
                Case TPDsysID.HcOneboiler
                    imgName = "Boiler Circuit"
                Case TPDsysID.HcOneChiller
                    imgName = "Chiller Circuit"
                Case TPDsysID.DHWBoilerNoTank
                    imgName = "DHW Circuit"
                Case TPDsysID.HDCircuitBoilerTank
                    imgName = "Heating & DHW Circuit with Tank"
                Case TPDsysID.HDCircuitBoilerTankShwTank
                    imgName = "Heating & DHW Circuit with Dual Tanks and SHW"
                Case TPDsysID.HDCircuitBoilerTankSHW
                    imgName = "Heating & DHW Circuit with Tank and SHW"
                Case TPDsysID.HDCircuitCHP
                    imgName = "Heating & DHW Circuit with CHP"
                Case TPDsysID.TriGeneration
                    imgName = "Tri-Generation Circuit with CHP"
                Case -1
                    imgName = "PV Panel"
                Case -2
                    imgName = "Wind Turbine"
            End Select

            CircuitTypeImg = imgName

        End Get
    End Property

    Public ReadOnly Property ComponentName() As String
        Get
            Return compNameField
        End Get
    End Property

    Public ReadOnly Property ComponentVariable() As String
        Get
            Return compVarNameField
        End Get
    End Property

    Public ReadOnly Property ComponentVarValue() As String
        Get
            Return compValField
        End Get
    End Property

    Public ReadOnly Property XVariableName As String
        Get
            Return xVarNameField
        End Get
    End Property

    Public ReadOnly Property XValue As Double
        Get
            Return xValField
        End Get
    End Property

    Public ReadOnly Property YVariableName As String
        Get
            Return yVarNameField
        End Get
    End Property

    Public ReadOnly Property YValue As Double
        Get
            Return yValField
        End Get
    End Property

    ''' <summary>
    ''' Tells consumers which property set is meaningful. When True, read XVariableName, XValue,
    ''' YVariableName and YValue. When False, read the circuit and component properties.
    ''' </summary>
    Public ReadOnly Property IsGraphObj As Boolean
        Get
            Return bGraph
        End Get
    End Property

End Class
''' <summary>
''' Immutable solar gain result for one named space. All values come in through the constructor, and
''' the gains are scaled and rounded only when read.
''' </summary>
Public Class objSolarGain

    Private nameField As String
    Private facadeField As Double
    Private areaField As Double
    Private topSideField As Integer
    Private actualGainField As Double
    Private limitGainField As Double
    Private intBlindsField As Boolean
    Private intSolarGainCheckField As Boolean
    Private percentageField As Double
    Private daylightfactorField As Double

    Public Sub New(nm As String, fac As Double, area As Double, topside As Integer, _
                   actGain As Double, limGain As Double, intBl As Boolean, intSGC As Boolean, _
                   dblPercent As Double, dblDaylightFactor As Double)
        nameField = nm
        facadeField = fac
        areaField = area
        topSideField = topside
        actualGainField = actGain
        limitGainField = limGain
        intBlindsField = intBl
        intSolarGainCheckField = intSGC
        percentageField = dblPercent
        daylightfactorField = dblDaylightFactor
    End Sub

    Public ReadOnly Property Name() As String
        Get
            Return nameField
        End Get
    End Property

    ''' <summary>
    ''' Converts the stored code into a label: 0 gives Neither, 1 gives Side Lit and 2 gives Top
    ''' Lit. Any other code gives an empty string. LitTypeEnum returns the raw code.
    ''' </summary>
    Public ReadOnly Property LitType() As String
        Get
            Dim topSideStr As String = ""
            Select Case topSideField
                Case 0
                    topSideStr = "Neither"
                Case 1
                    topSideStr = "Side Lit"
                Case 2
                    topSideStr = "Top Lit"
            End Select
            Return topSideStr
        End Get
    End Property

    Public ReadOnly Property LitTypeEnum() As Integer
        Get
            Return topSideField
        End Get
    End Property

    Public ReadOnly Property FacadeLength() As Double
        Get
            Return facadeField
        End Get
    End Property

    Public ReadOnly Property FloorArea() As Double
        Get
            Return areaField
        End Get
    End Property

    ''' <summary>
    ''' Divides the stored gain by 1000 and rounds to two decimals, for example 12346 gives 12.346,
    ''' which becomes 12.35. SolarGainLimit below applies the same scaling to the limit.
    ''' </summary>
    Public ReadOnly Property SolarGain() As Double
        Get
            Return Math.Round(actualGainField / 1000, 2)
        End Get
    End Property

    Public ReadOnly Property SolarGainLimit() As Double
        Get
            Return Math.Round(limitGainField / 1000, 2)
        End Get
    End Property

    ''' <summary>
    ''' Compares the rounded values, not the raw ones, and equality counts as a pass. For example,
    ''' an actual gain of 12344 against a limit of 12340 gives 12.34 and 12.34, so Passed is True
    ''' even though the raw gain is higher.
    ''' </summary>
    Public ReadOnly Property Passed() As Boolean
        Get
            Dim bField As Boolean = False
            If SolarGain <= SolarGainLimit Then
                bField = True
            End If
            Return bField
        End Get
    End Property

    ''' <summary>
    ''' Percentage and DaylightFactor are returned exactly as passed in, with no scaling or
    ''' rounding.
    ''' </summary>
    Public ReadOnly Property Percentage() As Double
        Get
            Return percentageField
        End Get
    End Property

    Public ReadOnly Property InternalBlinds() As Boolean
        Get
            Return intBlindsField
        End Get
    End Property

    Public ReadOnly Property SolarGainCheck() As Boolean
        Get
            Return intSolarGainCheckField
        End Get
    End Property

    Public ReadOnly Property DaylightFactor() As Double
        Get
            Return daylightfactorField
        End Get
    End Property

End Class
