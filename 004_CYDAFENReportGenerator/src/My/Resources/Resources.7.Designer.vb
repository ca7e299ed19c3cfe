Namespace My.Resources

    Partial Friend Module Resources

        Friend ReadOnly Property TSDOpenError() As String
            Get
                Return ResourceManager.GetString("TSDOpenError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UnexpectedErrorGettingArgs() As String
            Get
                Return ResourceManager.GetString("UnexpectedErrorGettingArgs", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Warning_ExcelOutputOnly() As String
            Get
                Return ResourceManager.GetString("Warning_ExcelOutputOnly", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Warning_Warning() As String
            Get
                Return ResourceManager.GetString("Warning_Warning", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WeatherYear() As String
            Get
                Return ResourceManager.GetString("WeatherYear", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WindowGroupReport_Area() As String
            Get
                Return ResourceManager.GetString("WindowGroupReport_Area", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WindowGroupReport_AreaWeightedUValue() As String
            Get
                Return ResourceManager.GetString("WindowGroupReport_AreaWeightedUValue", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WindowGroupReport_ConstructionName() As String
            Get
                Return ResourceManager.GetString("WindowGroupReport_ConstructionName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WindowGroupReport_ConstructionNotAssigned() As String
            Get
                Return ResourceManager.GetString("WindowGroupReport_ConstructionNotAssigned", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WindowGroupReport_ConstructionNotCreatedCorrectly() As String
            Get
                Return ResourceManager.GetString("WindowGroupReport_ConstructionNotCreatedCorrectly", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WindowGroupReport_ConstructionPropertyError() As String
            Get
                Return ResourceManager.GetString("WindowGroupReport_ConstructionPropertyError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WindowGroupReport_ConstructionType() As String
            Get
                Return ResourceManager.GetString("WindowGroupReport_ConstructionType", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WindowGroupReport_Floor() As String
            Get
                Return ResourceManager.GetString("WindowGroupReport_Floor", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WindowGroupReport_Frame() As String
            Get
                Return ResourceManager.GetString("WindowGroupReport_Frame", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WindowGroupReport_gbXMLError() As String
            Get
                Return ResourceManager.GetString("WindowGroupReport_gbXMLError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WindowGroupReport_GValue() As String
            Get
                Return ResourceManager.GetString("WindowGroupReport_GValue", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WindowGroupReport_LR() As String
            Get
                Return ResourceManager.GetString("WindowGroupReport_LR", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WindowGroupReport_LT() As String
            Get
                Return ResourceManager.GetString("WindowGroupReport_LT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WindowGroupReport_MissingWindow() As String
            Get
                Return ResourceManager.GetString("WindowGroupReport_MissingWindow", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WindowGroupReport_Notification() As String
            Get
                Return ResourceManager.GetString("WindowGroupReport_Notification", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WindowGroupReport_ObtainingGlazingValuesError() As String
            Get
                Return ResourceManager.GetString("WindowGroupReport_ObtainingGlazingValuesError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WindowGroupReport_ObtainingUValueError() As String
            Get
                Return ResourceManager.GetString("WindowGroupReport_ObtainingUValueError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WindowGroupReport_Opaque() As String
            Get
                Return ResourceManager.GetString("WindowGroupReport_Opaque", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WindowGroupReport_Pane() As String
            Get
                Return ResourceManager.GetString("WindowGroupReport_Pane", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WindowGroupReport_Roof() As String
            Get
                Return ResourceManager.GetString("WindowGroupReport_Roof", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WindowGroupReport_T3DFileNotFound() As String
            Get
                Return ResourceManager.GetString("WindowGroupReport_T3DFileNotFound", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WindowGroupReport_TotalAreaWindowGroup() As String
            Get
                Return ResourceManager.GetString("WindowGroupReport_TotalAreaWindowGroup", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WindowGroupReport_Transparent() As String
            Get
                Return ResourceManager.GetString("WindowGroupReport_Transparent", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WindowGroupReport_UValue() As String
            Get
                Return ResourceManager.GetString("WindowGroupReport_UValue", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WindowGroupReport_Wall() As String
            Get
                Return ResourceManager.GetString("WindowGroupReport_Wall", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WindowGroupReport_Window() As String
            Get
                Return ResourceManager.GetString("WindowGroupReport_Window", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WindowGroupReport_WindowPlacement() As String
            Get
                Return ResourceManager.GetString("WindowGroupReport_WindowPlacement", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WindSpeedExceeded() As String
            Get
                Return ResourceManager.GetString("WindSpeedExceeded", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WindSpeedExceededTitle() As String
            Get
                Return ResourceManager.GetString("WindSpeedExceededTitle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WindSpeedMinimum() As String
            Get
                Return ResourceManager.GetString("WindSpeedMinimum", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WZD_pgFiles_btnRecent() As String
            Get
                Return ResourceManager.GetString("WZD_pgFiles_btnRecent", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WZD_pgFiles_Description() As String
            Get
                Return ResourceManager.GetString("WZD_pgFiles_Description", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WZD_pgFiles_lvwFiles_Col1() As String
            Get
                Return ResourceManager.GetString("WZD_pgFiles_lvwFiles_Col1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WZD_pgFiles_lvwFiles_Col2() As String
            Get
                Return ResourceManager.GetString("WZD_pgFiles_lvwFiles_Col2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WZD_pgFiles_RemoveToolStripMenuItem() As String
            Get
                Return ResourceManager.GetString("WZD_pgFiles_RemoveToolStripMenuItem", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WZD_pgFiles_Title() As String
            Get
                Return ResourceManager.GetString("WZD_pgFiles_Title", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WZD_pgGenerate_Description() As String
            Get
                Return ResourceManager.GetString("WZD_pgGenerate_Description", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WZD_pgGenerate_Title() As String
            Get
                Return ResourceManager.GetString("WZD_pgGenerate_Title", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WZD_pgOptions_Description() As String
            Get
                Return ResourceManager.GetString("WZD_pgOptions_Description", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WZD_pgOptions_Title() As String
            Get
                Return ResourceManager.GetString("WZD_pgOptions_Title", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WZD_pgOutput_Description() As String
            Get
                Return ResourceManager.GetString("WZD_pgOutput_Description", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WZD_pgOutput_radDisplay() As String
            Get
                Return ResourceManager.GetString("WZD_pgOutput_radDisplay", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WZD_pgOutput_radPDF() As String
            Get
                Return ResourceManager.GetString("WZD_pgOutput_radPDF", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WZD_pgOutput_radXLS() As String
            Get
                Return ResourceManager.GetString("WZD_pgOutput_radXLS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WZD_pgOutput_Title() As String
            Get
                Return ResourceManager.GetString("WZD_pgOutput_Title", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WZD_pgReport_Description() As String
            Get
                Return ResourceManager.GetString("WZD_pgReport_Description", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WZD_pgReport_lblRpts() As String
            Get
                Return ResourceManager.GetString("WZD_pgReport_lblRpts", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WZD_pgReport_Title() As String
            Get
                Return ResourceManager.GetString("WZD_pgReport_Title", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WZD_pgWelcome_Description2() As String
            Get
                Return ResourceManager.GetString("WZD_pgWelcome_Description2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WZD_pgWelcome_Title() As String
            Get
                Return ResourceManager.GetString("WZD_pgWelcome_Title", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Zone() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Zone", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ZoneAirTemperatureExceedingOutside() As String
            Get
                Return ResourceManager.GetString("ZoneAirTemperatureExceedingOutside", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ZoneComponentCooling() As String
            Get
                Return ResourceManager.GetString("ZoneComponentCooling", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ZoneComponentHeating() As String
            Get
                Return ResourceManager.GetString("ZoneComponentHeating", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ZoneName() As String
            Get
                Return ResourceManager.GetString("ZoneName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ZoneResultantTemperatureExceedingOutside() As String
            Get
                Return ResourceManager.GetString("ZoneResultantTemperatureExceedingOutside", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ZoneTemperature() As String
            Get
                Return ResourceManager.GetString("ZoneTemperature", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdldbrkdn_SensibleLoad() As String
            Get
                Return ResourceManager.GetString("tsdldbrkdn_SensibleLoad", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdldbrkdn_NotApplicable() As String
            Get
                Return ResourceManager.GetString("tsdldbrkdn_NotApplicable", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdldbrkdn_NoHeating() As String
            Get
                Return ResourceManager.GetString("tsdldbrkdn_NoHeating", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdldbrkdn_LoadBreakdownForZone() As String
            Get
                Return ResourceManager.GetString("tsdldbrkdn_LoadBreakdownForZone", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdldbrkdn_LoadBreakdownReport() As String
            Get
                Return ResourceManager.GetString("tsdldbrkdn_LoadBreakdownReport", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdldbrkdn_NullLossesLabel() As String
            Get
                Return ResourceManager.GetString("tsdldbrkdn_NullLossesLabel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdldbrkdn_OccupantGain() As String
            Get
                Return ResourceManager.GetString("tsdldbrkdn_OccupantGain", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdldbrkdn_LightingGain() As String
            Get
                Return ResourceManager.GetString("tsdldbrkdn_LightingGain", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdldbrkdn_SolarGain() As String
            Get
                Return ResourceManager.GetString("tsdldbrkdn_SolarGain", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdldbrkdn_LossesLabel() As String
            Get
                Return ResourceManager.GetString("tsdldbrkdn_LossesLabel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdldbrkdn_InfiltrationLabel() As String
            Get
                Return ResourceManager.GetString("tsdldbrkdn_InfiltrationLabel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdldbrkdn_VentilationLabel() As String
            Get
                Return ResourceManager.GetString("tsdldbrkdn_VentilationLabel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdldbrkdn_InfiltrationLossLabel() As String
            Get
                Return ResourceManager.GetString("tsdldbrkdn_InfiltrationLossLabel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdldbrkdn_VentilationLossLabel() As String
            Get
                Return ResourceManager.GetString("tsdldbrkdn_VentilationLossLabel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdldbrkdn_HeatLossPerElement() As String
            Get
                Return ResourceManager.GetString("tsdldbrkdn_HeatLossPerElement", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdldbrkdn_ZoneLabel() As String
            Get
                Return ResourceManager.GetString("tsdldbrkdn_ZoneLabel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdldbrkdn_ZoneVolumeLabel() As String
            Get
                Return ResourceManager.GetString("tsdldbrkdn_ZoneVolumeLabel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdldbrkdn_HeatStoredInAir() As String
            Get
                Return ResourceManager.GetString("tsdldbrkdn_HeatStoredInAir", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdldbrkdn_ZoneAreaLabel() As String
            Get
                Return ResourceManager.GetString("tsdldbrkdn_ZoneAreaLabel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdldbrkdn_SurfaceAreaLabel() As String
            Get
                Return ResourceManager.GetString("tsdldbrkdn_SurfaceAreaLabel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdldbrkdn_ZoneTemperatureLabel() As String
            Get
                Return ResourceManager.GetString("tsdldbrkdn_ZoneTemperatureLabel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdldbrkdn_TotalZoneHeatLossTable() As String
            Get
                Return ResourceManager.GetString("tsdldbrkdn_TotalZoneHeatLossTable", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdldbrkdn_ZoneByZoneTable() As String
            Get
                Return ResourceManager.GetString("tsdldbrkdn_ZoneByZoneTable", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdldbrkdn_TotalLosses() As String
            Get
                Return ResourceManager.GetString("tsdldbrkdn_TotalLosses", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdldbrkdn_TotalGains() As String
            Get
                Return ResourceManager.GetString("tsdldbrkdn_TotalGains", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdldbrkdn_TotalLossesPlusGains() As String
            Get
                Return ResourceManager.GetString("tsdldbrkdn_TotalLossesPlusGains", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdldbrkdn_SummaryHeader() As String
            Get
                Return ResourceManager.GetString("tsdldbrkdn_SummaryHeader", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdldbrkdn_TBDFile() As String
            Get
                Return ResourceManager.GetString("tsdldbrkdn_TBDFile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdldbrkdn_ReportCreationDate() As String
            Get
                Return ResourceManager.GetString("tsdldbrkdn_ReportCreationDate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdldbrkdn_ReportDescription() As String
            Get
                Return ResourceManager.GetString("tsdldbrkdn_ReportDescription", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdldbrkdn_GainsLabel() As String
            Get
                Return ResourceManager.GetString("tsdldbrkdn_GainsLabel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdLoadBreakdown_Cancel() As String
            Get
                Return ResourceManager.GetString("tsdLoadBreakdown_Cancel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdLoadBreakdown_Complete() As String
            Get
                Return ResourceManager.GetString("tsdLoadBreakdown_Complete", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdLoadBreakdown_DayColumn() As String
            Get
                Return ResourceManager.GetString("tsdLoadBreakdown_DayColumn", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdLoadBreakdown_FullYearSimulation() As String
            Get
                Return ResourceManager.GetString("tsdLoadBreakdown_FullYearSimulation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdLoadBreakdown_HourColumn() As String
            Get
                Return ResourceManager.GetString("tsdLoadBreakdown_HourColumn", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdLoadBreakdown_LoadCancelled() As String
            Get
                Return ResourceManager.GetString("tsdLoadBreakdown_LoadCancelled", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdLoadBreakdown_LoadingTSDData() As String
            Get
                Return ResourceManager.GetString("tsdLoadBreakdown_LoadingTSDData", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdLoadBreakdown_PeakCooling() As String
            Get
                Return ResourceManager.GetString("tsdLoadBreakdown_PeakCooling", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdLoadBreakdown_PeakHeating() As String
            Get
                Return ResourceManager.GetString("tsdLoadBreakdown_PeakHeating", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdLoadBreakdown_PreconditioningDays() As String
            Get
                Return ResourceManager.GetString("tsdLoadBreakdown_PreconditioningDays", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdLoadBreakdown_ReportOptions() As String
            Get
                Return ResourceManager.GetString("tsdLoadBreakdown_ReportOptions", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdLoadBreakdown_RestoreOriginalItems() As String
            Get
                Return ResourceManager.GetString("tsdLoadBreakdown_RestoreOriginalItems", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdLoadBreakdown_RightClickForMore() As String
            Get
                Return ResourceManager.GetString("tsdLoadBreakdown_RightClickForMore", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdLoadBreakdown_ScanCancelled() As String
            Get
                Return ResourceManager.GetString("tsdLoadBreakdown_ScanCancelled", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdLoadBreakdown_ScannedDay() As String
            Get
                Return ResourceManager.GetString("tsdLoadBreakdown_ScannedDay", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdLoadBreakdown_SelectedDayColumn() As String
            Get
                Return ResourceManager.GetString("tsdLoadBreakdown_SelectedDayColumn", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdLoadBreakdown_SelectedHourColumn() As String
            Get
                Return ResourceManager.GetString("tsdLoadBreakdown_SelectedHourColumn", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdLoadBreakdown_SetDayHour() As String
            Get
                Return ResourceManager.GetString("tsdLoadBreakdown_SetDayHour", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdLoadBreakdown_SetProgressLoading() As String
            Get
                Return ResourceManager.GetString("tsdLoadBreakdown_SetProgressLoading", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdLoadBreakdown_SimulatingDay() As String
            Get
                Return ResourceManager.GetString("tsdLoadBreakdown_SimulatingDay", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdLoadBreakdown_ZoneGroupNameIncludedColumn() As String
            Get
                Return ResourceManager.GetString("tsdLoadBreakdown_ZoneGroupNameIncludedColumn", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdLoadBreakdown_ZoneNameColumn() As String
            Get
                Return ResourceManager.GetString("tsdLoadBreakdown_ZoneNameColumn", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdLoadBreakdown_ZoneNameExcludedColumn() As String
            Get
                Return ResourceManager.GetString("tsdLoadBreakdown_ZoneNameExcludedColumn", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdLoadBreakdown_ZoneNameIncludedColumn() As String
            Get
                Return ResourceManager.GetString("tsdLoadBreakdown_ZoneNameIncludedColumn", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdLoadBreakdown_ZoneSelection() As String
            Get
                Return ResourceManager.GetString("tsdLoadBreakdown_ZoneSelection", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdLoadBreakdown_AvailableZones() As String
            Get
                Return ResourceManager.GetString("tsdLoadBreakdown_AvailableZones", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdLoadBreakdown_ZonesToBeUsed() As String
            Get
                Return ResourceManager.GetString("tsdLoadBreakdown_ZonesToBeUsed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdLoadBreakdown_FilterZonesByName() As String
            Get
                Return ResourceManager.GetString("tsdLoadBreakdown_FilterZonesByName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdLoadBreakdown_NoZonesSelected() As String
            Get
                Return ResourceManager.GetString("tsdLoadBreakdown_NoZonesSelected", resourceCulture)
            End Get
        End Property

    End Module
End Namespace
