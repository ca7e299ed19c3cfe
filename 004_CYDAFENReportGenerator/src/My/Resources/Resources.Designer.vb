Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Partial Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("CYDAFEN.ReportGenerator.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend ReadOnly Property AirsideComponents() As String
            Get
                Return ResourceManager.GetString("AirsideComponents", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AirsideSystem() As String
            Get
                Return ResourceManager.GetString("AirsideSystem", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AirsideSystemDiagrams() As String
            Get
                Return ResourceManager.GetString("AirsideSystemDiagrams", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AirTemperature() As String
            Get
                Return ResourceManager.GetString("AirTemperature", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AL_BuildingBreakdown() As String
            Get
                Return ResourceManager.GetString("AL_BuildingBreakdown", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AL_cbxSelectionIssueError() As String
            Get
                Return ResourceManager.GetString("AL_cbxSelectionIssueError", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AL_Cooling() As String
            Get
                Return ResourceManager.GetString("AL_Cooling", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AL_Daily() As String
            Get
                Return ResourceManager.GetString("AL_Daily", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AL_Day() As String
            Get
                Return ResourceManager.GetString("AL_Day", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AL_Dehumidify() As String
            Get
                Return ResourceManager.GetString("AL_Dehumidify", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AL_Equipment() As String
            Get
                Return ResourceManager.GetString("AL_Equipment", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AL_FloorArea() As String
            Get
                Return ResourceManager.GetString("AL_FloorArea", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AL_FloorAreaMessage() As String
            Get
                Return ResourceManager.GetString("AL_FloorAreaMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AL_gbxFilterZones() As String
            Get
                Return ResourceManager.GetString("AL_gbxFilterZones", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AL_GraphName() As String
            Get
                Return ResourceManager.GetString("AL_GraphName", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AL_Heating() As String
            Get
                Return ResourceManager.GetString("AL_Heating", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AL_Humidify() As String
            Get
                Return ResourceManager.GetString("AL_Humidify", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AL_Internal() As String
            Get
                Return ResourceManager.GetString("AL_Internal", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AL_Lighting() As String
            Get
                Return ResourceManager.GetString("AL_Lighting", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AL_Load() As String
            Get
                Return ResourceManager.GetString("AL_Load", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AL_LoadPerFloorArea() As String
            Get
                Return ResourceManager.GetString("AL_LoadPerFloorArea", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AL_LoadsFor() As String
            Get
                Return ResourceManager.GetString("AL_LoadsFor", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AL_Month() As String
            Get
                Return ResourceManager.GetString("AL_Month", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AL_Monthly() As String
            Get
                Return ResourceManager.GetString("AL_Monthly", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AL_Multiplicity() As String
            Get
                Return ResourceManager.GetString("AL_Multiplicity", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AL_Occupancy() As String
            Get
                Return ResourceManager.GetString("AL_Occupancy", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AL_PartialData() As String
            Get
                Return ResourceManager.GetString("AL_PartialData", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AL_ReportName() As String
            Get
                Return ResourceManager.GetString("AL_ReportName", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AL_Solar() As String
            Get
                Return ResourceManager.GetString("AL_Solar", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AL_Total() As String
            Get
                Return ResourceManager.GetString("AL_Total", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AL_TotalNoMultn() As String
            Get
                Return ResourceManager.GetString("AL_TotalNoMultn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AL_UseXlsOutputMessage() As String
            Get
                Return ResourceManager.GetString("AL_UseXlsOutputMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AL_Week() As String
            Get
                Return ResourceManager.GetString("AL_Week", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AL_Weekly() As String
            Get
                Return ResourceManager.GetString("AL_Weekly", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AL_ZoneBreak() As String
            Get
                Return ResourceManager.GetString("AL_ZoneBreak", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ALC_Building() As String
            Get
                Return ResourceManager.GetString("ALC_Building", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ALC_BuildingResults() As String
            Get
                Return ResourceManager.GetString("ALC_BuildingResults", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ALC_Cooling() As String
            Get
                Return ResourceManager.GetString("ALC_Cooling", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ALC_Dehumidify() As String
            Get
                Return ResourceManager.GetString("ALC_Dehumidify", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ALC_Equipment() As String
            Get
                Return ResourceManager.GetString("ALC_Equipment", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ALC_Heating() As String
            Get
                Return ResourceManager.GetString("ALC_Heating", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ALC_Humidify() As String
            Get
                Return ResourceManager.GetString("ALC_Humidify", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ALC_Internal() As String
            Get
                Return ResourceManager.GetString("ALC_Internal", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ALC_Lighting() As String
            Get
                Return ResourceManager.GetString("ALC_Lighting", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ALC_Load() As String
            Get
                Return ResourceManager.GetString("ALC_Load", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ALC_Occupancy() As String
            Get
                Return ResourceManager.GetString("ALC_Occupancy", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ALC_ReportName() As String
            Get
                Return ResourceManager.GetString("ALC_ReportName", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ALC_Solar() As String
            Get
                Return ResourceManager.GetString("ALC_Solar", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ALC_ZonebyZoneBreakdown() As String
            Get
                Return ResourceManager.GetString("ALC_ZonebyZoneBreakdown", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AllComponents() As String
            Get
                Return ResourceManager.GetString("AllComponents", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AvgDiff() As String
            Get
                Return ResourceManager.GetString("AvgDiff", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Baseline() As String
            Get
                Return ResourceManager.GetString("Baseline", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BB101_2016_AbsCO2ConcLimit() As String
            Get
                Return ResourceManager.GetString("BB101_2016_AbsCO2ConcLimit", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BB101_2016_AnnualOccHours() As String
            Get
                Return ResourceManager.GetString("BB101_2016_AnnualOccHours", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BB101_2016_AtriaAndCorridors() As String
            Get
                Return ResourceManager.GetString("BB101_2016_AtriaAndCorridors", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BB101_2016_AverageLimitExceeded() As String
            Get
                Return ResourceManager.GetString("BB101_2016_AverageLimitExceeded", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BB101_2016_BuildCatLabel() As String
            Get
                Return ResourceManager.GetString("BB101_2016_BuildCatLabel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BB101_2016_CO2DayByDayReportLabel() As String
            Get
                Return ResourceManager.GetString("BB101_2016_CO2DayByDayReportLabel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BB101_2016_CO2SectionHeader() As String
            Get
                Return ResourceManager.GetString("BB101_2016_CO2SectionHeader", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BB101_2016_DailyAverageCO2() As String
            Get
                Return ResourceManager.GetString("BB101_2016_DailyAverageCO2", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BB101_2016_DailyAverageCO2Limit() As String
            Get
                Return ResourceManager.GetString("BB101_2016_DailyAverageCO2Limit", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BB101_2016_DayDailyAverageCO2() As String
            Get
                Return ResourceManager.GetString("BB101_2016_DayDailyAverageCO2", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BB101_2016_ExtPollLabel() As String
            Get
                Return ResourceManager.GetString("BB101_2016_ExtPollLabel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BB101_2016_Fail() As String
            Get
                Return ResourceManager.GetString("BB101_2016_Fail", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BB101_2016_FootnoteMessage() As String
            Get
                Return ResourceManager.GetString("BB101_2016_FootnoteMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BB101_2016_Hybrid() As String
            Get
                Return ResourceManager.GetString("BB101_2016_Hybrid", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BB101_2016_IncorrectWeatherFile() As String
            Get
                Return ResourceManager.GetString("BB101_2016_IncorrectWeatherFile", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BB101_2016_IncorrectZoneSetup() As String
            Get
                Return ResourceManager.GetString("BB101_2016_IncorrectZoneSetup", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BB101_2016_MajorityOfHoursOverLimit() As String
            Get
                Return ResourceManager.GetString("BB101_2016_MajorityOfHoursOverLimit", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BB101_2016_MechVent() As String
            Get
                Return ResourceManager.GetString("BB101_2016_MechVent", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BB101_2016_NatVent() As String
            Get
                Return ResourceManager.GetString("BB101_2016_NatVent", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BB101_2016_No() As String
            Get
                Return ResourceManager.GetString("BB101_2016_No", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BB101_2016_NoOfHoursLevelAboveExt() As String
            Get
                Return ResourceManager.GetString("BB101_2016_NoOfHoursLevelAboveExt", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BB101_2016_OccupiedHours() As String
            Get
                Return ResourceManager.GetString("BB101_2016_OccupiedHours", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BB101_2016_Offices() As String
            Get
                Return ResourceManager.GetString("BB101_2016_Offices", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BB101_2016_Other() As String
            Get
                Return ResourceManager.GetString("BB101_2016_Other", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BB101_2016_OverheatingDayByDayReportLabel() As String
            Get
                Return ResourceManager.GetString("BB101_2016_OverheatingDayByDayReportLabel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BB101_2016_OverheatSectionHeader() As String
            Get
                Return ResourceManager.GetString("BB101_2016_OverheatSectionHeader", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BB101_2016_Pass() As String
            Get
                Return ResourceManager.GetString("BB101_2016_Pass", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BB101_2016_PassFail() As String
            Get
                Return ResourceManager.GetString("BB101_2016_PassFail", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BB101_2016_PeakCO2Value() As String
            Get
                Return ResourceManager.GetString("BB101_2016_PeakCO2Value", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BB101_2016_SportsHall() As String
            Get
                Return ResourceManager.GetString("BB101_2016_SportsHall", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BB101_2016_SportsHallExamPeriodWarning() As String
            Get
                Return ResourceManager.GetString("BB101_2016_SportsHallExamPeriodWarning", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BB101_2016_SportsHallUsedForExams() As String
            Get
                Return ResourceManager.GetString("BB101_2016_SportsHallUsedForExams", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BB101_2016_SystemType() As String
            Get
                Return ResourceManager.GetString("BB101_2016_SystemType", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BB101_2016_TeachingSpaces() As String
            Get
                Return ResourceManager.GetString("BB101_2016_TeachingSpaces", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BB101_2016_Variable() As String
            Get
                Return ResourceManager.GetString("BB101_2016_Variable", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BB101_2016_WasAbsCO2ConcLimitExceeded() As String
            Get
                Return ResourceManager.GetString("BB101_2016_WasAbsCO2ConcLimitExceeded", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BB101_2016_WeatherDataHeader() As String
            Get
                Return ResourceManager.GetString("BB101_2016_WeatherDataHeader", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BB101_2016_Yes() As String
            Get
                Return ResourceManager.GetString("BB101_2016_Yes", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BB101_2016_ZoneName() As String
            Get
                Return ResourceManager.GetString("BB101_2016_ZoneName", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BB101_AvgDiff() As String
            Get
                Return ResourceManager.GetString("BB101_AvgDiff", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BB101_Day() As String
            Get
                Return ResourceManager.GetString("BB101_Day", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BB101_Fail() As String
            Get
                Return ResourceManager.GetString("BB101_Fail", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BB101_Hour() As String
            Get
                Return ResourceManager.GetString("BB101_Hour", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BB101_Pass() As String
            Get
                Return ResourceManager.GetString("BB101_Pass", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BB101_Peak() As String
            Get
                Return ResourceManager.GetString("BB101_Peak", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BB101_ReportName() As String
            Get
                Return ResourceManager.GetString("BB101_ReportName", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BB101_Result() As String
            Get
                Return ResourceManager.GetString("BB101_Result", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BB101_ZoneName() As String
            Get
                Return ResourceManager.GetString("BB101_ZoneName", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BenchmarkSystemsFile() As String
            Get
                Return ResourceManager.GetString("BenchmarkSystemsFile", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BuildingDesignerFile() As String
            Get
                Return ResourceManager.GetString("BuildingDesignerFile", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property calculator() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("calculator", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property CBDM_Accuracy() As String
            Get
                Return ResourceManager.GetString("CBDM_Accuracy", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CBDM_Area() As String
            Get
                Return ResourceManager.GetString("CBDM_Area", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CBDM_Area_Margin_Short() As String
            Get
                Return ResourceManager.GetString("CBDM_Area_Margin_Short", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CBDM_AreaMarginLong() As String
            Get
                Return ResourceManager.GetString("CBDM_AreaMarginLong", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CBDM_Average() As String
            Get
                Return ResourceManager.GetString("CBDM_Average", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CBDM_BuildingElementName() As String
            Get
                Return ResourceManager.GetString("CBDM_BuildingElementName", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CBDM_DA() As String
            Get
                Return ResourceManager.GetString("CBDM_DA", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CBDM_DateCreatedLabel() As String
            Get
                Return ResourceManager.GetString("CBDM_DateCreatedLabel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CBDM_Daylight_Settings() As String
            Get
                Return ResourceManager.GetString("CBDM_Daylight_Settings", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CBDM_GridSize_Short() As String
            Get
                Return ResourceManager.GetString("CBDM_GridSize_Short", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CBDM_GridSizeLong() As String
            Get
                Return ResourceManager.GetString("CBDM_GridSizeLong", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CBDM_Inner() As String
            Get
                Return ResourceManager.GetString("CBDM_Inner", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CBDM_LEED2_ReportDescription() As String
            Get
                Return ResourceManager.GetString("CBDM_LEED2_ReportDescription", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CBDM_Outer() As String
            Get
                Return ResourceManager.GetString("CBDM_Outer", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CBDM_Page() As String
            Get
                Return ResourceManager.GetString("CBDM_Page", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CBDM_PlaneHeightLong() As String
            Get
                Return ResourceManager.GetString("CBDM_PlaneHeightLong", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CBDM_ProjectDetailsTitle() As String
            Get
                Return ResourceManager.GetString("CBDM_ProjectDetailsTitle", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CBDM_Reflectance() As String
            Get
                Return ResourceManager.GetString("CBDM_Reflectance", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CBDM_ReflectTransWarn() As String
            Get
                Return ResourceManager.GetString("CBDM_ReflectTransWarn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CBDM_ReportDescription() As String
            Get
                Return ResourceManager.GetString("CBDM_ReportDescription", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CBDM_ReportName() As String
            Get
                Return ResourceManager.GetString("CBDM_ReportName", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CBDM_Run_Description() As String
            Get
                Return ResourceManager.GetString("CBDM_Run_Description", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CBDM_Run_Name() As String
            Get
                Return ResourceManager.GetString("CBDM_Run_Name", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CBDM_T3DNameLabel() As String
            Get
                Return ResourceManager.GetString("CBDM_T3DNameLabel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CBDM_Transmittance() As String
            Get
                Return ResourceManager.GetString("CBDM_Transmittance", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CBDM_UDI_Limits() As String
            Get
                Return ResourceManager.GetString("CBDM_UDI_Limits", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CBDM_UDIa() As String
            Get
                Return ResourceManager.GetString("CBDM_UDIa", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CBDM_UDIa_Min_OR_POINTS() As String
            Get
                Return ResourceManager.GetString("CBDM_UDIa_Min_OR_POINTS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CBDM_UDIe() As String
            Get
                Return ResourceManager.GetString("CBDM_UDIe", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CBDM_UDIs() As String
            Get
                Return ResourceManager.GetString("CBDM_UDIs", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CBDM_UDIt() As String
            Get
                Return ResourceManager.GetString("CBDM_UDIt", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CBDM_WeatherFile() As String
            Get
                Return ResourceManager.GetString("CBDM_WeatherFile", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CBDM_WeatherFileNameLabel() As String
            Get
                Return ResourceManager.GetString("CBDM_WeatherFileNameLabel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CBDM_WPH_Short() As String
            Get
                Return ResourceManager.GetString("CBDM_WPH_Short", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CBDM_ZoneName() As String
            Get
                Return ResourceManager.GetString("CBDM_ZoneName", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComparisonSystemsFile() As String
            Get
                Return ResourceManager.GetString("ComparisonSystemsFile", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Component() As String
            Get
                Return ResourceManager.GetString("Component", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Component_DefinedHeatLossRate() As String
            Get
                Return ResourceManager.GetString("Component_DefinedHeatLossRate", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Component_DeratingFactor() As String
            Get
                Return ResourceManager.GetString("Component_DeratingFactor", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Component_OutputAtSTC() As String
            Get
                Return ResourceManager.GetString("Component_OutputAtSTC", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComponentName() As String
            Get
                Return ResourceManager.GetString("ComponentName", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CoolingDay() As String
            Get
                Return ResourceManager.GetString("CoolingDay", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CoolingHour() As String
            Get
                Return ResourceManager.GetString("CoolingHour", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CoolingLatent() As String
            Get
                Return ResourceManager.GetString("CoolingLatent", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CoolingSensible() As String
            Get
                Return ResourceManager.GetString("CoolingSensible", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CouldNotOpenFile() As String
            Get
                Return ResourceManager.GetString("CouldNotOpenFile", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CumulativeFrequencyDays() As String
            Get
                Return ResourceManager.GetString("CumulativeFrequencyDays", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CumulativeFrequencyHours() As String
            Get
                Return ResourceManager.GetString("CumulativeFrequencyHours", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DateLabel() As String
            Get
                Return ResourceManager.GetString("DateLabel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Day() As String
            Get
                Return ResourceManager.GetString("Day", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DaylightReport_Area() As String
            Get
                Return ResourceManager.GetString("DaylightReport_Area", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DaylightReport_AverageDaylightFactor() As String
            Get
                Return ResourceManager.GetString("DaylightReport_AverageDaylightFactor", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DaylightReport_AverageLuxLevel() As String
            Get
                Return ResourceManager.GetString("DaylightReport_AverageLuxLevel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DaylightReport_BuildingElementName() As String
            Get
                Return ResourceManager.GetString("DaylightReport_BuildingElementName", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DaylightReport_CalculationName() As String
            Get
                Return ResourceManager.GetString("DaylightReport_CalculationName", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DaylightReport_Inner() As String
            Get
                Return ResourceManager.GetString("DaylightReport_Inner", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DaylightReport_MaterialProperties() As String
            Get
                Return ResourceManager.GetString("DaylightReport_MaterialProperties", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DaylightReport_MaximumPointDaylightFactor() As String
            Get
                Return ResourceManager.GetString("DaylightReport_MaximumPointDaylightFactor", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DaylightReport_MaximumPointLuxLevel() As String
            Get
                Return ResourceManager.GetString("DaylightReport_MaximumPointLuxLevel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DaylightReport_MinimumPointDaylightFactor() As String
            Get
                Return ResourceManager.GetString("DaylightReport_MinimumPointDaylightFactor", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DaylightReport_MinimumPointLuxLevel() As String
            Get
                Return ResourceManager.GetString("DaylightReport_MinimumPointLuxLevel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DaylightReport_NoDaylightResultsString() As String
            Get
                Return ResourceManager.GetString("DaylightReport_NoDaylightResultsString", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DaylightReport_Outer() As String
            Get
                Return ResourceManager.GetString("DaylightReport_Outer", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DaylightReport_OverallResults() As String
            Get
                Return ResourceManager.GetString("DaylightReport_OverallResults", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DaylightReport_PercentAboveBaseLabel() As String
            Get
                Return ResourceManager.GetString("DaylightReport_PercentAboveBaseLabel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DaylightReport_Ref() As String
            Get
                Return ResourceManager.GetString("DaylightReport_Ref", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DaylightReport_ReportName() As String
            Get
                Return ResourceManager.GetString("DaylightReport_ReportName", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DaylightReport_SurfacePropertiesWarning() As String
            Get
                Return ResourceManager.GetString("DaylightReport_SurfacePropertiesWarning", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DaylightReport_Trans() As String
            Get
                Return ResourceManager.GetString("DaylightReport_Trans", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DaylightReport_UnexpectedError() As String
            Get
                Return ResourceManager.GetString("DaylightReport_UnexpectedError", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DaylightReport_Uniformity() As String
            Get
                Return ResourceManager.GetString("DaylightReport_Uniformity", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DegreesSystemsFile() As String
            Get
                Return ResourceManager.GetString("DegreesSystemsFile", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property delete() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("delete", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property DFES_CategoryI() As String
            Get
                Return ResourceManager.GetString("DFES_CategoryI", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DFES_CategoryII() As String
            Get
                Return ResourceManager.GetString("DFES_CategoryII", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DFES_CategoryIII() As String
            Get
                Return ResourceManager.GetString("DFES_CategoryIII", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DFES_cbxDay() As String
            Get
                Return ResourceManager.GetString("DFES_cbxDay", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DFES_chkPSBP() As String
            Get
                Return ResourceManager.GetString("DFES_chkPSBP", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DFES_DayByDayReportLabel() As String
            Get
                Return ResourceManager.GetString("DFES_DayByDayReportLabel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DFES_Fail() As String
            Get
                Return ResourceManager.GetString("DFES_Fail", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DFES_HoursExceedance() As String
            Get
                Return ResourceManager.GetString("DFES_HoursExceedance", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DFES_lblBuildingCat() As String
            Get
                Return ResourceManager.GetString("DFES_lblBuildingCat", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DFES_MaxExceedableHours() As String
            Get
                Return ResourceManager.GetString("DFES_MaxExceedableHours", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DFES_OccupiedHours() As String
            Get
                Return ResourceManager.GetString("DFES_OccupiedHours", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DFES_Pass() As String
            Get
                Return ResourceManager.GetString("DFES_Pass", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DFES_PeakOp() As String
            Get
                Return ResourceManager.GetString("DFES_PeakOp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DFES_PSBP() As String
            Get
                Return ResourceManager.GetString("DFES_PSBP", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DFES_PSBPCat3Message() As String
            Get
                Return ResourceManager.GetString("DFES_PSBPCat3Message", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DFES_Report_Criteria() As String
            Get
                Return ResourceManager.GetString("DFES_Report_Criteria", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DFES_ReportName() As String
            Get
                Return ResourceManager.GetString("DFES_ReportName", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DFES_ReportNamePSBP() As String
            Get
                Return ResourceManager.GetString("DFES_ReportNamePSBP", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DFES_Result() As String
            Get
                Return ResourceManager.GetString("DFES_Result", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DFES_SpaceType() As String
            Get
                Return ResourceManager.GetString("DFES_SpaceType", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DFES_theta_comf() As String
            Get
                Return ResourceManager.GetString("DFES_theta_comf", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DFES_theta_ed() As String
            Get
                Return ResourceManager.GetString("DFES_theta_ed", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DFES_theta_max() As String
            Get
                Return ResourceManager.GetString("DFES_theta_max", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DFES_theta_rm() As String
            Get
                Return ResourceManager.GetString("DFES_theta_rm", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DFES_theta_upp() As String
            Get
                Return ResourceManager.GetString("DFES_theta_upp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DFES_TM52() As String
            Get
                Return ResourceManager.GetString("DFES_TM52", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DFES_Total() As String
            Get
                Return ResourceManager.GetString("DFES_Total", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DFES_UpperThresholdExceeded() As String
            Get
                Return ResourceManager.GetString("DFES_UpperThresholdExceeded", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DFES_WeatherChartTitlePrefix() As String
            Get
                Return ResourceManager.GetString("DFES_WeatherChartTitlePrefix", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DFES_WeatherTable() As String
            Get
                Return ResourceManager.GetString("DFES_WeatherTable", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DFES_WeightedExceedance() As String
            Get
                Return ResourceManager.GetString("DFES_WeightedExceedance", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DFES_WindSpeed() As String
            Get
                Return ResourceManager.GetString("DFES_WindSpeed", resourceCulture)
            End Get
        End Property
        
    End Module
End Namespace
