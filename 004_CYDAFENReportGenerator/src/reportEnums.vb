''' <summary>
''' Holds the report, launch-client and output enumerations, plus two lookups that turn a ReportType
''' into display text through reportGlobals.RM.GetString. Each lookup first loads a fallback string.
''' It overwrites that string only when the type matches one of its Select Case branches, so a type
''' without a branch gets the fallback. The two lookups cover different sets: ReportName has 34
''' branches and ReportDescription has 32, and TPDFrequency and TPDPeakLoads have a name branch but
''' no description branch. Most resource keys are the prefix plus the member name; the
''' DomesticOverheating_2017 keys are the exceptions.
''' </summary>
Public Module reportEnums

    ''' <summary>
    ''' Every member has an explicit value, and the values run without gaps from 0 to 77, so a new
    ''' member would take 78. Renumbering an existing member would change which report any integer
    ''' converted to this enum selects.
    ''' </summary>
    Public Enum ReportType
        ''' <summary>
        ''' None of the EPC members has a branch in ReportName or ReportDescription, whether it is
        ''' one of 0 through 11 or a later one such as EPCAuxCalc2021 (71). Each therefore shows the
        ''' fallback title and description.
        ''' </summary>
        EPCAnnualTabularComparison = 0
        EPCAnnualConsumptionComparison = 1
        EPCAnnualCO2Emissions = 2
        EPCPeakConsumption = 3
        EPCHourlyConsumption = 4
        EPCWeeklyConsumption = 5
        EPCAnnualConsumption = 6
        EPCFuelConsumption = 7
        EPCHourlyEnergy = 8
        EPCWeeklyEnergy = 9
        EPCMonthlyEnergy = 10
        EPCAnnualRenewables = 11
        NPOAnnualEnergyConsumption = 12
        NPOMonthlyEnergyConsumption = 13
        NPOEnvelopeCompliance = 14
        NPOLightingCompliance = 15
        TPDGeneric = 16
        PeakLoads = 17
        PeakZoneLoads = 18
        Frequency = 19
        FrequencyLscp = 20
        EPCSystemSummary = 21
        EPCAuxCalc = 22
        EPCAnnualUse = 23
        EPCMonthlyUse = 24
        EPCCaseReport = 25
        TPDMonthly = 26
        TPDWeekly = 27
        TPDWeeklyFuel = 28
        UKBRInputSummary = 29
        UKBRSystemSummary = 30
        UKBRSolarCheck = 31
        UKBRZonesSystems = 32
        TPDAirSide = 33
        TPDWaterSide = 34
        TPDResults = 35
        TPDResultsLscp = 36
        TPDComparisonConsumption = 37
        TPDComparisonDemand = 38
        TPDComparisonCarbon = 39
        NPOComparisonConsumption = 40
        NPOComparisonDemand = 41
        NPOComparisonCarbon = 42
        BB101 = 43
        DFES = 44
        DirectShading = 45
        DaylightFactorRanges = 46
        TPDSizing = 47
        NPOComparisonCost = 48
        AnnualLoads = 49
        AnnualLoadsLscp = 50
        AnnualLoadsComparison = 51
        RunComparison = 52
        CIBSEOverheating = 53
        NPOXls = 54
        NPOUnmetHours = 55
        PeakLoadsComparison = 56
        NPOComparisonCostPerArea = 57
        NPOComparisonConsumptionPerArea = 58
        NPOComparisonCarbonPerArea = 59
        ClimateBasedDaylightModelling = 60
        PercentileLoads = 61
        BB101_2016 = 62
        FrequencyExcel = 63
        DFESDayByDay = 64
        DaylightReport = 65
        WindowGroupReport = 66
        DomesticOverheating_2017 = 67
        DomesticOverheatingDayByDay_2017 = 68
        BB1012016DayByDay = 69
        NPOComparisonConsumptionUSUnits = 70
        EPCAuxCalc2021 = 71
        EPCComparisonReport = 72
        TPDFrequency = 73
        TPDPeakLoads = 74
        TSDZoneLoadBreakdown = 75
        ''' <summary>
        ''' Neither DomesticOverheating_2026 nor DomesticOverheatingDayByDay_2026 has a branch in
        ''' ReportName or ReportDescription, so both return the NoName and NoDescription strings,
        ''' unlike DomesticOverheating_2017.
        ''' </summary>
        DomesticOverheating_2026 = 76
        DomesticOverheatingDayByDay_2026 = 77
    End Enum

    ''' <summary>
    ''' Values are explicit and consecutive from 0 to 11, so each member's integer stays fixed even
    ''' if members are reordered in the source.
    ''' </summary>
    Public Enum LaunchClient
        TasManager = 0
        Tas3D = 1
        BuildingSimulator = 2
        ResultsViewer = 3
        Systems = 4
        Weather = 5
        Constructions = 6
        Calendars = 7
        InternalConditions = 8
        UKBRStudio = 9
        NPOStudio = 10
        CBDMWizard = 11
    End Enum

    ''' <summary>
    ''' No explicit values are given, so Visual Basic numbers the members from 0 in declaration
    ''' order: PDF is 0, XLS is 1 and View is 2. Inserting a member before View would shift View's
    ''' value.
    ''' </summary>
    Public Enum OutputType
        PDF
        XLS
        View
    End Enum

    ''' <summary>
    ''' Returns a localized report title. A type that matches no branch, such as
    ''' EPCHourlyConsumption (4) or DomesticOverheating_2026 (76), falls through the Select Case and
    ''' keeps the NoName string. TPDAirSide (33) instead returns the ReportName_TPDAirSide string. A
    ''' newly added ReportType needs its own branch and resource key here to get a title.
    ''' </summary>
    Public Function ReportName(type As ReportType) As String

        ' Assigning the fallback to the function name first gives every path a result, at the cost
        ' of one extra resource lookup when a branch later overwrites it.
        ReportName = reportGlobals.RM.GetString("ReportName_NoName")

        ' Each enum value matches at most one branch and only that branch runs, so branch order
        ' has no effect and the list need not follow enum order.
        Select Case type
            Case ReportType.TPDAirSide
                ReportName = reportGlobals.RM.GetString("ReportName_TPDAirSide")
            Case ReportType.TPDResults
                ReportName = reportGlobals.RM.GetString("ReportName_TPDResults")
            Case ReportType.TPDWaterSide
                ReportName = reportGlobals.RM.GetString("ReportName_TPDWaterSide")
            Case ReportType.TPDComparisonConsumption
                ReportName = reportGlobals.RM.GetString("ReportName_TPDComparisonConsumption")
            Case ReportType.TPDComparisonDemand
                ReportName = reportGlobals.RM.GetString("ReportName_TPDComparisonDemand")
            Case ReportType.TPDComparisonCarbon
                ReportName = reportGlobals.RM.GetString("ReportName_TPDComparisonCarbon")
            Case ReportType.TPDSizing
                ReportName = reportGlobals.RM.GetString("ReportName_TPDSizing")
            Case ReportType.NPOComparisonConsumption
                ReportName = reportGlobals.RM.GetString("ReportName_NPOComparisonConsumption")
            Case ReportType.NPOComparisonDemand
                ReportName = reportGlobals.RM.GetString("ReportName_NPOComparisonDemand")
            Case ReportType.NPOComparisonCarbon
                ReportName = reportGlobals.RM.GetString("ReportName_NPOComparisonCarbon")
            Case ReportType.NPOComparisonCost
                ReportName = reportGlobals.RM.GetString("ReportName_NPOComparisonCost")
            Case ReportType.NPOComparisonConsumptionPerArea
                ReportName = reportGlobals.RM.GetString("ReportName_NPOComparisonConsumptionPerArea")
            Case ReportType.NPOComparisonCarbonPerArea
                ReportName = reportGlobals.RM.GetString("ReportName_NPOComparisonCarbonPerArea")
            Case ReportType.NPOComparisonCostPerArea
                ReportName = reportGlobals.RM.GetString("ReportName_NPOComparisonCostPerArea")
            Case ReportType.PeakZoneLoads
                ReportName = reportGlobals.RM.GetString("ReportName_PeakZoneLoads")
            Case ReportType.PeakLoads
                ReportName = reportGlobals.RM.GetString("ReportName_PeakLoads")
            Case ReportType.PeakLoadsComparison
                ReportName = reportGlobals.RM.GetString("ReportName_PeakLoadsComparison")
            Case ReportType.Frequency
                ReportName = reportGlobals.RM.GetString("ReportName_Frequency")
            Case ReportType.DFES
                ReportName = reportGlobals.RM.GetString("ReportName_DFES")
            Case ReportType.DirectShading
                ReportName = reportGlobals.RM.GetString("ReportName_DirectShading")
            Case ReportType.DaylightFactorRanges
                ReportName = reportGlobals.RM.GetString("ReportName_DaylightFactorRanges")
            Case ReportType.BB101
                ReportName = reportGlobals.RM.GetString("ReportName_BB101")
            Case ReportType.UKBRSolarCheck
                ReportName = reportGlobals.RM.GetString("ReportName_UKBRSolarCheck")
            Case ReportType.AnnualLoads
                ReportName = reportGlobals.RM.GetString("ReportName_AnnualLoads")
            Case ReportType.AnnualLoadsComparison
                ReportName = reportGlobals.RM.GetString("ReportName_AnnualLoadsComparison")
            Case ReportType.ClimateBasedDaylightModelling
                ReportName = reportGlobals.RM.GetString("ReportName_ClimateBasedDaylightModelling")
            Case ReportType.PercentileLoads
                ReportName = reportGlobals.RM.GetString("ReportName_PercentileLoads")
            Case ReportType.BB101_2016
                ReportName = reportGlobals.RM.GetString("ReportName_BB101_2016")
            Case ReportType.DaylightReport
                ReportName = reportGlobals.RM.GetString("ReportName_DaylightReport")
            Case ReportType.WindowGroupReport
                ReportName = reportGlobals.RM.GetString("ReportName_WindowGroupReport")
            ' The key drops the year suffix, so this branch reads ReportName_DomesticOverheating
            ' rather than a key built from the member name. DomesticOverheatingDayByDay_2017 (68)
            ' has no branch.
            Case ReportType.DomesticOverheating_2017
                ReportName = reportGlobals.RM.GetString("ReportName_DomesticOverheating")
            ' TPDFrequency and TPDPeakLoads have titles here but no branch in ReportDescription,
            ' so their descriptions fall back to the NoDescription string.
            Case ReportType.TPDFrequency
                ReportName = reportGlobals.RM.GetString("ReportName_TPDFrequency")
            Case ReportType.TPDPeakLoads
                ReportName = reportGlobals.RM.GetString("ReportName_TPDPeakLoads")
            Case ReportType.TSDZoneLoadBreakdown
                ReportName = reportGlobals.RM.GetString("ReportName_TSDZoneLoadBreakdown")
        End Select

    End Function

    ''' <summary>
    ''' Returns a localized report description, using the same fallback-then-override pattern as
    ''' ReportName. A type with no branch, such as TPDPeakLoads (74), returns the
    ''' ReportDescription_NoDescription string, while DFES (44) returns ReportDescription_DFES. The
    ''' branches are ordered differently from ReportName; for example, TPDSizing sits after BB101
    ''' here, which changes nothing because only the matching branch runs.
    ''' </summary>
    Public Function ReportDescription(type As ReportType) As String

        ' Loaded on every call and kept only when the type has no branch below.
        ReportDescription = reportGlobals.RM.GetString("ReportDescription_NoDescription")

        Select Case type
            Case ReportType.TPDAirSide
                ReportDescription = reportGlobals.RM.GetString("ReportDescription_TPDAirSide")
            Case ReportType.TPDWaterSide
                ReportDescription = reportGlobals.RM.GetString("ReportDescription_TPDWaterSide")
            Case ReportType.TPDResults
                ReportDescription = reportGlobals.RM.GetString("ReportDescription_TPDResults")
            Case ReportType.TPDComparisonConsumption
                ReportDescription = reportGlobals.RM.GetString("ReportDescription_TPDComparisonConsumption")
            Case ReportType.TPDComparisonDemand
                ReportDescription = reportGlobals.RM.GetString("ReportDescription_TPDComparisonDemand")
            Case ReportType.TPDComparisonCarbon
                ReportDescription = reportGlobals.RM.GetString("ReportDescription_TPDComparisonCarbon")
            Case ReportType.NPOComparisonConsumption
                ReportDescription = reportGlobals.RM.GetString("ReportDescription_NPOComparisonConsumption")
            Case ReportType.NPOComparisonDemand
                ReportDescription = reportGlobals.RM.GetString("ReportDescription_NPOComparisonDemand")
            Case ReportType.NPOComparisonCarbon
                ReportDescription = reportGlobals.RM.GetString("ReportDescription_NPOComparisonCarbon")
            Case ReportType.NPOComparisonCost
                ReportDescription = reportGlobals.RM.GetString("ReportDescription_NPOComparisonCost")
            Case ReportType.NPOComparisonConsumptionPerArea
                ReportDescription = reportGlobals.RM.GetString("ReportDescription_NPOComparisonConsumptionPerArea")
            Case ReportType.NPOComparisonCarbonPerArea
                ReportDescription = reportGlobals.RM.GetString("ReportDescription_NPOComparisonCarbonPerArea")
            Case ReportType.NPOComparisonCostPerArea
                ReportDescription = reportGlobals.RM.GetString("ReportDescription_NPOComparisonCostPerArea")
            Case ReportType.PeakZoneLoads
                ReportDescription = reportGlobals.RM.GetString("ReportDescription_PeakZoneLoads")
            Case ReportType.PeakLoads
                ReportDescription = reportGlobals.RM.GetString("ReportDescription_PeakLoads")
            Case ReportType.PeakLoadsComparison
                ReportDescription = reportGlobals.RM.GetString("ReportDescription_PeakLoadsComparison")
            Case ReportType.Frequency
                ReportDescription = reportGlobals.RM.GetString("ReportDescription_Frequency")
            Case ReportType.DFES
                ReportDescription = reportGlobals.RM.GetString("ReportDescription_DFES")
            Case ReportType.DirectShading
                ReportDescription = reportGlobals.RM.GetString("ReportDescription_DirectShading")
            Case ReportType.DaylightFactorRanges
                ReportDescription = reportGlobals.RM.GetString("ReportDescription_DaylightFactorRanges")
            Case ReportType.BB101
                ReportDescription = reportGlobals.RM.GetString("ReportDescription_BB101")
            Case ReportType.TPDSizing
                ReportDescription = reportGlobals.RM.GetString("ReportDescription_TPDSizing")
            Case ReportType.UKBRSolarCheck
                ReportDescription = reportGlobals.RM.GetString("ReportDescription_UKBRSolarCheck")
            Case ReportType.AnnualLoads
                ReportDescription = reportGlobals.RM.GetString("ReportDescription_AnnualLoads")
            Case ReportType.AnnualLoadsComparison
                ReportDescription = reportGlobals.RM.GetString("ReportDescription_AnnualLoadsComparison")
            Case ReportType.ClimateBasedDaylightModelling
                ReportDescription = reportGlobals.RM.GetString("ReportDescription_ClimateBasedDaylightModelling")
            Case ReportType.PercentileLoads
                ReportDescription = reportGlobals.RM.GetString("ReportDescription_PercentileLoads")
            Case ReportType.BB101_2016
                ReportDescription = reportGlobals.RM.GetString("ReportDescription_BB101_2016")
            Case ReportType.DaylightReport
                ReportDescription = reportGlobals.RM.GetString("ReportDescription_DaylightReport")
            Case ReportType.WindowGroupReport
                ReportDescription = reportGlobals.RM.GetString("ReportDescription_WindowGroupReport")
            ' This key uses the abbreviation DomOverheat instead of the member name, and it
            ' differs from the name key used for the same type in ReportName.
            Case ReportType.DomesticOverheating_2017
                ReportDescription = reportGlobals.RM.GetString("ReportDescription_DomOverheat")
            ' Any ReportType from 0 to 77 not listed in this Select Case ends with the fallback
            ' description.
            Case ReportType.TSDZoneLoadBreakdown
                ReportDescription = reportGlobals.RM.GetString("ReportDescription_TSDZoneLoadBreakdown")
        End Select

    End Function


End Module
