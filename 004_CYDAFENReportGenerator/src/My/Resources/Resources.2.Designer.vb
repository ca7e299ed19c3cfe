Option Strict On
Option Explicit On

Imports System

Namespace My.Resources

    Partial Friend Module Resources

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DFES_ZoneName() As String
            Get
                Return ResourceManager.GetString("DFES_ZoneName", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DFRanges_AreaInAboveRange() As String
            Get
                Return ResourceManager.GetString("DFRanges_AreaInAboveRange", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DFRanges_AreaInRange() As String
            Get
                Return ResourceManager.GetString("DFRanges_AreaInRange", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DFRanges_BaseMarginName() As String
            Get
                Return ResourceManager.GetString("DFRanges_BaseMarginName", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DFRanges_Range() As String
            Get
                Return ResourceManager.GetString("DFRanges_Range", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DFRanges_ReportName() As String
            Get
                Return ResourceManager.GetString("DFRanges_ReportName", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DirectShading_Area() As String
            Get
                Return ResourceManager.GetString("DirectShading_Area", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DirectShading_MeanAltitude() As String
            Get
                Return ResourceManager.GetString("DirectShading_MeanAltitude", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DirectShading_Orientation() As String
            Get
                Return ResourceManager.GetString("DirectShading_Orientation", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DirectShading_ReportName() As String
            Get
                Return ResourceManager.GetString("DirectShading_ReportName", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DirectShading_SolarAvailabilityRange() As String
            Get
                Return ResourceManager.GetString("DirectShading_SolarAvailabilityRange", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DirectShading_SurfaceNo() As String
            Get
                Return ResourceManager.GetString("DirectShading_SurfaceNo", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DirectShading_TotalHours() As String
            Get
                Return ResourceManager.GetString("DirectShading_TotalHours", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DirectShading_ZoneName() As String
            Get
                Return ResourceManager.GetString("DirectShading_ZoneName", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DomOverheat_AnnualNightHours() As String
            Get
                Return ResourceManager.GetString("DomOverheat_AnnualNightHours", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DomOverheat_AnnualOccupiedHours() As String
            Get
                Return ResourceManager.GetString("DomOverheat_AnnualOccupiedHours", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DomOverheat_C2() As String
            Get
                Return ResourceManager.GetString("DomOverheat_C2", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DomOverheat_IncorrectZoneSetup() As String
            Get
                Return ResourceManager.GetString("DomOverheat_IncorrectZoneSetup", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DomOverheat_IncorrectZoneSetupDay() As String
            Get
                Return ResourceManager.GetString("DomOverheat_IncorrectZoneSetupDay", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DomOverheat_MaxExceedNightHours() As String
            Get
                Return ResourceManager.GetString("DomOverheat_MaxExceedNightHours", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DomOverheat_MechVentC1() As String
            Get
                Return ResourceManager.GetString("DomOverheat_MechVentC1", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DomOverheat_MechVentResultsTitle() As String
            Get
                Return ResourceManager.GetString("DomOverheat_MechVentResultsTitle", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DomOverheat_NatVentResultsTitle() As String
            Get
                Return ResourceManager.GetString("DomOverheat_NatVentResultsTitle", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DomOverheat_NightHours() As String
            Get
                Return ResourceManager.GetString("DomOverheat_NightHours", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DomOverheat_OccupiedHours() As String
            Get
                Return ResourceManager.GetString("DomOverheat_OccupiedHours", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DomOverheat_RoomUse() As String
            Get
                Return ResourceManager.GetString("DomOverheat_RoomUse", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DomOverheat_SystemType() As String
            Get
                Return ResourceManager.GetString("DomOverheat_SystemType", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DomOverheat_TSDNotWholeYearError() As String
            Get
                Return ResourceManager.GetString("DomOverheat_TSDNotWholeYearError", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DomOverheat_WeatherData() As String
            Get
                Return ResourceManager.GetString("DomOverheat_WeatherData", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DynamicSimulation() As String
            Get
                Return ResourceManager.GetString("DynamicSimulation", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Error_Error() As String
            Get
                Return ResourceManager.GetString("Error_Error", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Error_SameFileSelected() As String
            Get
                Return ResourceManager.GetString("Error_SameFileSelected", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Error_XMLT3D() As String
            Get
                Return ResourceManager.GetString("Error_XMLT3D", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Error_XMLTSD() As String
            Get
                Return ResourceManager.GetString("Error_XMLTSD", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Error1_SelectReport() As String
            Get
                Return ResourceManager.GetString("Error1_SelectReport", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Error10_TSDFilesDifferentTimePeriod() As String
            Get
                Return ResourceManager.GetString("Error10_TSDFilesDifferentTimePeriod", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Error11_CouldNotAccessFile() As String
            Get
                Return ResourceManager.GetString("Error11_CouldNotAccessFile", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Error12_MissingResultsDataSolarCheck() As String
            Get
                Return ResourceManager.GetString("Error12_MissingResultsDataSolarCheck", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Error13_FixTBDPathInTSD() As String
            Get
                Return ResourceManager.GetString("Error13_FixTBDPathInTSD", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Error14_UnknownWeatherFile() As String
            Get
                Return ResourceManager.GetString("Error14_UnknownWeatherFile", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Error15_CastFailed() As String
            Get
                Return ResourceManager.GetString("Error15_CastFailed", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Error16_WrongWeatherFileWales() As String
            Get
                Return ResourceManager.GetString("Error16_WrongWeatherFileWales", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Error17_WrongWeatherFileScotland() As String
            Get
                Return ResourceManager.GetString("Error17_WrongWeatherFileScotland", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Error2_SameZones() As String
            Get
                Return ResourceManager.GetString("Error2_SameZones", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Error2_SameZones_PL() As String
            Get
                Return ResourceManager.GetString("Error2_SameZones_PL", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Error3_NoFileSpecified() As String
            Get
                Return ResourceManager.GetString("Error3_NoFileSpecified", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Error4_NoTSDSpecified() As String
            Get
                Return ResourceManager.GetString("Error4_NoTSDSpecified", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Error5_ReportWriteFail() As String
            Get
                Return ResourceManager.GetString("Error5_ReportWriteFail", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Error6_MaxNumberParametersExceeded() As String
            Get
                Return ResourceManager.GetString("Error6_MaxNumberParametersExceeded", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Error7_StartDayOutOfRange() As String
            Get
                Return ResourceManager.GetString("Error7_StartDayOutOfRange", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Error8_EndDayOutOfRange() As String
            Get
                Return ResourceManager.GetString("Error8_EndDayOutOfRange", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Error9_MissingResultsDataBB101() As String
            Get
                Return ResourceManager.GetString("Error9_MissingResultsDataBB101", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Excluded() As String
            Get
                Return ResourceManager.GetString("Excluded", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property F_ReportAggregation() As String
            Get
                Return ResourceManager.GetString("F_ReportAggregation", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property F_ReportDays() As String
            Get
                Return ResourceManager.GetString("F_ReportDays", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property F_ReportDayType() As String
            Get
                Return ResourceManager.GetString("F_ReportDayType", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property F_ReportEndDay() As String
            Get
                Return ResourceManager.GetString("F_ReportEndDay", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property F_ReportHour() As String
            Get
                Return ResourceManager.GetString("F_ReportHour", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property F_ReportHours() As String
            Get
                Return ResourceManager.GetString("F_ReportHours", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property F_ReportName() As String
            Get
                Return ResourceManager.GetString("F_ReportName", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property F_ReportParameter() As String
            Get
                Return ResourceManager.GetString("F_ReportParameter", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property F_ReportSchedule() As String
            Get
                Return ResourceManager.GetString("F_ReportSchedule", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property F_ReportStartDay() As String
            Get
                Return ResourceManager.GetString("F_ReportStartDay", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property F_ScheduleName() As String
            Get
                Return ResourceManager.GetString("F_ScheduleName", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property F_TimeframeApr() As String
            Get
                Return ResourceManager.GetString("F_TimeframeApr", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property F_TimeframeAug() As String
            Get
                Return ResourceManager.GetString("F_TimeframeAug", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property F_TimeframeDec() As String
            Get
                Return ResourceManager.GetString("F_TimeframeDec", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property F_TimeframeFeb() As String
            Get
                Return ResourceManager.GetString("F_TimeframeFeb", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property F_TimeframeJan() As String
            Get
                Return ResourceManager.GetString("F_TimeframeJan", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property F_TimeframeJul() As String
            Get
                Return ResourceManager.GetString("F_TimeframeJul", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property F_TimeframeJun() As String
            Get
                Return ResourceManager.GetString("F_TimeframeJun", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property F_TimeframeMar() As String
            Get
                Return ResourceManager.GetString("F_TimeframeMar", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property F_TimeframeMay() As String
            Get
                Return ResourceManager.GetString("F_TimeframeMay", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property F_TimeframeNov() As String
            Get
                Return ResourceManager.GetString("F_TimeframeNov", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property F_TimeframeOct() As String
            Get
                Return ResourceManager.GetString("F_TimeframeOct", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property F_TimeframeSep() As String
            Get
                Return ResourceManager.GetString("F_TimeframeSep", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property F_TimeframeYear() As String
            Get
                Return ResourceManager.GetString("F_TimeframeYear", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property F_ZoneName() As String
            Get
                Return ResourceManager.GetString("F_ZoneName", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FlowRate() As String
            Get
                Return ResourceManager.GetString("FlowRate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FrequencyHours() As String
            Get
                Return ResourceManager.GetString("FrequencyHours", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property frmSetDayHour_btnSet_Text() As String
            Get
                Return ResourceManager.GetString("frmSetDayHour_btnSet_Text", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property frmSetDayHour_Label1_Text() As String
            Get
                Return ResourceManager.GetString("frmSetDayHour_Label1_Text", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property frmSetDayHour_Label2_Text() As String
            Get
                Return ResourceManager.GetString("frmSetDayHour_Label2_Text", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property frmSetDayHour_tbDay_ValidationMessage() As String
            Get
                Return ResourceManager.GetString("frmSetDayHour_tbDay_ValidationMessage", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property frmSetDayHour_tbHour_ValidationMessage() As String
            Get
                Return ResourceManager.GetString("frmSetDayHour_tbHour_ValidationMessage", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property frmSetDayHour_Text() As String
            Get
                Return ResourceManager.GetString("frmSetDayHour_Text", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property frmSetDayHour_ValidationError_Title() As String
            Get
                Return ResourceManager.GetString("frmSetDayHour_ValidationError_Title", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Group() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Group", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property HeatingDay() As String
            Get
                Return ResourceManager.GetString("HeatingDay", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property HeatingHour() As String
            Get
                Return ResourceManager.GetString("HeatingHour", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property HeatingSensible() As String
            Get
                Return ResourceManager.GetString("HeatingSensible", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Hour() As String
            Get
                Return ResourceManager.GetString("Hour", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Included() As String
            Get
                Return ResourceManager.GetString("Included", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property IncludedZones() As String
            Get
                Return ResourceManager.GetString("IncludedZones", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Key_Active() As String
            Get
                Return ResourceManager.GetString("Key_Active", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Latent() As String
            Get
                Return ResourceManager.GetString("Latent", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property LBL_GroupedByBandMargin() As String
            Get
                Return ResourceManager.GetString("LBL_GroupedByBandMargin", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property LBL_IndividualZones() As String
            Get
                Return ResourceManager.GetString("LBL_IndividualZones", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property LBL_Margin() As String
            Get
                Return ResourceManager.GetString("LBL_Margin", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property LBL_ShadingDay() As String
            Get
                Return ResourceManager.GetString("LBL_ShadingDay", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property MeanRadiantTemperature() As String
            Get
                Return ResourceManager.GetString("MeanRadiantTemperature", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Misc_Unspecified() As String
            Get
                Return ResourceManager.GetString("Misc_Unspecified", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Notification_Notification() As String
            Get
                Return ResourceManager.GetString("Notification_Notification", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPO_Baseline0() As String
            Get
                Return ResourceManager.GetString("NPO_Baseline0", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPO_Baseline180() As String
            Get
                Return ResourceManager.GetString("NPO_Baseline180", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPO_Baseline270() As String
            Get
                Return ResourceManager.GetString("NPO_Baseline270", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPO_Baseline90() As String
            Get
                Return ResourceManager.GetString("NPO_Baseline90", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPO_BaselineAverage() As String
            Get
                Return ResourceManager.GetString("NPO_BaselineAverage", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPO_BaselineMax() As String
            Get
                Return ResourceManager.GetString("NPO_BaselineMax", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPO_ByArea() As String
            Get
                Return ResourceManager.GetString("NPO_ByArea", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPO_ImprovementPercent() As String
            Get
                Return ResourceManager.GetString("NPO_ImprovementPercent", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPO_Proposed() As String
            Get
                Return ResourceManager.GetString("NPO_Proposed", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPO_ProposedBaselineCarbonComparison() As String
            Get
                Return ResourceManager.GetString("NPO_ProposedBaselineCarbonComparison", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPO_ProposedBaselineConsumptionComparison() As String
            Get
                Return ResourceManager.GetString("NPO_ProposedBaselineConsumptionComparison", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPO_ProposedBaselineCostComparison() As String
            Get
                Return ResourceManager.GetString("NPO_ProposedBaselineCostComparison", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPO_ProposedBaselineDemandComparison() As String
            Get
                Return ResourceManager.GetString("NPO_ProposedBaselineDemandComparison", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPO_RegulatedOnly() As String
            Get
                Return ResourceManager.GetString("NPO_RegulatedOnly", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOBEPS_ReportAreaLights() As String
            Get
                Return ResourceManager.GetString("NPOBEPS_ReportAreaLights", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOBEPS_ReportDHW() As String
            Get
                Return ResourceManager.GetString("NPOBEPS_ReportDHW", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOBEPS_ReportFuelSource() As String
            Get
                Return ResourceManager.GetString("NPOBEPS_ReportFuelSource", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOBEPS_ReportHeatReject() As String
            Get
                Return ResourceManager.GetString("NPOBEPS_ReportHeatReject", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOBEPS_ReportMiscEquipment() As String
            Get
                Return ResourceManager.GetString("NPOBEPS_ReportMiscEquipment", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOBEPS_ReportName() As String
            Get
                Return ResourceManager.GetString("NPOBEPS_ReportName", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOBEPS_ReportPumpsMisc() As String
            Get
                Return ResourceManager.GetString("NPOBEPS_ReportPumpsMisc", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOBEPS_ReportSpaceCool() As String
            Get
                Return ResourceManager.GetString("NPOBEPS_ReportSpaceCool", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOBEPS_ReportSpaceHeat() As String
            Get
                Return ResourceManager.GetString("NPOBEPS_ReportSpaceHeat", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOBEPS_ReportTotal() As String
            Get
                Return ResourceManager.GetString("NPOBEPS_ReportTotal", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOBEPS_ReportVentFans() As String
            Get
                Return ResourceManager.GetString("NPOBEPS_ReportVentFans", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOC_ReportAnnualSummary() As String
            Get
                Return ResourceManager.GetString("NPOC_ReportAnnualSummary", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOC_ReportAuxiliary() As String
            Get
                Return ResourceManager.GetString("NPOC_ReportAuxiliary", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOC_ReportBaseline0() As String
            Get
                Return ResourceManager.GetString("NPOC_ReportBaseline0", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOC_ReportBaseline180() As String
            Get
                Return ResourceManager.GetString("NPOC_ReportBaseline180", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOC_ReportBaseline270() As String
            Get
                Return ResourceManager.GetString("NPOC_ReportBaseline270", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOC_ReportBaseline90() As String
            Get
                Return ResourceManager.GetString("NPOC_ReportBaseline90", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOC_ReportBaselineAverage() As String
            Get
                Return ResourceManager.GetString("NPOC_ReportBaselineAverage", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOC_ReportConsumption() As String
            Get
                Return ResourceManager.GetString("NPOC_ReportConsumption", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOC_ReportCooling() As String
            Get
                Return ResourceManager.GetString("NPOC_ReportCooling", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOC_ReportElectricalConsumption() As String
            Get
                Return ResourceManager.GetString("NPOC_ReportElectricalConsumption", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOC_ReportEquipment() As String
            Get
                Return ResourceManager.GetString("NPOC_ReportEquipment", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOC_ReportHeating() As String
            Get
                Return ResourceManager.GetString("NPOC_ReportHeating", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOC_ReportLighting() As String
            Get
                Return ResourceManager.GetString("NPOC_ReportLighting", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOC_ReportOr() As String
            Get
                Return ResourceManager.GetString("NPOC_ReportOr", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOC_ReportProjectFiles() As String
            Get
                Return ResourceManager.GetString("NPOC_ReportProjectFiles", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOC_ReportProposed() As String
            Get
                Return ResourceManager.GetString("NPOC_ReportProposed", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOC_ReportThermConsumption() As String
            Get
                Return ResourceManager.GetString("NPOC_ReportThermConsumption", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOC_ReportTotal() As String
            Get
                Return ResourceManager.GetString("NPOC_ReportTotal", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOCC_ReportAnnualSummary() As String
            Get
                Return ResourceManager.GetString("NPOCC_ReportAnnualSummary", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOCC_ReportBaseline0() As String
            Get
                Return ResourceManager.GetString("NPOCC_ReportBaseline0", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOCC_ReportBaseline180() As String
            Get
                Return ResourceManager.GetString("NPOCC_ReportBaseline180", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOCC_ReportBaseline270() As String
            Get
                Return ResourceManager.GetString("NPOCC_ReportBaseline270", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOCC_ReportBaseline90() As String
            Get
                Return ResourceManager.GetString("NPOCC_ReportBaseline90", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOCC_ReportBaselineAverage() As String
            Get
                Return ResourceManager.GetString("NPOCC_ReportBaselineAverage", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOCC_ReportFuelName() As String
            Get
                Return ResourceManager.GetString("NPOCC_ReportFuelName", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOCC_ReportImprovement() As String
            Get
                Return ResourceManager.GetString("NPOCC_ReportImprovement", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOCC_ReportProjectFiles() As String
            Get
                Return ResourceManager.GetString("NPOCC_ReportProjectFiles", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOCC_ReportProposed() As String
            Get
                Return ResourceManager.GetString("NPOCC_ReportProposed", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOES_ReportBaseline0() As String
            Get
                Return ResourceManager.GetString("NPOES_ReportBaseline0", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOES_ReportBaseline180() As String
            Get
                Return ResourceManager.GetString("NPOES_ReportBaseline180", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOES_ReportBaseline270() As String
            Get
                Return ResourceManager.GetString("NPOES_ReportBaseline270", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOES_ReportBaseline90() As String
            Get
                Return ResourceManager.GetString("NPOES_ReportBaseline90", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOES_ReportBaselineAverage() As String
            Get
                Return ResourceManager.GetString("NPOES_ReportBaselineAverage", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOES_ReportBaselineAverageCost() As String
            Get
                Return ResourceManager.GetString("NPOES_ReportBaselineAverageCost", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOES_ReportCost() As String
            Get
                Return ResourceManager.GetString("NPOES_ReportCost", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOES_ReportEnergy() As String
            Get
                Return ResourceManager.GetString("NPOES_ReportEnergy", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOES_ReportImprovement() As String
            Get
                Return ResourceManager.GetString("NPOES_ReportImprovement", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOES_ReportName() As String
            Get
                Return ResourceManager.GetString("NPOES_ReportName", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOES_ReportProposed() As String
            Get
                Return ResourceManager.GetString("NPOES_ReportProposed", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOES_ReportProposedCost() As String
            Get
                Return ResourceManager.GetString("NPOES_ReportProposedCost", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOES_ReportTotal() As String
            Get
                Return ResourceManager.GetString("NPOES_ReportTotal", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOUH_ReportBaseline0() As String
            Get
                Return ResourceManager.GetString("NPOUH_ReportBaseline0", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOUH_ReportBaseline180() As String
            Get
                Return ResourceManager.GetString("NPOUH_ReportBaseline180", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOUH_ReportBaseline270() As String
            Get
                Return ResourceManager.GetString("NPOUH_ReportBaseline270", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOUH_ReportBaseline90() As String
            Get
                Return ResourceManager.GetString("NPOUH_ReportBaseline90", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOUH_ReportBaselineMax() As String
            Get
                Return ResourceManager.GetString("NPOUH_ReportBaselineMax", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOUH_ReportCooling() As String
            Get
                Return ResourceManager.GetString("NPOUH_ReportCooling", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOUH_ReportDifference() As String
            Get
                Return ResourceManager.GetString("NPOUH_ReportDifference", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOUH_ReportHeating() As String
            Get
                Return ResourceManager.GetString("NPOUH_ReportHeating", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOUH_ReportHoursSummary() As String
            Get
                Return ResourceManager.GetString("NPOUH_ReportHoursSummary", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOUH_ReportNoHours() As String
            Get
                Return ResourceManager.GetString("NPOUH_ReportNoHours", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOUH_ReportProjectFiles() As String
            Get
                Return ResourceManager.GetString("NPOUH_ReportProjectFiles", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOUH_ReportProposed() As String
            Get
                Return ResourceManager.GetString("NPOUH_ReportProposed", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOUH_ReportTotal() As String
            Get
                Return ResourceManager.GetString("NPOUH_ReportTotal", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NPOUH_UnmetHoursComparison() As String
            Get
                Return ResourceManager.GetString("NPOUH_UnmetHoursComparison", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property OtherOptions() As String
            Get
                Return ResourceManager.GetString("OtherOptions", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Peak() As String
            Get
                Return ResourceManager.GetString("Peak", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property PercentL_AllHours() As String
            Get
                Return ResourceManager.GetString("PercentL_AllHours", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property PercentL_AnalysedHours() As String
            Get
                Return ResourceManager.GetString("PercentL_AnalysedHours", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property PercentL_CoolingLoad() As String
            Get
                Return ResourceManager.GetString("PercentL_CoolingLoad", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property PercentL_Date() As String
            Get
                Return ResourceManager.GetString("PercentL_Date", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property PercentL_EndDay() As String
            Get
                Return ResourceManager.GetString("PercentL_EndDay", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property PercentL_HeatingLoad() As String
            Get
                Return ResourceManager.GetString("PercentL_HeatingLoad", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property PercentL_LightingGain() As String
            Get
                Return ResourceManager.GetString("PercentL_LightingGain", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property PercentL_OccHours() As String
            Get
                Return ResourceManager.GetString("PercentL_OccHours", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property PercentL_PercentileTableHeading() As String
            Get
                Return ResourceManager.GetString("PercentL_PercentileTableHeading", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property PercentL_Pollutant() As String
            Get
                Return ResourceManager.GetString("PercentL_Pollutant", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property PercentL_ReportedLoad() As String
            Get
                Return ResourceManager.GetString("PercentL_ReportedLoad", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property PercentL_ReportName() As String
            Get
                Return ResourceManager.GetString("PercentL_ReportName", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property PercentL_ReportParameters() As String
            Get
                Return ResourceManager.GetString("PercentL_ReportParameters", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property PercentL_ResultsTable() As String
            Get
                Return ResourceManager.GetString("PercentL_ResultsTable", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property PercentL_SolarGain() As String
            Get
                Return ResourceManager.GetString("PercentL_SolarGain", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property PercentL_StartDay() As String
            Get
                Return ResourceManager.GetString("PercentL_StartDay", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property PercentL_TableFootnote() As String
            Get
                Return ResourceManager.GetString("PercentL_TableFootnote", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property PercentL_ZoneName() As String
            Get
                Return ResourceManager.GetString("PercentL_ZoneName", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property PL_ReportAirTemp() As String
            Get
                Return ResourceManager.GetString("PL_ReportAirTemp", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property PL_ReportCooling() As String
            Get
                Return ResourceManager.GetString("PL_ReportCooling", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property PL_ReportCoolingDesignMargin() As String
            Get
                Return ResourceManager.GetString("PL_ReportCoolingDesignMargin", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property PL_ReportDay() As String
            Get
                Return ResourceManager.GetString("PL_ReportDay", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property PL_ReportFactor() As String
            Get
                Return ResourceManager.GetString("PL_ReportFactor", resourceCulture)
            End Get
        End Property

    End Module
End Namespace
