Namespace My.Resources

    Partial Friend Module Resources

        Friend ReadOnly Property pnlTSDFrequency_tvwDayTypes_Col2() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_tvwDayTypes_Col2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_ZeroBandError() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_ZeroBandError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_ZoneAirTempExceed() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_ZoneAirTempExceed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_ZoneResTempExceed() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_ZoneResTempExceed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDLoads_InvalidEndDay() As String
            Get
                Return ResourceManager.GetString("pnlTSDLoads_InvalidEndDay", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDLoads_InvalidInput() As String
            Get
                Return ResourceManager.GetString("pnlTSDLoads_InvalidInput", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDLoads_InvalidStartDay() As String
            Get
                Return ResourceManager.GetString("pnlTSDLoads_InvalidStartDay", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDLoads_NegativeBoilerMargin() As String
            Get
                Return ResourceManager.GetString("pnlTSDLoads_NegativeBoilerMargin", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDLoads_NegativeChillerMargin() As String
            Get
                Return ResourceManager.GetString("pnlTSDLoads_NegativeChillerMargin", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDLoads_PositiveMulti() As String
            Get
                Return ResourceManager.GetString("pnlTSDLoads_PositiveMulti", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDLoads_StartDayAfterEndDay() As String
            Get
                Return ResourceManager.GetString("pnlTSDLoads_StartDayAfterEndDay", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDPeakLoads_btnMulti() As String
            Get
                Return ResourceManager.GetString("pnlTSDPeakLoads_btnMulti", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDPeakLoads_chkOutputCooling() As String
            Get
                Return ResourceManager.GetString("pnlTSDPeakLoads_chkOutputCooling", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDPeakLoads_chkOutputHeating() As String
            Get
                Return ResourceManager.GetString("pnlTSDPeakLoads_chkOutputHeating", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDPeakLoads_grpOptions() As String
            Get
                Return ResourceManager.GetString("pnlTSDPeakLoads_grpOptions", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDPeakLoads_grpReportZones() As String
            Get
                Return ResourceManager.GetString("pnlTSDPeakLoads_grpReportZones", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDPeakLoads_grpZones() As String
            Get
                Return ResourceManager.GetString("pnlTSDPeakLoads_grpZones", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDPeakLoads_InvalidEndDay() As String
            Get
                Return ResourceManager.GetString("pnlTSDPeakLoads_InvalidEndDay", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDPeakLoads_InvalidInput() As String
            Get
                Return ResourceManager.GetString("pnlTSDPeakLoads_InvalidInput", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDPeakLoads_InvalidStartDay() As String
            Get
                Return ResourceManager.GetString("pnlTSDPeakLoads_InvalidStartDay", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDPeakLoads_lblBoiler() As String
            Get
                Return ResourceManager.GetString("pnlTSDPeakLoads_lblBoiler", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDPeakLoads_lblChiller() As String
            Get
                Return ResourceManager.GetString("pnlTSDPeakLoads_lblChiller", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDPeakLoads_lblEnd() As String
            Get
                Return ResourceManager.GetString("pnlTSDPeakLoads_lblEnd", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDPeakLoads_lblFilter() As String
            Get
                Return ResourceManager.GetString("pnlTSDPeakLoads_lblFilter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDPeakLoads_lblMulti() As String
            Get
                Return ResourceManager.GetString("pnlTSDPeakLoads_lblMulti", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDPeakLoads_lblStart() As String
            Get
                Return ResourceManager.GetString("pnlTSDPeakLoads_lblStart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDPeakLoads_lblTSDZones() As String
            Get
                Return ResourceManager.GetString("pnlTSDPeakLoads_lblTSDZones", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDPeakLoads_NegativeBoilerMargin() As String
            Get
                Return ResourceManager.GetString("pnlTSDPeakLoads_NegativeBoilerMargin", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDPeakLoads_NegativeChillerMargin() As String
            Get
                Return ResourceManager.GetString("pnlTSDPeakLoads_NegativeChillerMargin", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDPeakLoads_NegativeMulti() As String
            Get
                Return ResourceManager.GetString("pnlTSDPeakLoads_NegativeMulti", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDPeakLoads_NoZoneGroup() As String
            Get
                Return ResourceManager.GetString("pnlTSDPeakLoads_NoZoneGroup", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDPeakLoads_StartDayAfterEndDay() As String
            Get
                Return ResourceManager.GetString("pnlTSDPeakLoads_StartDayAfterEndDay", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDPeakLoads_tvwReportZones_Col1() As String
            Get
                Return ResourceManager.GetString("pnlTSDPeakLoads_tvwReportZones_Col1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDPeakLoads_tvwReportZones_Col2() As String
            Get
                Return ResourceManager.GetString("pnlTSDPeakLoads_tvwReportZones_Col2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDPeakLoads_tvwZones_Col1() As String
            Get
                Return ResourceManager.GetString("pnlTSDPeakLoads_tvwZones_Col1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDPeakZones_NoOutput() As String
            Get
                Return ResourceManager.GetString("pnlTSDPeakZones_NoOutput", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlWindowGroupReport_grpReportWindows() As String
            Get
                Return ResourceManager.GetString("pnlWindowGroupReport_grpReportWindows", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlWindowGroupReport_grpWindows() As String
            Get
                Return ResourceManager.GetString("pnlWindowGroupReport_grpWindows", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlWindowGroupReport_lblDesc() As String
            Get
                Return ResourceManager.GetString("pnlWindowGroupReport_lblDesc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlWindowGroupReport_lblFilter() As String
            Get
                Return ResourceManager.GetString("pnlWindowGroupReport_lblFilter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlWindowGroupReport_NoWindows() As String
            Get
                Return ResourceManager.GetString("pnlWindowGroupReport_NoWindows", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlWindowGroupReport_NoWindowsInModel() As String
            Get
                Return ResourceManager.GetString("pnlWindowGroupReport_NoWindowsInModel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlWindowGroupReport_TwoWindowsSameNameError() As String
            Get
                Return ResourceManager.GetString("pnlWindowGroupReport_TwoWindowsSameNameError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlWindowGroupReport_Window() As String
            Get
                Return ResourceManager.GetString("pnlWindowGroupReport_Window", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PollutantLevels() As String
            Get
                Return ResourceManager.GetString("PollutantLevels", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Preparing() As String
            Get
                Return ResourceManager.GetString("Preparing", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProjectDescription() As String
            Get
                Return ResourceManager.GetString("ProjectDescription", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProjectDetails() As String
            Get
                Return ResourceManager.GetString("ProjectDetails", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProposedSystemsFile() As String
            Get
                Return ResourceManager.GetString("ProposedSystemsFile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PZL_Cooling() As String
            Get
                Return ResourceManager.GetString("PZL_Cooling", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PZL_CoolingUnitArea() As String
            Get
                Return ResourceManager.GetString("PZL_CoolingUnitArea", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PZL_FloorArea() As String
            Get
                Return ResourceManager.GetString("PZL_FloorArea", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PZL_Heating() As String
            Get
                Return ResourceManager.GetString("PZL_Heating", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PZL_HeatingUnitArea() As String
            Get
                Return ResourceManager.GetString("PZL_HeatingUnitArea", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PZL_ReportName() As String
            Get
                Return ResourceManager.GetString("PZL_ReportName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PZL_Volume() As String
            Get
                Return ResourceManager.GetString("PZL_Volume", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PZL_ZoneName() As String
            Get
                Return ResourceManager.GetString("PZL_ZoneName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RelativeHumidity() As String
            Get
                Return ResourceManager.GetString("RelativeHumidity", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportDesciption_NoDescription() As String
            Get
                Return ResourceManager.GetString("ReportDesciption_NoDescription", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportDescription_AnnualLoads() As String
            Get
                Return ResourceManager.GetString("ReportDescription_AnnualLoads", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportDescription_AnnualLoadsComparison() As String
            Get
                Return ResourceManager.GetString("ReportDescription_AnnualLoadsComparison", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportDescription_BB101() As String
            Get
                Return ResourceManager.GetString("ReportDescription_BB101", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportDescription_BB101_2016() As String
            Get
                Return ResourceManager.GetString("ReportDescription_BB101_2016", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportDescription_ClimateBasedDaylightModelling() As String
            Get
                Return ResourceManager.GetString("ReportDescription_ClimateBasedDaylightModelling", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportDescription_DaylightFactorRanges() As String
            Get
                Return ResourceManager.GetString("ReportDescription_DaylightFactorRanges", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportDescription_DaylightReport() As String
            Get
                Return ResourceManager.GetString("ReportDescription_DaylightReport", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportDescription_DFES() As String
            Get
                Return ResourceManager.GetString("ReportDescription_DFES", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportDescription_DirectShading() As String
            Get
                Return ResourceManager.GetString("ReportDescription_DirectShading", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportDescription_DomOverheat() As String
            Get
                Return ResourceManager.GetString("ReportDescription_DomOverheat", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportDescription_Frequency() As String
            Get
                Return ResourceManager.GetString("ReportDescription_Frequency", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportDescription_NPOComparisonCarbon() As String
            Get
                Return ResourceManager.GetString("ReportDescription_NPOComparisonCarbon", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportDescription_NPOComparisonCarbonPerArea() As String
            Get
                Return ResourceManager.GetString("ReportDescription_NPOComparisonCarbonPerArea", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportDescription_NPOComparisonConsumption() As String
            Get
                Return ResourceManager.GetString("ReportDescription_NPOComparisonConsumption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportDescription_NPOComparisonConsumptionPerArea() As String
            Get
                Return ResourceManager.GetString("ReportDescription_NPOComparisonConsumptionPerArea", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportDescription_NPOComparisonCost() As String
            Get
                Return ResourceManager.GetString("ReportDescription_NPOComparisonCost", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportDescription_NPOComparisonCostPerArea() As String
            Get
                Return ResourceManager.GetString("ReportDescription_NPOComparisonCostPerArea", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportDescription_NPOComparisonDemand() As String
            Get
                Return ResourceManager.GetString("ReportDescription_NPOComparisonDemand", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportDescription_PeakLoads() As String
            Get
                Return ResourceManager.GetString("ReportDescription_PeakLoads", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportDescription_PeakLoadsComparison() As String
            Get
                Return ResourceManager.GetString("ReportDescription_PeakLoadsComparison", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportDescription_PeakZoneLoads() As String
            Get
                Return ResourceManager.GetString("ReportDescription_PeakZoneLoads", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportDescription_PercentileLoads() As String
            Get
                Return ResourceManager.GetString("ReportDescription_PercentileLoads", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportDescription_TPDAirSide() As String
            Get
                Return ResourceManager.GetString("ReportDescription_TPDAirSide", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportDescription_TPDComparisonCarbon() As String
            Get
                Return ResourceManager.GetString("ReportDescription_TPDComparisonCarbon", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportDescription_TPDComparisonConsumption() As String
            Get
                Return ResourceManager.GetString("ReportDescription_TPDComparisonConsumption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportDescription_TPDComparisonDemand() As String
            Get
                Return ResourceManager.GetString("ReportDescription_TPDComparisonDemand", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportDescription_TPDResults() As String
            Get
                Return ResourceManager.GetString("ReportDescription_TPDResults", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportDescription_TPDSizing() As String
            Get
                Return ResourceManager.GetString("ReportDescription_TPDSizing", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportDescription_TPDWaterSide() As String
            Get
                Return ResourceManager.GetString("ReportDescription_TPDWaterSide", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportDescription_TSDZoneLoadBreakdown() As String
            Get
                Return ResourceManager.GetString("ReportDescription_TSDZoneLoadBreakdown", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportDescription_UKBRSolarCheck() As String
            Get
                Return ResourceManager.GetString("ReportDescription_UKBRSolarCheck", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportDescription_WindowGroupReport() As String
            Get
                Return ResourceManager.GetString("ReportDescription_WindowGroupReport", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportName_AnnualLoads() As String
            Get
                Return ResourceManager.GetString("ReportName_AnnualLoads", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportName_AnnualLoadsComparison() As String
            Get
                Return ResourceManager.GetString("ReportName_AnnualLoadsComparison", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportName_BB101() As String
            Get
                Return ResourceManager.GetString("ReportName_BB101", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportName_BB101_2016() As String
            Get
                Return ResourceManager.GetString("ReportName_BB101_2016", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportName_ClimateBasedDaylightModelling() As String
            Get
                Return ResourceManager.GetString("ReportName_ClimateBasedDaylightModelling", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportName_DaylightFactorRanges() As String
            Get
                Return ResourceManager.GetString("ReportName_DaylightFactorRanges", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportName_DaylightReport() As String
            Get
                Return ResourceManager.GetString("ReportName_DaylightReport", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportName_DFES() As String
            Get
                Return ResourceManager.GetString("ReportName_DFES", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportName_DirectShading() As String
            Get
                Return ResourceManager.GetString("ReportName_DirectShading", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportName_DomesticOverheating() As String
            Get
                Return ResourceManager.GetString("ReportName_DomesticOverheating", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportName_DomesticOverheating_2017() As String
            Get
                Return ResourceManager.GetString("ReportName_DomesticOverheating_2017", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportName_DomesticOverheating_2026() As String
            Get
                Return ResourceManager.GetString("ReportName_DomesticOverheating_2026", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportName_Frequency() As String
            Get
                Return ResourceManager.GetString("ReportName_Frequency", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportName_NoName() As String
            Get
                Return ResourceManager.GetString("ReportName_NoName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportName_NPOComparisionConsumptionPerArea() As String
            Get
                Return ResourceManager.GetString("ReportName_NPOComparisionConsumptionPerArea", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportName_NPOComparisonCarbon() As String
            Get
                Return ResourceManager.GetString("ReportName_NPOComparisonCarbon", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportName_NPOComparisonCarbonPerArea() As String
            Get
                Return ResourceManager.GetString("ReportName_NPOComparisonCarbonPerArea", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportName_NPOComparisonConsumption() As String
            Get
                Return ResourceManager.GetString("ReportName_NPOComparisonConsumption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportName_NPOComparisonCost() As String
            Get
                Return ResourceManager.GetString("ReportName_NPOComparisonCost", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportName_NPOComparisonCostPerArea() As String
            Get
                Return ResourceManager.GetString("ReportName_NPOComparisonCostPerArea", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportName_NPOComparisonDemand() As String
            Get
                Return ResourceManager.GetString("ReportName_NPOComparisonDemand", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportName_PeakLoads() As String
            Get
                Return ResourceManager.GetString("ReportName_PeakLoads", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportName_PeakLoadsComparison() As String
            Get
                Return ResourceManager.GetString("ReportName_PeakLoadsComparison", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportName_PeakZoneLoads() As String
            Get
                Return ResourceManager.GetString("ReportName_PeakZoneLoads", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportName_PercentileLoads() As String
            Get
                Return ResourceManager.GetString("ReportName_PercentileLoads", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportName_TPDAirSide() As String
            Get
                Return ResourceManager.GetString("ReportName_TPDAirSide", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportName_TPDComparisonCarbon() As String
            Get
                Return ResourceManager.GetString("ReportName_TPDComparisonCarbon", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportName_TPDComparisonConsumption() As String
            Get
                Return ResourceManager.GetString("ReportName_TPDComparisonConsumption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportName_TPDComparisonDemand() As String
            Get
                Return ResourceManager.GetString("ReportName_TPDComparisonDemand", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportName_TPDFrequency() As String
            Get
                Return ResourceManager.GetString("ReportName_TPDFrequency", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportName_TPDPeakLoads() As String
            Get
                Return ResourceManager.GetString("ReportName_TPDPeakLoads", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportName_TPDResults() As String
            Get
                Return ResourceManager.GetString("ReportName_TPDResults", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportName_TPDSizing() As String
            Get
                Return ResourceManager.GetString("ReportName_TPDSizing", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportName_TPDWaterSide() As String
            Get
                Return ResourceManager.GetString("ReportName_TPDWaterSide", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportName_TSDZoneLoadBreakdown() As String
            Get
                Return ResourceManager.GetString("ReportName_TSDZoneLoadBreakdown", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportName_UKBRSolarCheck() As String
            Get
                Return ResourceManager.GetString("ReportName_UKBRSolarCheck", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportName_WindowGroupReport() As String
            Get
                Return ResourceManager.GetString("ReportName_WindowGroupReport", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Reports_XMLError() As String
            Get
                Return ResourceManager.GetString("Reports_XMLError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ResultantTemperature() As String
            Get
                Return ResourceManager.GetString("ResultantTemperature", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Results() As String
            Get
                Return ResourceManager.GetString("Results", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ResultSections() As String
            Get
                Return ResourceManager.GetString("ResultSections", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SCR_SystemCarbonComparison() As String
            Get
                Return ResourceManager.GetString("SCR_SystemCarbonComparison", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SCR_SystemConsumptionComparison() As String
            Get
                Return ResourceManager.GetString("SCR_SystemConsumptionComparison", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SCR_SystemDemandComparison() As String
            Get
                Return ResourceManager.GetString("SCR_SystemDemandComparison", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SelectedComponents() As String
            Get
                Return ResourceManager.GetString("SelectedComponents", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Sensible() As String
            Get
                Return ResourceManager.GetString("Sensible", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SetWindSpeed() As String
            Get
                Return ResourceManager.GetString("SetWindSpeed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ShortMonth_Apr() As String
            Get
                Return ResourceManager.GetString("ShortMonth_Apr", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ShortMonth_Aug() As String
            Get
                Return ResourceManager.GetString("ShortMonth_Aug", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ShortMonth_Dec() As String
            Get
                Return ResourceManager.GetString("ShortMonth_Dec", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ShortMonth_Feb() As String
            Get
                Return ResourceManager.GetString("ShortMonth_Feb", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ShortMonth_Jan() As String
            Get
                Return ResourceManager.GetString("ShortMonth_Jan", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ShortMonth_Jul() As String
            Get
                Return ResourceManager.GetString("ShortMonth_Jul", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ShortMonth_Jun() As String
            Get
                Return ResourceManager.GetString("ShortMonth_Jun", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ShortMonth_Mar() As String
            Get
                Return ResourceManager.GetString("ShortMonth_Mar", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ShortMonth_May() As String
            Get
                Return ResourceManager.GetString("ShortMonth_May", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ShortMonth_Nov() As String
            Get
                Return ResourceManager.GetString("ShortMonth_Nov", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ShortMonth_Oct() As String
            Get
                Return ResourceManager.GetString("ShortMonth_Oct", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ShortMonth_Sep() As String
            Get
                Return ResourceManager.GetString("ShortMonth_Sep", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SimulationResultsFile() As String
            Get
                Return ResourceManager.GetString("SimulationResultsFile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Storey() As String
            Get
                Return ResourceManager.GetString("Storey", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property StoreyNames() As String
            Get
                Return ResourceManager.GetString("StoreyNames", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STR_NoShadingDaySelected() As String
            Get
                Return ResourceManager.GetString("STR_NoShadingDaySelected", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STR_NoZones() As String
            Get
                Return ResourceManager.GetString("STR_NoZones", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STR_ShadingCalcsNotPerformed() As String
            Get
                Return ResourceManager.GetString("STR_ShadingCalcsNotPerformed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property strFalse() As String
            Get
                Return ResourceManager.GetString("strFalse", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property strTrue() As String
            Get
                Return ResourceManager.GetString("strTrue", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SupplyTemperature() As String
            Get
                Return ResourceManager.GetString("SupplyTemperature", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_1() As String
            Get
                Return ResourceManager.GetString("System_1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_1Bracket() As String
            Get
                Return ResourceManager.GetString("System_1Bracket", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_1Over2() As String
            Get
                Return ResourceManager.GetString("System_1Over2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_2() As String
            Get
                Return ResourceManager.GetString("System_2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_2Bracket() As String
            Get
                Return ResourceManager.GetString("System_2Bracket", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_2Over1() As String
            Get
                Return ResourceManager.GetString("System_2Over1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_AbsorptionChiller() As String
            Get
                Return ResourceManager.GetString("System_AbsorptionChiller", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_ACInverterSize() As String
            Get
                Return ResourceManager.GetString("System_ACInverterSize", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_Active() As String
            Get
                Return ResourceManager.GetString("System_Active", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_AdjustSetpointForEconomiser() As String
            Get
                Return ResourceManager.GetString("System_AdjustSetpointForEconomiser", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_AirFlowToWaterFlowRatio() As String
            Get
                Return ResourceManager.GetString("System_AirFlowToWaterFlowRatio", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_AirSideEconomiser() As String
            Get
                Return ResourceManager.GetString("System_AirSideEconomiser", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_AirSourceChiller() As String
            Get
                Return ResourceManager.GetString("System_AirSourceChiller", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_AirSourceDirectAbsorptionChiller() As String
            Get
                Return ResourceManager.GetString("System_AirSourceDirectAbsorptionChiller", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_AirSourceHeatPump() As String
            Get
                Return ResourceManager.GetString("System_AirSourceHeatPump", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_AllowWaterHeating() As String
            Get
                Return ResourceManager.GetString("System_AllowWaterHeating", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_Alpha1() As String
            Get
                Return ResourceManager.GetString("System_Alpha1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_Alpha2() As String
            Get
                Return ResourceManager.GetString("System_Alpha2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_AlwaysOn() As String
            Get
                Return ResourceManager.GetString("System_AlwaysOn", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_AmbientTemp() As String
            Get
                Return ResourceManager.GetString("System_AmbientTemp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_AmbTempOutsideTank() As String
            Get
                Return ResourceManager.GetString("System_AmbTempOutsideTank", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_AncillaryFuelSource() As String
            Get
                Return ResourceManager.GetString("System_AncillaryFuelSource", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_AncillaryLoad() As String
            Get
                Return ResourceManager.GetString("System_AncillaryLoad", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_AnnualResults() As String
            Get
                Return ResourceManager.GetString("System_AnnualResults", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_Area() As String
            Get
                Return ResourceManager.GetString("System_Area", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_AsGroundWaterTemp() As String
            Get
                Return ResourceManager.GetString("System_AsGroundWaterTemp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_AsPumpDesignFlowRate() As String
            Get
                Return ResourceManager.GetString("System_AsPumpDesignFlowRate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_AverageGroundTemperature() As String
            Get
                Return ResourceManager.GetString("System_AverageGroundTemperature", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_BlowdownConcentrationRatio() As String
            Get
                Return ResourceManager.GetString("System_BlowdownConcentrationRatio", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_Boiler() As String
            Get
                Return ResourceManager.GetString("System_Boiler", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_BoreholeDiameter() As String
            Get
                Return ResourceManager.GetString("System_BoreholeDiameter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_BoreholeLength() As String
            Get
                Return ResourceManager.GetString("System_BoreholeLength", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_BottomBracket() As String
            Get
                Return ResourceManager.GetString("System_BottomBracket", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_Bypass() As String
            Get
                Return ResourceManager.GetString("System_Bypass", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_BypassFactor() As String
            Get
                Return ResourceManager.GetString("System_BypassFactor", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_BypassIfGenerationIsNegative() As String
            Get
                Return ResourceManager.GetString("System_BypassIfGenerationIsNegative", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_CalcMethod() As String
            Get
                Return ResourceManager.GetString("System_CalcMethod", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_Capacity() As String
            Get
                Return ResourceManager.GetString("System_Capacity", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_CAV() As String
            Get
                Return ResourceManager.GetString("System_CAV", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_ChilledBeam() As String
            Get
                Return ResourceManager.GetString("System_ChilledBeam", resourceCulture)
            End Get
        End Property

    End Module
End Namespace
