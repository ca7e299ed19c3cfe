Namespace My.Resources

    Partial Friend Module Resources

        Friend ReadOnly Property System_PipeLossComponent() As String
            Get
                Return ResourceManager.GetString("System_PipeLossComponent", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_PipeOutsideDiameter() As String
            Get
                Return ResourceManager.GetString("System_PipeOutsideDiameter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_PipeSeperation() As String
            Get
                Return ResourceManager.GetString("System_PipeSeperation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_PondPerimeter() As String
            Get
                Return ResourceManager.GetString("System_PondPerimeter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_PondSurfaceArea() As String
            Get
                Return ResourceManager.GetString("System_PondSurfaceArea", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_PondVolume() As String
            Get
                Return ResourceManager.GetString("System_PondVolume", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_PowerTemperatureCoefficient() As String
            Get
                Return ResourceManager.GetString("System_PowerTemperatureCoefficient", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_Pressure() As String
            Get
                Return ResourceManager.GetString("System_Pressure", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_PrimaryConsumption() As String
            Get
                Return ResourceManager.GetString("System_PrimaryConsumption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_Properties() As String
            Get
                Return ResourceManager.GetString("System_Properties", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_Pump() As String
            Get
                Return ResourceManager.GetString("System_Pump", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_PVPanel() As String
            Get
                Return ResourceManager.GetString("System_PVPanel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_Rad() As String
            Get
                Return ResourceManager.GetString("System_Rad", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_Reactivation() As String
            Get
                Return ResourceManager.GetString("System_Reactivation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_RecircOnly() As String
            Get
                Return ResourceManager.GetString("System_RecircOnly", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_RefrigerantGroup() As String
            Get
                Return ResourceManager.GetString("System_RefrigerantGroup", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_ResultsSummaryFor() As String
            Get
                Return ResourceManager.GetString("System_ResultsSummaryFor", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_Right() As String
            Get
                Return ResourceManager.GetString("System_Right", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_RightBracket() As String
            Get
                Return ResourceManager.GetString("System_RightBracket", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_RightOverLeft() As String
            Get
                Return ResourceManager.GetString("System_RightOverLeft", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_Schedule() As String
            Get
                Return ResourceManager.GetString("System_Schedule", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_ScheduleCoolingWithIce() As String
            Get
                Return ResourceManager.GetString("System_ScheduleCoolingWithIce", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_SensibleCoolingLoad() As String
            Get
                Return ResourceManager.GetString("System_SensibleCoolingLoad", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_SensibleEfficiency() As String
            Get
                Return ResourceManager.GetString("System_SensibleEfficiency", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_SensibleEffMethod() As String
            Get
                Return ResourceManager.GetString("System_SensibleEffMethod", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_Sequence() As String
            Get
                Return ResourceManager.GetString("System_Sequence", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_Serial() As String
            Get
                Return ResourceManager.GetString("System_Serial", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_Setpoint() As String
            Get
                Return ResourceManager.GetString("System_Setpoint", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_Setpoint2() As String
            Get
                Return ResourceManager.GetString("System_Setpoint2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_SetpointMethod() As String
            Get
                Return ResourceManager.GetString("System_SetpointMethod", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_SetpointPosition() As String
            Get
                Return ResourceManager.GetString("System_SetpointPosition", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_SingleSplit() As String
            Get
                Return ResourceManager.GetString("System_SingleSplit", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_Sized() As String
            Get
                Return ResourceManager.GetString("System_Sized", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_SlinkyCoil() As String
            Get
                Return ResourceManager.GetString("System_SlinkyCoil", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_SolarConversionEfficiency() As String
            Get
                Return ResourceManager.GetString("System_SolarConversionEfficiency", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_SolarPanel() As String
            Get
                Return ResourceManager.GetString("System_SolarPanel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_SolarReflectance() As String
            Get
                Return ResourceManager.GetString("System_SolarReflectance", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_SpecifyValues() As String
            Get
                Return ResourceManager.GetString("System_SpecifyValues", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_SprayHumidifier() As String
            Get
                Return ResourceManager.GetString("System_SprayHumidifier", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_Staged() As String
            Get
                Return ResourceManager.GetString("System_Staged", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_StandbyPower() As String
            Get
                Return ResourceManager.GetString("System_StandbyPower", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_SteamHumidifier() As String
            Get
                Return ResourceManager.GetString("System_SteamHumidifier", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_StorageLosses() As String
            Get
                Return ResourceManager.GetString("System_StorageLosses", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_SurfaceWaterExchanger() As String
            Get
                Return ResourceManager.GetString("System_SurfaceWaterExchanger", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_SweptHeight() As String
            Get
                Return ResourceManager.GetString("System_SweptHeight", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_Tank() As String
            Get
                Return ResourceManager.GetString("System_Tank", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_TankBracket() As String
            Get
                Return ResourceManager.GetString("System_TankBracket", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_TankNotPurged() As String
            Get
                Return ResourceManager.GetString("System_TankNotPurged", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_TankPurge() As String
            Get
                Return ResourceManager.GetString("System_TankPurge", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_TankVolume() As String
            Get
                Return ResourceManager.GetString("System_TankVolume", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_TerminalUnit() As String
            Get
                Return ResourceManager.GetString("System_TerminalUnit", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_TopBracket() As String
            Get
                Return ResourceManager.GetString("System_TopBracket", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_Total() As String
            Get
                Return ResourceManager.GetString("System_Total", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_TotalConsumption() As String
            Get
                Return ResourceManager.GetString("System_TotalConsumption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_TotalMultiBoilerDuty() As String
            Get
                Return ResourceManager.GetString("System_TotalMultiBoilerDuty", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_TotalMultiChillerDuty() As String
            Get
                Return ResourceManager.GetString("System_TotalMultiChillerDuty", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_TotalPipeLength() As String
            Get
                Return ResourceManager.GetString("System_TotalPipeLength", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_TrenchDepth() As String
            Get
                Return ResourceManager.GetString("System_TrenchDepth", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_TrenchLength() As String
            Get
                Return ResourceManager.GetString("System_TrenchLength", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_Type() As String
            Get
                Return ResourceManager.GetString("System_Type", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_UndisturbedGroundTemperature() As String
            Get
                Return ResourceManager.GetString("System_UndisturbedGroundTemperature", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_Unlimited() As String
            Get
                Return ResourceManager.GetString("System_Unlimited", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_UprightVertical() As String
            Get
                Return ResourceManager.GetString("System_UprightVertical", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_UseEvaporativePreCooling() As String
            Get
                Return ResourceManager.GetString("System_UseEvaporativePreCooling", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_UseZoneSurface() As String
            Get
                Return ResourceManager.GetString("System_UseZoneSurface", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_UsingModifier() As String
            Get
                Return ResourceManager.GetString("System_UsingModifier", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_Value() As String
            Get
                Return ResourceManager.GetString("System_Value", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_Values() As String
            Get
                Return ResourceManager.GetString("System_Values", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_Valve() As String
            Get
                Return ResourceManager.GetString("System_Valve", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_Variable() As String
            Get
                Return ResourceManager.GetString("System_Variable", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_VariableFlowCapacity() As String
            Get
                Return ResourceManager.GetString("System_VariableFlowCapacity", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_VariableSpeed() As String
            Get
                Return ResourceManager.GetString("System_VariableSpeed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_VariableSpeedFans() As String
            Get
                Return ResourceManager.GetString("System_VariableSpeedFans", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_VAV() As String
            Get
                Return ResourceManager.GetString("System_VAV", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_VerticalBorehole() As String
            Get
                Return ResourceManager.GetString("System_VerticalBorehole", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_Volume() As String
            Get
                Return ResourceManager.GetString("System_Volume", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_VRF() As String
            Get
                Return ResourceManager.GetString("System_VRF", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_VRFWithBCBox() As String
            Get
                Return ResourceManager.GetString("System_VRFWithBCBox", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_WaterCooling() As String
            Get
                Return ResourceManager.GetString("System_WaterCooling", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_WaterFlowCapacity() As String
            Get
                Return ResourceManager.GetString("System_WaterFlowCapacity", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_WaterSourceAbsorptionChiller() As String
            Get
                Return ResourceManager.GetString("System_WaterSourceAbsorptionChiller", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_WaterSourceChiller() As String
            Get
                Return ResourceManager.GetString("System_WaterSourceChiller", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_WaterSourceDirectAbsorptionChiller() As String
            Get
                Return ResourceManager.GetString("System_WaterSourceDirectAbsorptionChiller", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_WaterSourceHeatPump() As String
            Get
                Return ResourceManager.GetString("System_WaterSourceHeatPump", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_WaterSourceIceStorageChiller() As String
            Get
                Return ResourceManager.GetString("System_WaterSourceIceStorageChiller", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_WaterSupplyTemperature() As String
            Get
                Return ResourceManager.GetString("System_WaterSupplyTemperature", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_WaterTableDepthBeneathPond() As String
            Get
                Return ResourceManager.GetString("System_WaterTableDepthBeneathPond", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_WaterToWaterHeatPump() As String
            Get
                Return ResourceManager.GetString("System_WaterToWaterHeatPump", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_WaterUse() As String
            Get
                Return ResourceManager.GetString("System_WaterUse", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_WindTurbine() As String
            Get
                Return ResourceManager.GetString("System_WindTurbine", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_WithAir() As String
            Get
                Return ResourceManager.GetString("System_WithAir", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_WithGround() As String
            Get
                Return ResourceManager.GetString("System_WithGround", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_Yes() As String
            Get
                Return ResourceManager.GetString("System_Yes", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_Zone() As String
            Get
                Return ResourceManager.GetString("System_Zone", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_ZonePosition() As String
            Get
                Return ResourceManager.GetString("System_ZonePosition", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SystemName() As String
            Get
                Return ResourceManager.GetString("SystemName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SystemReport_AirFlowRates() As String
            Get
                Return ResourceManager.GetString("SystemReport_AirFlowRates", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SystemReport_AllZonesFlowRate() As String
            Get
                Return ResourceManager.GetString("SystemReport_AllZonesFlowRate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SystemReport_AllZonesFreshAir() As String
            Get
                Return ResourceManager.GetString("SystemReport_AllZonesFreshAir", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SystemReport_BypassFactor() As String
            Get
                Return ResourceManager.GetString("SystemReport_BypassFactor", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SystemReport_Capacity() As String
            Get
                Return ResourceManager.GetString("SystemReport_Capacity", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SystemReport_CoolingCol() As String
            Get
                Return ResourceManager.GetString("SystemReport_CoolingCol", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SystemReport_CoolingDuty() As String
            Get
                Return ResourceManager.GetString("SystemReport_CoolingDuty", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SystemReport_DesignCondition() As String
            Get
                Return ResourceManager.GetString("SystemReport_DesignCondition", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SystemReport_DesignFlowRate() As String
            Get
                Return ResourceManager.GetString("SystemReport_DesignFlowRate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SystemReport_DesignFlowSource() As String
            Get
                Return ResourceManager.GetString("SystemReport_DesignFlowSource", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SystemReport_Duty() As String
            Get
                Return ResourceManager.GetString("SystemReport_Duty", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SystemReport_Effectiveness() As String
            Get
                Return ResourceManager.GetString("SystemReport_Effectiveness", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SystemReport_ElectricalCol() As String
            Get
                Return ResourceManager.GetString("SystemReport_ElectricalCol", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SystemReport_FlowRate() As String
            Get
                Return ResourceManager.GetString("SystemReport_FlowRate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SystemReport_FromController() As String
            Get
                Return ResourceManager.GetString("SystemReport_FromController", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SystemReport_FromSystem() As String
            Get
                Return ResourceManager.GetString("SystemReport_FromSystem", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SystemReport_HeatGainFactor() As String
            Get
                Return ResourceManager.GetString("SystemReport_HeatGainFactor", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SystemReport_HeatingCol() As String
            Get
                Return ResourceManager.GetString("SystemReport_HeatingCol", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SystemReport_HeatingDuty() As String
            Get
                Return ResourceManager.GetString("SystemReport_HeatingDuty", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SystemReport_LatentEfficiency() As String
            Get
                Return ResourceManager.GetString("SystemReport_LatentEfficiency", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SystemReport_MinimumFlowRate() As String
            Get
                Return ResourceManager.GetString("SystemReport_MinimumFlowRate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SystemReport_MinimumFreshAirRate() As String
            Get
                Return ResourceManager.GetString("SystemReport_MinimumFreshAirRate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SystemReport_NearestZoneFlowRate() As String
            Get
                Return ResourceManager.GetString("SystemReport_NearestZoneFlowRate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SystemReport_NearestZoneFreshAir() As String
            Get
                Return ResourceManager.GetString("SystemReport_NearestZoneFreshAir", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SystemReport_None() As String
            Get
                Return ResourceManager.GetString("SystemReport_None", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SystemReport_NotUsed() As String
            Get
                Return ResourceManager.GetString("SystemReport_NotUsed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SystemReport_OverallEfficiency() As String
            Get
                Return ResourceManager.GetString("SystemReport_OverallEfficiency", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SystemReport_PlantCooling() As String
            Get
                Return ResourceManager.GetString("SystemReport_PlantCooling", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SystemReport_PlantFlowRates() As String
            Get
                Return ResourceManager.GetString("SystemReport_PlantFlowRates", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SystemReport_PlantHeating() As String
            Get
                Return ResourceManager.GetString("SystemReport_PlantHeating", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SystemReport_Pressure() As String
            Get
                Return ResourceManager.GetString("SystemReport_Pressure", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SystemReport_RHSetpoint() As String
            Get
                Return ResourceManager.GetString("SystemReport_RHSetpoint", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SystemReport_Schedule() As String
            Get
                Return ResourceManager.GetString("SystemReport_Schedule", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SystemReport_SensibleEfficiency() As String
            Get
                Return ResourceManager.GetString("SystemReport_SensibleEfficiency", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SystemReport_Setpoint() As String
            Get
                Return ResourceManager.GetString("SystemReport_Setpoint", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SystemReport_Sized() As String
            Get
                Return ResourceManager.GetString("SystemReport_Sized", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SystemReport_SizedCoolingDuty() As String
            Get
                Return ResourceManager.GetString("SystemReport_SizedCoolingDuty", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SystemReport_SizedDesignFlowRate() As String
            Get
                Return ResourceManager.GetString("SystemReport_SizedDesignFlowRate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SystemReport_SizedDuty() As String
            Get
                Return ResourceManager.GetString("SystemReport_SizedDuty", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SystemReport_SizedFlowRate() As String
            Get
                Return ResourceManager.GetString("SystemReport_SizedFlowRate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SystemReport_SizedFraction() As String
            Get
                Return ResourceManager.GetString("SystemReport_SizedFraction", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SystemReport_SizedHeatingDuty() As String
            Get
                Return ResourceManager.GetString("SystemReport_SizedHeatingDuty", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SystemReport_SizedMinimumFlowRate() As String
            Get
                Return ResourceManager.GetString("SystemReport_SizedMinimumFlowRate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SystemReport_SizedMinimumFreshAirRate() As String
            Get
                Return ResourceManager.GetString("SystemReport_SizedMinimumFreshAirRate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SystemReport_SystemCooling() As String
            Get
                Return ResourceManager.GetString("SystemReport_SystemCooling", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SystemReport_SystemHeating() As String
            Get
                Return ResourceManager.GetString("SystemReport_SystemHeating", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SystemReport_Value() As String
            Get
                Return ResourceManager.GetString("SystemReport_Value", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SystemReport_WaterFlowCapacity() As String
            Get
                Return ResourceManager.GetString("SystemReport_WaterFlowCapacity", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SystemReport_WaterSupplyTemp() As String
            Get
                Return ResourceManager.GetString("SystemReport_WaterSupplyTemp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SystemsFile() As String
            Get
                Return ResourceManager.GetString("SystemsFile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SystemsProject() As String
            Get
                Return ResourceManager.GetString("SystemsProject", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property T3DOpenError() As String
            Get
                Return ResourceManager.GetString("T3DOpenError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Tas3DFile() As String
            Get
                Return ResourceManager.GetString("Tas3DFile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Tas3DFileNotFoundSomeInformationWillBeMissingFromTheReport() As String
            Get
                Return ResourceManager.GetString("Tas3DFileNotFoundSomeInformationWillBeMissingFromTheReport", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Tas3DModellerFile() As String
            Get
                Return ResourceManager.GetString("Tas3DModellerFile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TBDFile() As String
            Get
                Return ResourceManager.GetString("TBDFile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TBDFileNotFoundSomeInfoMissing() As String
            Get
                Return ResourceManager.GetString("TBDFileNotFoundSomeInfoMissing", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TBDOpenError() As String
            Get
                Return ResourceManager.GetString("TBDOpenError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Temperature() As String
            Get
                Return ResourceManager.GetString("Temperature", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Temperature_C() As String
            Get
                Return ResourceManager.GetString("Temperature_C", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Total() As String
            Get
                Return ResourceManager.GetString("Total", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TotalCooling() As String
            Get
                Return ResourceManager.GetString("TotalCooling", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TPDAS_AirSideTitle() As String
            Get
                Return ResourceManager.GetString("TPDAS_AirSideTitle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TPDAS_PlantRoomTitle() As String
            Get
                Return ResourceManager.GetString("TPDAS_PlantRoomTitle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tpdFreq_EquipmentLatent() As String
            Get
                Return ResourceManager.GetString("tpdFreq_EquipmentLatent", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TPDFreq_EquipmentLatentDesc() As String
            Get
                Return ResourceManager.GetString("TPDFreq_EquipmentLatentDesc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tpdFreq_EquipmentLatentSchedule() As String
            Get
                Return ResourceManager.GetString("tpdFreq_EquipmentLatentSchedule", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TPDFreq_EquipmentLatentScheduleDesc() As String
            Get
                Return ResourceManager.GetString("TPDFreq_EquipmentLatentScheduleDesc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tpdFreq_EquipmentSensible() As String
            Get
                Return ResourceManager.GetString("tpdFreq_EquipmentSensible", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TPDFreq_EquipmentSensibleDesc() As String
            Get
                Return ResourceManager.GetString("TPDFreq_EquipmentSensibleDesc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tpdFreq_EquipmentSensibleSchedule() As String
            Get
                Return ResourceManager.GetString("tpdFreq_EquipmentSensibleSchedule", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TPDFreq_EquipmentSensibleScheduleDesc() As String
            Get
                Return ResourceManager.GetString("TPDFreq_EquipmentSensibleScheduleDesc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TPDFreq_GroupingAverageDesc() As String
            Get
                Return ResourceManager.GetString("TPDFreq_GroupingAverageDesc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tpdFreq_HumidityLowerLimitSchedule() As String
            Get
                Return ResourceManager.GetString("tpdFreq_HumidityLowerLimitSchedule", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TPDFreq_HumidityLowerLimitScheduleDesc() As String
            Get
                Return ResourceManager.GetString("TPDFreq_HumidityLowerLimitScheduleDesc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tpdFreq_HumidityUpperLimitSchedule() As String
            Get
                Return ResourceManager.GetString("tpdFreq_HumidityUpperLimitSchedule", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TPDFreq_HumidityUpperLimitScheduleDesc() As String
            Get
                Return ResourceManager.GetString("TPDFreq_HumidityUpperLimitScheduleDesc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tpdFreq_InfiltrationSchedule() As String
            Get
                Return ResourceManager.GetString("tpdFreq_InfiltrationSchedule", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TPDFreq_InfiltrationScheduleDesc() As String
            Get
                Return ResourceManager.GetString("TPDFreq_InfiltrationScheduleDesc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tpdFreq_LowerLimitSchedule() As String
            Get
                Return ResourceManager.GetString("tpdFreq_LowerLimitSchedule", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TPDFreq_LowerLimitScheduleDesc() As String
            Get
                Return ResourceManager.GetString("TPDFreq_LowerLimitScheduleDesc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TPDFreq_MaximumDesc() As String
            Get
                Return ResourceManager.GetString("TPDFreq_MaximumDesc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TPDFreq_MinimumDesc() As String
            Get
                Return ResourceManager.GetString("TPDFreq_MinimumDesc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TPDFreq_NoGroupDesc() As String
            Get
                Return ResourceManager.GetString("TPDFreq_NoGroupDesc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tpdFreq_OccupancyLatent() As String
            Get
                Return ResourceManager.GetString("tpdFreq_OccupancyLatent", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TPDFreq_OccupancyLatentDesc() As String
            Get
                Return ResourceManager.GetString("TPDFreq_OccupancyLatentDesc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tpdFreq_OccupancyLatentSchedule() As String
            Get
                Return ResourceManager.GetString("tpdFreq_OccupancyLatentSchedule", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TPDFreq_OccupancyLatentScheduleDesc() As String
            Get
                Return ResourceManager.GetString("TPDFreq_OccupancyLatentScheduleDesc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tpdFreq_OccupancySensible() As String
            Get
                Return ResourceManager.GetString("tpdFreq_OccupancySensible", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TPDFreq_OccupancySensibleDesc() As String
            Get
                Return ResourceManager.GetString("TPDFreq_OccupancySensibleDesc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tpdFreq_OccupancySensibleSchedule() As String
            Get
                Return ResourceManager.GetString("tpdFreq_OccupancySensibleSchedule", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TPDFreq_OccupancySensibleScheduleDesc() As String
            Get
                Return ResourceManager.GetString("TPDFreq_OccupancySensibleScheduleDesc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TPDFreq_PerComponentDesc() As String
            Get
                Return ResourceManager.GetString("TPDFreq_PerComponentDesc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tpdFreq_PollutantSchedule() As String
            Get
                Return ResourceManager.GetString("tpdFreq_PollutantSchedule", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TPDFreq_PollutantScheduleDesc() As String
            Get
                Return ResourceManager.GetString("TPDFreq_PollutantScheduleDesc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tpdFreq_UpperLimitSchedule() As String
            Get
                Return ResourceManager.GetString("tpdFreq_UpperLimitSchedule", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TPDFreq_UpperLimitScheduleDesc() As String
            Get
                Return ResourceManager.GetString("TPDFreq_UpperLimitScheduleDesc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tpdFreq_VentilationSchedule() As String
            Get
                Return ResourceManager.GetString("tpdFreq_VentilationSchedule", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TPDFreq_VentilationScheduleDesc() As String
            Get
                Return ResourceManager.GetString("TPDFreq_VentilationScheduleDesc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tpdFreq_ZoneSchedule() As String
            Get
                Return ResourceManager.GetString("tpdFreq_ZoneSchedule", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TSDFile() As String
            Get
                Return ResourceManager.GetString("TSDFile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdldbrkdn_AirMovementLossLabel() As String
            Get
                Return ResourceManager.GetString("tsdldbrkdn_AirMovementLossLabel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdldbrkdn_AnalysisDayHourLabel() As String
            Get
                Return ResourceManager.GetString("tsdldbrkdn_AnalysisDayHourLabel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdldbrkdn_BuildingElementName() As String
            Get
                Return ResourceManager.GetString("tsdldbrkdn_BuildingElementName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdldbrkdn_BuildingHeatLossFabricLabel() As String
            Get
                Return ResourceManager.GetString("tsdldbrkdn_BuildingHeatLossFabricLabel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdldbrkdn_BuildingName() As String
            Get
                Return ResourceManager.GetString("tsdldbrkdn_BuildingName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdldbrkdn_ConductionLossLabel() As String
            Get
                Return ResourceManager.GetString("tsdldbrkdn_ConductionLossLabel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdldbrkdn_DescriptionOfTerms() As String
            Get
                Return ResourceManager.GetString("tsdldbrkdn_DescriptionOfTerms", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdldbrkdn_EquipmentGain() As String
            Get
                Return ResourceManager.GetString("tsdldbrkdn_EquipmentGain", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdldbrkdn_ExtDryBulbLabel() As String
            Get
                Return ResourceManager.GetString("tsdldbrkdn_ExtDryBulbLabel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tsdldbrkdn_ExternalApertureLoss() As String
            Get
                Return ResourceManager.GetString("tsdldbrkdn_ExternalApertureLoss", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
