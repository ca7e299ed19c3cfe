Option Strict On
Option Explicit On

Imports System

Namespace My.Resources

    Partial Friend Module Resources

        Friend ReadOnly Property PL_ReportHeating() As String
            Get
                Return ResourceManager.GetString("PL_ReportHeating", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PL_ReportHeatingDesignMargin() As String
            Get
                Return ResourceManager.GetString("PL_ReportHeatingDesignMargin", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PL_ReportHour() As String
            Get
                Return ResourceManager.GetString("PL_ReportHour", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PL_ReportName() As String
            Get
                Return ResourceManager.GetString("PL_ReportName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PL_ReportPeakLoad() As String
            Get
                Return ResourceManager.GetString("PL_ReportPeakLoad", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PL_ReportPeakLoadArea() As String
            Get
                Return ResourceManager.GetString("PL_ReportPeakLoadArea", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PL_ReportResTemp() As String
            Get
                Return ResourceManager.GetString("PL_ReportResTemp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PL_ReportZone() As String
            Get
                Return ResourceManager.GetString("PL_ReportZone", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PLC_ReportDayHour() As String
            Get
                Return ResourceManager.GetString("PLC_ReportDayHour", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PLC_ReportName() As String
            Get
                Return ResourceManager.GetString("PLC_ReportName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PLC_ReportPeakCooling() As String
            Get
                Return ResourceManager.GetString("PLC_ReportPeakCooling", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PLC_ReportPeakHeating() As String
            Get
                Return ResourceManager.GetString("PLC_ReportPeakHeating", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PLC_ReportTSD() As String
            Get
                Return ResourceManager.GetString("PLC_ReportTSD", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlBB101_2016_btnSet() As String
            Get
                Return ResourceManager.GetString("pnlBB101_2016_btnSet", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlBB101_2016_DSYNotUsed() As String
            Get
                Return ResourceManager.GetString("pnlBB101_2016_DSYNotUsed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlBB101_2016_lblSpaceType() As String
            Get
                Return ResourceManager.GetString("pnlBB101_2016_lblSpaceType", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlBB101_2016_lblSystemType() As String
            Get
                Return ResourceManager.GetString("pnlBB101_2016_lblSystemType", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlBB101_2016_NoOutputError() As String
            Get
                Return ResourceManager.GetString("pnlBB101_2016_NoOutputError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlBB101_2016_NoSelectedZones() As String
            Get
                Return ResourceManager.GetString("pnlBB101_2016_NoSelectedZones", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlBB101_2016_TBDFileNotFound() As String
            Get
                Return ResourceManager.GetString("pnlBB101_2016_TBDFileNotFound", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlBB101_chkOverheating() As String
            Get
                Return ResourceManager.GetString("pnlBB101_chkOverheating", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlBB101_chkPollutant() As String
            Get
                Return ResourceManager.GetString("pnlBB101_chkPollutant", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlBB101_grpReportZones() As String
            Get
                Return ResourceManager.GetString("pnlBB101_grpReportZones", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlBB101_grpZones() As String
            Get
                Return ResourceManager.GetString("pnlBB101_grpZones", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlBB101_lblFilter() As String
            Get
                Return ResourceManager.GetString("pnlBB101_lblFilter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlBB101_lblTSDZones() As String
            Get
                Return ResourceManager.GetString("pnlBB101_lblTSDZones", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlCBDM_ErrorNoResultsInFile() As String
            Get
                Return ResourceManager.GetString("pnlCBDM_ErrorNoResultsInFile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlDaylightFactorRanges_lblBaseDF() As String
            Get
                Return ResourceManager.GetString("pnlDaylightFactorRanges_lblBaseDF", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlDaylightFactorRanges_lblFilter() As String
            Get
                Return ResourceManager.GetString("pnlDaylightFactorRanges_lblFilter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlDaylightReport_grpDisplayOptions() As String
            Get
                Return ResourceManager.GetString("pnlDaylightReport_grpDisplayOptions", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlDaylightReport_NoDaylightZones() As String
            Get
                Return ResourceManager.GetString("pnlDaylightReport_NoDaylightZones", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlDaylightReport_radDF() As String
            Get
                Return ResourceManager.GetString("pnlDaylightReport_radDF", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlDaylightReport_radLux() As String
            Get
                Return ResourceManager.GetString("pnlDaylightReport_radLux", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlDaylightReport_txtRedTextNotification() As String
            Get
                Return ResourceManager.GetString("pnlDaylightReport_txtRedTextNotification", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlDFES_lblFilter() As String
            Get
                Return ResourceManager.GetString("pnlDFES_lblFilter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlDFES_Output_Weather_Data() As String
            Get
                Return ResourceManager.GetString("pnlDFES_Output_Weather_Data", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlDirectShading_lblFilter() As String
            Get
                Return ResourceManager.GetString("pnlDirectShading_lblFilter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlDirectShading_lblShadingDay() As String
            Get
                Return ResourceManager.GetString("pnlDirectShading_lblShadingDay", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlDomOverheat_Bedroom() As String
            Get
                Return ResourceManager.GetString("pnlDomOverheat_Bedroom", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlDomOverheat_btnSet() As String
            Get
                Return ResourceManager.GetString("pnlDomOverheat_btnSet", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlDomOverheat_Communal() As String
            Get
                Return ResourceManager.GetString("pnlDomOverheat_Communal", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlDomOverheat_CommunalCorridor() As String
            Get
                Return ResourceManager.GetString("pnlDomOverheat_CommunalCorridor", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlDomOverheat_HomeOffice() As String
            Get
                Return ResourceManager.GetString("pnlDomOverheat_HomeOffice", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlDomOverheat_lblRoomUse() As String
            Get
                Return ResourceManager.GetString("pnlDomOverheat_lblRoomUse", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlDomOverheat_lblSystemType() As String
            Get
                Return ResourceManager.GetString("pnlDomOverheat_lblSystemType", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlDomOverheat_LR_Kitchen() As String
            Get
                Return ResourceManager.GetString("pnlDomOverheat_LR_Kitchen", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlDomOverheat_MechCooled() As String
            Get
                Return ResourceManager.GetString("pnlDomOverheat_MechCooled", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlDomOverheat_MechVent() As String
            Get
                Return ResourceManager.GetString("pnlDomOverheat_MechVent", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlDomOverheat_NatVent() As String
            Get
                Return ResourceManager.GetString("pnlDomOverheat_NatVent", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlDomOverheat_Other() As String
            Get
                Return ResourceManager.GetString("pnlDomOverheat_Other", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlPercentileLoads_EndDayOutsidePeriod() As String
            Get
                Return ResourceManager.GetString("pnlPercentileLoads_EndDayOutsidePeriod", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlPercentileLoads_ErrorPopPage() As String
            Get
                Return ResourceManager.GetString("pnlPercentileLoads_ErrorPopPage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlPercentileLoads_grbOptions() As String
            Get
                Return ResourceManager.GetString("pnlPercentileLoads_grbOptions", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlPercentileLoads_grpReportZones() As String
            Get
                Return ResourceManager.GetString("pnlPercentileLoads_grpReportZones", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlPercentileLoads_grpZones() As String
            Get
                Return ResourceManager.GetString("pnlPercentileLoads_grpZones", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlPercentileLoads_lblEndDay() As String
            Get
                Return ResourceManager.GetString("pnlPercentileLoads_lblEndDay", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlPercentileLoads_lblParam() As String
            Get
                Return ResourceManager.GetString("pnlPercentileLoads_lblParam", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlPercentileLoads_lblStartDay() As String
            Get
                Return ResourceManager.GetString("pnlPercentileLoads_lblStartDay", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlPercentileLoads_lblTSDZones() As String
            Get
                Return ResourceManager.GetString("pnlPercentileLoads_lblTSDZones", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlPercentileLoads_lblZoneFilter() As String
            Get
                Return ResourceManager.GetString("pnlPercentileLoads_lblZoneFilter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlPercentileLoads_radAllHours() As String
            Get
                Return ResourceManager.GetString("pnlPercentileLoads_radAllHours", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlPercentileLoads_radOccHours() As String
            Get
                Return ResourceManager.GetString("pnlPercentileLoads_radOccHours", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlPercentileLoads_StartDayOutsidePeriod() As String
            Get
                Return ResourceManager.GetString("pnlPercentileLoads_StartDayOutsidePeriod", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlPercentileLoads_SwapStartAndEndDays() As String
            Get
                Return ResourceManager.GetString("pnlPercentileLoads_SwapStartAndEndDays", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlPercentileLoads_tvwZonesClmHeader() As String
            Get
                Return ResourceManager.GetString("pnlPercentileLoads_tvwZonesClmHeader", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTPDFreq_PopulateError() As String
            Get
                Return ResourceManager.GetString("pnlTPDFreq_PopulateError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTPDResults_Annual() As String
            Get
                Return ResourceManager.GetString("pnlTPDResults_Annual", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTPDResults_Daily() As String
            Get
                Return ResourceManager.GetString("pnlTPDResults_Daily", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTPDResults_Error() As String
            Get
                Return ResourceManager.GetString("pnlTPDResults_Error", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTPDResults_grpOrientation() As String
            Get
                Return ResourceManager.GetString("pnlTPDResults_grpOrientation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTPDResults_Hourly() As String
            Get
                Return ResourceManager.GetString("pnlTPDResults_Hourly", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTPDResults_Monthly() As String
            Get
                Return ResourceManager.GetString("pnlTPDResults_Monthly", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTPDResults_radLandscape() As String
            Get
                Return ResourceManager.GetString("pnlTPDResults_radLandscape", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTPDResults_radPortrait() As String
            Get
                Return ResourceManager.GetString("pnlTPDResults_radPortrait", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTPDResults_tvwOptions_Carbon() As String
            Get
                Return ResourceManager.GetString("pnlTPDResults_tvwOptions_Carbon", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTPDResults_tvwOptions_Col1() As String
            Get
                Return ResourceManager.GetString("pnlTPDResults_tvwOptions_Col1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTPDResults_tvwOptions_Col2() As String
            Get
                Return ResourceManager.GetString("pnlTPDResults_tvwOptions_Col2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTPDResults_tvwOptions_Col3() As String
            Get
                Return ResourceManager.GetString("pnlTPDResults_tvwOptions_Col3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTPDResults_tvwOptions_Consumption() As String
            Get
                Return ResourceManager.GetString("pnlTPDResults_tvwOptions_Consumption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTPDResults_tvwOptions_Cost() As String
            Get
                Return ResourceManager.GetString("pnlTPDResults_tvwOptions_Cost", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTPDResults_tvwOptions_Demand() As String
            Get
                Return ResourceManager.GetString("pnlTPDResults_tvwOptions_Demand", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTPDResults_tvwOptions_DemandConsumption() As String
            Get
                Return ResourceManager.GetString("pnlTPDResults_tvwOptions_DemandConsumption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTPDResults_tvwOptions_Fuel() As String
            Get
                Return ResourceManager.GetString("pnlTPDResults_tvwOptions_Fuel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTPDResults_tvwOptions_Generated() As String
            Get
                Return ResourceManager.GetString("pnlTPDResults_tvwOptions_Generated", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTPDResults_tvwOptions_Load() As String
            Get
                Return ResourceManager.GetString("pnlTPDResults_tvwOptions_Load", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTPDResults_tvwOptions_Plant() As String
            Get
                Return ResourceManager.GetString("pnlTPDResults_tvwOptions_Plant", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTPDResults_tvwOptions_UnmetHours() As String
            Get
                Return ResourceManager.GetString("pnlTPDResults_tvwOptions_UnmetHours", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTPDResults_Weekly() As String
            Get
                Return ResourceManager.GetString("pnlTPDResults_Weekly", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDAnnualLoads_btnMulti() As String
            Get
                Return ResourceManager.GetString("pnlTSDAnnualLoads_btnMulti", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDAnnualLoads_cbxBuildingBreakdown() As String
            Get
                Return ResourceManager.GetString("pnlTSDAnnualLoads_cbxBuildingBreakdown", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDAnnualLoads_cbxNoOutput() As String
            Get
                Return ResourceManager.GetString("pnlTSDAnnualLoads_cbxNoOutput", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDAnnualLoads_cbxZbZandBuildingBreakdown() As String
            Get
                Return ResourceManager.GetString("pnlTSDAnnualLoads_cbxZbZandBuildingBreakdown", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDAnnualLoads_cbxZbZBreakdown() As String
            Get
                Return ResourceManager.GetString("pnlTSDAnnualLoads_cbxZbZBreakdown", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDAnnualLoads_chkAnnual() As String
            Get
                Return ResourceManager.GetString("pnlTSDAnnualLoads_chkAnnual", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDAnnualLoads_chkCharts() As String
            Get
                Return ResourceManager.GetString("pnlTSDAnnualLoads_chkCharts", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDAnnualLoads_chkFloorArea() As String
            Get
                Return ResourceManager.GetString("pnlTSDAnnualLoads_chkFloorArea", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDAnnualLoads_chkTables() As String
            Get
                Return ResourceManager.GetString("pnlTSDAnnualLoads_chkTables", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDAnnualLoads_GroupBox1() As String
            Get
                Return ResourceManager.GetString("pnlTSDAnnualLoads_GroupBox1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDAnnualLoads_grpReportZones() As String
            Get
                Return ResourceManager.GetString("pnlTSDAnnualLoads_grpReportZones", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDAnnualLoads_grpZones() As String
            Get
                Return ResourceManager.GetString("pnlTSDAnnualLoads_grpZones", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDAnnualLoads_InvalidInput() As String
            Get
                Return ResourceManager.GetString("pnlTSDAnnualLoads_InvalidInput", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDAnnualLoads_lblDaily() As String
            Get
                Return ResourceManager.GetString("pnlTSDAnnualLoads_lblDaily", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDAnnualLoads_lblMonthly() As String
            Get
                Return ResourceManager.GetString("pnlTSDAnnualLoads_lblMonthly", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDAnnualLoads_lblMulti() As String
            Get
                Return ResourceManager.GetString("pnlTSDAnnualLoads_lblMulti", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDAnnualLoads_lblTSDZones() As String
            Get
                Return ResourceManager.GetString("pnlTSDAnnualLoads_lblTSDZones", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDAnnualLoads_lblWeekly() As String
            Get
                Return ResourceManager.GetString("pnlTSDAnnualLoads_lblWeekly", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDAnnualLoads_MultiplicityMustBePositive() As String
            Get
                Return ResourceManager.GetString("pnlTSDAnnualLoads_MultiplicityMustBePositive", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDAnnualLoads_NoOutputType() As String
            Get
                Return ResourceManager.GetString("pnlTSDAnnualLoads_NoOutputType", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDAnnualLoads_NoTimescale() As String
            Get
                Return ResourceManager.GetString("pnlTSDAnnualLoads_NoTimescale", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDAnnualLoads_NoZoneGroup() As String
            Get
                Return ResourceManager.GetString("pnlTSDAnnualLoads_NoZoneGroup", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDAnnualLoads_tvwReportZones_Col1() As String
            Get
                Return ResourceManager.GetString("pnlTSDAnnualLoads_tvwReportZones_Col1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDAnnualLoads_tvwReportZones_Col2() As String
            Get
                Return ResourceManager.GetString("pnlTSDAnnualLoads_tvwReportZones_Col2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDAnnualLoads_tvwZones_Col1() As String
            Get
                Return ResourceManager.GetString("pnlTSDAnnualLoads_tvwZones_Col1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_AirTemp() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_AirTemp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_AppliedSchedule() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_AppliedSchedule", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_btnAdd() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_btnAdd", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_btnApply() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_btnApply", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_btnChange() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_btnChange", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_btnDel() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_btnDel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_CannotDeleteImportedSchedule() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_CannotDeleteImportedSchedule", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_CannotProceed() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_CannotProceed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_chkDiff() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_chkDiff", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_chkExternal() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_chkExternal", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_chkMonthly() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_chkMonthly", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_chkPeak() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_chkPeak", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_CouldNotOpen() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_CouldNotOpen", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_CumulativeFrequencyDays() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_CumulativeFrequencyDays", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_CumulativeFrequencyHours() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_CumulativeFrequencyHours", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_DoesNotExist() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_DoesNotExist", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_EndDayAfterLastSimDay() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_EndDayAfterLastSimDay", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_FixTBDPathBody() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_FixTBDPathBody", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_FixTBDPathTitle() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_FixTBDPathTitle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_FrequencyHours() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_FrequencyHours", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_GreaterThan() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_GreaterThan", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_GreaterThanOrEqual() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_GreaterThanOrEqual", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_grpEdit() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_grpEdit", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_grpOptions() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_grpOptions", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_grpPeriod() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_grpPeriod", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_grpReportZones() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_grpReportZones", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_grpZones() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_grpZones", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_IgnoreDayTypes() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_IgnoreDayTypes", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_InvalidInputEndDay() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_InvalidInputEndDay", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_InvalidInputStartDay() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_InvalidInputStartDay", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_lblBand() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_lblBand", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_lblCompType() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_lblCompType", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_lblEnd() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_lblEnd", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_lblEnd_Poll() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_lblEnd_Poll", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_lblEnd_RH() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_lblEnd_RH", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_lblEndDay() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_lblEndDay", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_lblFilter() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_lblFilter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_lblFreqType() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_lblFreqType", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_lblPar() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_lblPar", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_lblSchDesc() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_lblSchDesc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_lblSchName() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_lblSchName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_lblStart() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_lblStart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_lblStart_Poll() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_lblStart_Poll", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_lblStart_RH() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_lblStart_RH", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_lblStartDay() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_lblStartDay", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_lblTSDZones() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_lblTSDZones", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_lblX() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_lblX", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_lvwSched_Col1() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_lvwSched_Col1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_lvwSched_Col2() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_lvwSched_Col2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_MeanRadTemp() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_MeanRadTemp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_NewSchedule() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_NewSchedule", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_NoSchedules() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_NoSchedules", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_NoZoneGroup() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_NoZoneGroup", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_Pollutant() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_Pollutant", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_ResTemp() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_ResTemp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_RH() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_RH", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_ScheduleDesc() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_ScheduleDesc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_ScheduleNameError() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_ScheduleNameError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_StartDayAfterEndDay() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_StartDayAfterEndDay", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_StartDayBeforeFirstSimDay() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_StartDayBeforeFirstSimDay", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_TBDScheduleNameError() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_TBDScheduleNameError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_tcOptions_Tab1() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_tcOptions_Tab1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_tcOptions_Tab2() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_tcOptions_Tab2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pnlTSDFrequency_tvwDayTypes_Col1() As String
            Get
                Return ResourceManager.GetString("pnlTSDFrequency_tvwDayTypes_Col1", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
