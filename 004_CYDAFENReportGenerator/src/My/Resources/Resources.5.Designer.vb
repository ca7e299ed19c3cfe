Option Strict On
Option Explicit On

Namespace My.Resources

    Partial Friend Module Resources

        Friend ReadOnly Property System_ChilledBeamWithHeating() As String
            Get
                Return ResourceManager.GetString("System_ChilledBeamWithHeating", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_CHP() As String
            Get
                Return ResourceManager.GetString("System_CHP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_CoilConfiguration() As String
            Get
                Return ResourceManager.GetString("System_CoilConfiguration", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_Collection() As String
            Get
                Return ResourceManager.GetString("System_Collection", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_Compressor() As String
            Get
                Return ResourceManager.GetString("System_Compressor", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_Consumption() As String
            Get
                Return ResourceManager.GetString("System_Consumption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_ConsumptionPerPortCooling() As String
            Get
                Return ResourceManager.GetString("System_ConsumptionPerPortCooling", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_ConsumptionPerPortHeating() As String
            Get
                Return ResourceManager.GetString("System_ConsumptionPerPortHeating", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_ControllerTemp() As String
            Get
                Return ResourceManager.GetString("System_ControllerTemp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_ControlMethod() As String
            Get
                Return ResourceManager.GetString("System_ControlMethod", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_CoolingCoil() As String
            Get
                Return ResourceManager.GetString("System_CoolingCoil", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_CoolingCollection() As String
            Get
                Return ResourceManager.GetString("System_CoolingCollection", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_CoolingDemand() As String
            Get
                Return ResourceManager.GetString("System_CoolingDemand", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_CoolingDuty() As String
            Get
                Return ResourceManager.GetString("System_CoolingDuty", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_CoolingEfficiency() As String
            Get
                Return ResourceManager.GetString("System_CoolingEfficiency", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_CoolingEnergyInputRatio() As String
            Get
                Return ResourceManager.GetString("System_CoolingEnergyInputRatio", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_CoolingGroup() As String
            Get
                Return ResourceManager.GetString("System_CoolingGroup", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_CoolingLoad() As String
            Get
                Return ResourceManager.GetString("System_CoolingLoad", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_CoolingOnly() As String
            Get
                Return ResourceManager.GetString("System_CoolingOnly", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_CoolingOutput() As String
            Get
                Return ResourceManager.GetString("System_CoolingOutput", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_CoolingPower() As String
            Get
                Return ResourceManager.GetString("System_CoolingPower", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_CoolingSetpoint() As String
            Get
                Return ResourceManager.GetString("System_CoolingSetpoint", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_CoolingTower() As String
            Get
                Return ResourceManager.GetString("System_CoolingTower", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_CoolingWithIce() As String
            Get
                Return ResourceManager.GetString("System_CoolingWithIce", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_CounterFlow() As String
            Get
                Return ResourceManager.GetString("System_CounterFlow", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_CrossFlow() As String
            Get
                Return ResourceManager.GetString("System_CrossFlow", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_CutOffWindSpeed() As String
            Get
                Return ResourceManager.GetString("System_CutOffWindSpeed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_Daily() As String
            Get
                Return ResourceManager.GetString("System_Daily", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_Damper() As String
            Get
                Return ResourceManager.GetString("System_Damper", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_DefinedHeatLossRate() As String
            Get
                Return ResourceManager.GetString("System_DefinedHeatLossRate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_Demand() As String
            Get
                Return ResourceManager.GetString("System_Demand", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_DeratingFactor() As String
            Get
                Return ResourceManager.GetString("System_DeratingFactor", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_DesiccantWheel() As String
            Get
                Return ResourceManager.GetString("System_DesiccantWheel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_DesignApproach() As String
            Get
                Return ResourceManager.GetString("System_DesignApproach", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_DesignDrybulbTemperature() As String
            Get
                Return ResourceManager.GetString("System_DesignDrybulbTemperature", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_DesignFlowCapacitySignal() As String
            Get
                Return ResourceManager.GetString("System_DesignFlowCapacitySignal", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_DesignFlowDeltaT() As String
            Get
                Return ResourceManager.GetString("System_DesignFlowDeltaT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_DesignFlowDeltaT1() As String
            Get
                Return ResourceManager.GetString("System_DesignFlowDeltaT1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_DesignFlowDeltaT2() As String
            Get
                Return ResourceManager.GetString("System_DesignFlowDeltaT2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_DesignFlowDeltaTLeft() As String
            Get
                Return ResourceManager.GetString("System_DesignFlowDeltaTLeft", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_DesignFlowDeltaTRight() As String
            Get
                Return ResourceManager.GetString("System_DesignFlowDeltaTRight", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_DesignFlowRate() As String
            Get
                Return ResourceManager.GetString("System_DesignFlowRate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_DesignPressureDrop() As String
            Get
                Return ResourceManager.GetString("System_DesignPressureDrop", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_DesignPressureDrop1() As String
            Get
                Return ResourceManager.GetString("System_DesignPressureDrop1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_DesignPressureDrop2() As String
            Get
                Return ResourceManager.GetString("System_DesignPressureDrop2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_DesignPressureDrop3() As String
            Get
                Return ResourceManager.GetString("System_DesignPressureDrop3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_DesignPressureDropBottom() As String
            Get
                Return ResourceManager.GetString("System_DesignPressureDropBottom", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_DesignPressureDropLeft() As String
            Get
                Return ResourceManager.GetString("System_DesignPressureDropLeft", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_DesignPressureDropRight() As String
            Get
                Return ResourceManager.GetString("System_DesignPressureDropRight", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_DesignPressureDropTank() As String
            Get
                Return ResourceManager.GetString("System_DesignPressureDropTank", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_DesignPressureDropTop() As String
            Get
                Return ResourceManager.GetString("System_DesignPressureDropTop", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_DesignRange() As String
            Get
                Return ResourceManager.GetString("System_DesignRange", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_DesignWaterFlowRate() As String
            Get
                Return ResourceManager.GetString("System_DesignWaterFlowRate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_DesignWetbulbTemperature() As String
            Get
                Return ResourceManager.GetString("System_DesignWetbulbTemperature", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_DHWCollection() As String
            Get
                Return ResourceManager.GetString("System_DHWCollection", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_DHWDemand() As String
            Get
                Return ResourceManager.GetString("System_DHWDemand", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_DirectEvaporativeCooler() As String
            Get
                Return ResourceManager.GetString("System_DirectEvaporativeCooler", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_DistributionEfficiency() As String
            Get
                Return ResourceManager.GetString("System_DistributionEfficiency", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_DriftLossAtMaxAirFlow() As String
            Get
                Return ResourceManager.GetString("System_DriftLossAtMaxAirFlow", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_DryCooler() As String
            Get
                Return ResourceManager.GetString("System_DryCooler", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_Duty() As String
            Get
                Return ResourceManager.GetString("System_Duty", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_DxCoil() As String
            Get
                Return ResourceManager.GetString("System_DxCoil", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_DXCoilUnit() As String
            Get
                Return ResourceManager.GetString("System_DXCoilUnit", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_Effectiveness() As String
            Get
                Return ResourceManager.GetString("System_Effectiveness", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_Efficiency() As String
            Get
                Return ResourceManager.GetString("System_Efficiency", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_ElectricalCollection() As String
            Get
                Return ResourceManager.GetString("System_ElectricalCollection", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_ElectricalDemand() As String
            Get
                Return ResourceManager.GetString("System_ElectricalDemand", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_ElectricalGroup() As String
            Get
                Return ResourceManager.GetString("System_ElectricalGroup", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_ElectricalLoad() As String
            Get
                Return ResourceManager.GetString("System_ElectricalLoad", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_ElectricalSource() As String
            Get
                Return ResourceManager.GetString("System_ElectricalSource", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_ElectricityGenerated() As String
            Get
                Return ResourceManager.GetString("System_ElectricityGenerated", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_Enthalpy() As String
            Get
                Return ResourceManager.GetString("System_Enthalpy", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_EnthalpyEff() As String
            Get
                Return ResourceManager.GetString("System_EnthalpyEff", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_EquipGain() As String
            Get
                Return ResourceManager.GetString("System_EquipGain", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_Equipment() As String
            Get
                Return ResourceManager.GetString("System_Equipment", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_EquipmentCollection() As String
            Get
                Return ResourceManager.GetString("System_EquipmentCollection", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_Eta0() As String
            Get
                Return ResourceManager.GetString("System_Eta0", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_Even() As String
            Get
                Return ResourceManager.GetString("System_Even", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_ExchangeDemandFactorCool() As String
            Get
                Return ResourceManager.GetString("System_ExchangeDemandFactorCool", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_ExchangeDemandFactorHeat() As String
            Get
                Return ResourceManager.GetString("System_ExchangeDemandFactorHeat", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_Exchanger() As String
            Get
                Return ResourceManager.GetString("System_Exchanger", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_ExchangerEfficiency() As String
            Get
                Return ResourceManager.GetString("System_ExchangerEfficiency", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_ExchangerType() As String
            Get
                Return ResourceManager.GetString("System_ExchangerType", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_ExtraFanLoad() As String
            Get
                Return ResourceManager.GetString("System_ExtraFanLoad", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_Fan() As String
            Get
                Return ResourceManager.GetString("System_Fan", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_FancoilUnit() As String
            Get
                Return ResourceManager.GetString("System_FancoilUnit", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_FanFuelSource() As String
            Get
                Return ResourceManager.GetString("System_FanFuelSource", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_FanLoad() As String
            Get
                Return ResourceManager.GetString("System_FanLoad", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_FanLoadDutyRatio() As String
            Get
                Return ResourceManager.GetString("System_FanLoadDutyRatio", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_FanLoadRatio() As String
            Get
                Return ResourceManager.GetString("System_FanLoadRatio", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_Fans() As String
            Get
                Return ResourceManager.GetString("System_Fans", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_FanSFP() As String
            Get
                Return ResourceManager.GetString("System_FanSFP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_FixedSpeed() As String
            Get
                Return ResourceManager.GetString("System_FixedSpeed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_FlatHorizontal() As String
            Get
                Return ResourceManager.GetString("System_FlatHorizontal", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_FreeCooling() As String
            Get
                Return ResourceManager.GetString("System_FreeCooling", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_FreshAirOnly() As String
            Get
                Return ResourceManager.GetString("System_FreshAirOnly", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_FuelCollection() As String
            Get
                Return ResourceManager.GetString("System_FuelCollection", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_FuelDemand() As String
            Get
                Return ResourceManager.GetString("System_FuelDemand", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_FuelSource() As String
            Get
                Return ResourceManager.GetString("System_FuelSource", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_Generated() As String
            Get
                Return ResourceManager.GetString("System_Generated", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_GFunctionReferenceRatio() As String
            Get
                Return ResourceManager.GetString("System_GFunctionReferenceRatio", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_GroundConductivity() As String
            Get
                Return ResourceManager.GetString("System_GroundConductivity", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_GroundDensity() As String
            Get
                Return ResourceManager.GetString("System_GroundDensity", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_GroundHeatCapacity() As String
            Get
                Return ResourceManager.GetString("System_GroundHeatCapacity", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_GroundSolarReflectance() As String
            Get
                Return ResourceManager.GetString("System_GroundSolarReflectance", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_GroutThermalConductivity() As String
            Get
                Return ResourceManager.GetString("System_GroutThermalConductivity", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_HE2() As String
            Get
                Return ResourceManager.GetString("System_HE2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_HE3() As String
            Get
                Return ResourceManager.GetString("System_HE3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_HeatExchanger() As String
            Get
                Return ResourceManager.GetString("System_HeatExchanger", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_HeatExchangerType() As String
            Get
                Return ResourceManager.GetString("System_HeatExchangerType", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_HeatExLatEff() As String
            Get
                Return ResourceManager.GetString("System_HeatExLatEff", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_HeatExSensEff() As String
            Get
                Return ResourceManager.GetString("System_HeatExSensEff", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_HeatGainFactor() As String
            Get
                Return ResourceManager.GetString("System_HeatGainFactor", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_Heating() As String
            Get
                Return ResourceManager.GetString("System_Heating", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_HeatingCoil() As String
            Get
                Return ResourceManager.GetString("System_HeatingCoil", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_HeatingCollection() As String
            Get
                Return ResourceManager.GetString("System_HeatingCollection", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_HeatingConsumption() As String
            Get
                Return ResourceManager.GetString("System_HeatingConsumption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_HeatingCoolingDutyRatio() As String
            Get
                Return ResourceManager.GetString("System_HeatingCoolingDutyRatio", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_HeatingDemand() As String
            Get
                Return ResourceManager.GetString("System_HeatingDemand", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_HeatingDuty() As String
            Get
                Return ResourceManager.GetString("System_HeatingDuty", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_HeatingEfficiency() As String
            Get
                Return ResourceManager.GetString("System_HeatingEfficiency", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_HeatingEnergyInputRatio() As String
            Get
                Return ResourceManager.GetString("System_HeatingEnergyInputRatio", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_HeatingGroup() As String
            Get
                Return ResourceManager.GetString("System_HeatingGroup", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_HeatingLoad() As String
            Get
                Return ResourceManager.GetString("System_HeatingLoad", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_HeatingOnly() As String
            Get
                Return ResourceManager.GetString("System_HeatingOnly", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_HeatingPower() As String
            Get
                Return ResourceManager.GetString("System_HeatingPower", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_HeatingSetpoint() As String
            Get
                Return ResourceManager.GetString("System_HeatingSetpoint", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_HeatLossFromPipe() As String
            Get
                Return ResourceManager.GetString("System_HeatLossFromPipe", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_HeatRejected() As String
            Get
                Return ResourceManager.GetString("System_HeatRejected", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_HeatToPowerRatio() As String
            Get
                Return ResourceManager.GetString("System_HeatToPowerRatio", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_HeatTransferCoe() As String
            Get
                Return ResourceManager.GetString("System_HeatTransferCoe", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_HeatTransferSurfaceArea() As String
            Get
                Return ResourceManager.GetString("System_HeatTransferSurfaceArea", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_HeightTopToBottom() As String
            Get
                Return ResourceManager.GetString("System_HeightTopToBottom", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_HESetpoint() As String
            Get
                Return ResourceManager.GetString("System_HESetpoint", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_HorizontalGHE() As String
            Get
                Return ResourceManager.GetString("System_HorizontalGHE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_HubHeight() As String
            Get
                Return ResourceManager.GetString("System_HubHeight", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_HumidityRatio() As String
            Get
                Return ResourceManager.GetString("System_HumidityRatio", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_HVRFWithBCBox() As String
            Get
                Return ResourceManager.GetString("System_HVRFWithBCBox", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_IceCapacity() As String
            Get
                Return ResourceManager.GetString("System_IceCapacity", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_IceMakingEff() As String
            Get
                Return ResourceManager.GetString("System_IceMakingEff", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_IceMeltChillerFraction() As String
            Get
                Return ResourceManager.GetString("System_IceMeltChillerFraction", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_IceStorageChiller() As String
            Get
                Return ResourceManager.GetString("System_IceStorageChiller", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_Inclination() As String
            Get
                Return ResourceManager.GetString("System_Inclination", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_InitialIceReserve() As String
            Get
                Return ResourceManager.GetString("System_InitialIceReserve", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_InsulationConductivity() As String
            Get
                Return ResourceManager.GetString("System_InsulationConductivity", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_InsulationThickness() As String
            Get
                Return ResourceManager.GetString("System_InsulationThickness", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_InsulConductivity() As String
            Get
                Return ResourceManager.GetString("System_InsulConductivity", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_InsulThick() As String
            Get
                Return ResourceManager.GetString("System_InsulThick", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_InverterEfficiency() As String
            Get
                Return ResourceManager.GetString("System_InverterEfficiency", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_InZone() As String
            Get
                Return ResourceManager.GetString("System_InZone", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_LatentCoolingLoad() As String
            Get
                Return ResourceManager.GetString("System_LatentCoolingLoad", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_LatentEff() As String
            Get
                Return ResourceManager.GetString("System_LatentEff", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_LatentEffMethod() As String
            Get
                Return ResourceManager.GetString("System_LatentEffMethod", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_Left() As String
            Get
                Return ResourceManager.GetString("System_Left", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_LeftBracket() As String
            Get
                Return ResourceManager.GetString("System_LeftBracket", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_LeftOverRight() As String
            Get
                Return ResourceManager.GetString("System_LeftOverRight", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_Length() As String
            Get
                Return ResourceManager.GetString("System_Length", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_Lighting() As String
            Get
                Return ResourceManager.GetString("System_Lighting", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_LightingCollection() As String
            Get
                Return ResourceManager.GetString("System_LightingCollection", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_LightingGain() As String
            Get
                Return ResourceManager.GetString("System_LightingGain", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_LimitingDrybulb() As String
            Get
                Return ResourceManager.GetString("System_LimitingDrybulb", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_LimitingWetbulb() As String
            Get
                Return ResourceManager.GetString("System_LimitingWetbulb", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_Load() As String
            Get
                Return ResourceManager.GetString("System_Load", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_LoadComp() As String
            Get
                Return ResourceManager.GetString("System_LoadComp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_LoadDistribution() As String
            Get
                Return ResourceManager.GetString("System_LoadDistribution", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_LoopHeight() As String
            Get
                Return ResourceManager.GetString("System_LoopHeight", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_LoopPitchDisplacement() As String
            Get
                Return ResourceManager.GetString("System_LoopPitchDisplacement", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_LoopWidth() As String
            Get
                Return ResourceManager.GetString("System_LoopWidth", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_MakeUpWater() As String
            Get
                Return ResourceManager.GetString("System_MakeUpWater", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_MakingIce() As String
            Get
                Return ResourceManager.GetString("System_MakingIce", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_MaxAirFlowRate() As String
            Get
                Return ResourceManager.GetString("System_MaxAirFlowRate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_MaximumReturnTemp() As String
            Get
                Return ResourceManager.GetString("System_MaximumReturnTemp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_MaxOffcoil() As String
            Get
                Return ResourceManager.GetString("System_MaxOffcoil", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_MaxOperatingTemperature() As String
            Get
                Return ResourceManager.GetString("System_MaxOperatingTemperature", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_MaxRH() As String
            Get
                Return ResourceManager.GetString("System_MaxRH", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_MinAirFlowRate() As String
            Get
                Return ResourceManager.GetString("System_MinAirFlowRate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_MinAirFlowSizeRatio() As String
            Get
                Return ResourceManager.GetString("System_MinAirFlowSizeRatio", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_MinimumApproach() As String
            Get
                Return ResourceManager.GetString("System_MinimumApproach", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_MinimumCoolingSetpointDeltaT() As String
            Get
                Return ResourceManager.GetString("System_MinimumCoolingSetpointDeltaT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_MinimumFlowRate() As String
            Get
                Return ResourceManager.GetString("System_MinimumFlowRate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_MinimumFreshAir() As String
            Get
                Return ResourceManager.GetString("System_MinimumFreshAir", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_MinimumHeatingSetpointDeltaT() As String
            Get
                Return ResourceManager.GetString("System_MinimumHeatingSetpointDeltaT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_MinimumIrradiance() As String
            Get
                Return ResourceManager.GetString("System_MinimumIrradiance", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_MinimumLeavingTempTop() As String
            Get
                Return ResourceManager.GetString("System_MinimumLeavingTempTop", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_MinimumReturnTemperature() As String
            Get
                Return ResourceManager.GetString("System_MinimumReturnTemperature", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_MinimumRH() As String
            Get
                Return ResourceManager.GetString("System_MinimumRH", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_MinimumWindSpeed() As String
            Get
                Return ResourceManager.GetString("System_MinimumWindSpeed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_MinOffcoil() As String
            Get
                Return ResourceManager.GetString("System_MinOffcoil", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_ModeWhenOff() As String
            Get
                Return ResourceManager.GetString("System_ModeWhenOff", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_MotorEfficiency() As String
            Get
                Return ResourceManager.GetString("System_MotorEfficiency", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_MultiBoiler() As String
            Get
                Return ResourceManager.GetString("System_MultiBoiler", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_MultiChiller() As String
            Get
                Return ResourceManager.GetString("System_MultiChiller", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_Multiplicity() As String
            Get
                Return ResourceManager.GetString("System_Multiplicity", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_MultiSplit() As String
            Get
                Return ResourceManager.GetString("System_MultiSplit", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_Name() As String
            Get
                Return ResourceManager.GetString("System_Name", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_No() As String
            Get
                Return ResourceManager.GetString("System_No", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_NominalOperatingCellTemperature() As String
            Get
                Return ResourceManager.GetString("System_NominalOperatingCellTemperature", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_NoMinimumFreshAir() As String
            Get
                Return ResourceManager.GetString("System_NoMinimumFreshAir", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_None() As String
            Get
                Return ResourceManager.GetString("System_None", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_NoOptimisation() As String
            Get
                Return ResourceManager.GetString("System_NoOptimisation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_Normal() As String
            Get
                Return ResourceManager.GetString("System_Normal", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_NoSimulationData() As String
            Get
                Return ResourceManager.GetString("System_NoSimulationData", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_NTUMethod() As String
            Get
                Return ResourceManager.GetString("System_NTUMethod", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_NumberOfBoreholes() As String
            Get
                Return ResourceManager.GetString("System_NumberOfBoreholes", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_Off() As String
            Get
                Return ResourceManager.GetString("System_Off", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_On() As String
            Get
                Return ResourceManager.GetString("System_On", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_OnOff() As String
            Get
                Return ResourceManager.GetString("System_OnOff", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_Optimisation() As String
            Get
                Return ResourceManager.GetString("System_Optimisation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_Orientation() As String
            Get
                Return ResourceManager.GetString("System_Orientation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_OutputAtSTC() As String
            Get
                Return ResourceManager.GetString("System_OutputAtSTC", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_OverallEfficiency() As String
            Get
                Return ResourceManager.GetString("System_OverallEfficiency", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_Parallel() As String
            Get
                Return ResourceManager.GetString("System_Parallel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_ParallelFlow() As String
            Get
                Return ResourceManager.GetString("System_ParallelFlow", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_ParFanTerminalUnit() As String
            Get
                Return ResourceManager.GetString("System_ParFanTerminalUnit", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_Partload() As String
            Get
                Return ResourceManager.GetString("System_Partload", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_PartloadOnly() As String
            Get
                Return ResourceManager.GetString("System_PartloadOnly", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_Passive() As String
            Get
                Return ResourceManager.GetString("System_Passive", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_PeakExternalTemperature() As String
            Get
                Return ResourceManager.GetString("System_PeakExternalTemperature", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_PeakPressure() As String
            Get
                Return ResourceManager.GetString("System_PeakPressure", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_PercentMultiChiller() As String
            Get
                Return ResourceManager.GetString("System_PercentMultiChiller", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_PercentTotalDutyMetByBoiler() As String
            Get
                Return ResourceManager.GetString("System_PercentTotalDutyMetByBoiler", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_PipeConductivity() As String
            Get
                Return ResourceManager.GetString("System_PipeConductivity", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_PipeDepth() As String
            Get
                Return ResourceManager.GetString("System_PipeDepth", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_PipeInsideDiameter() As String
            Get
                Return ResourceManager.GetString("System_PipeInsideDiameter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property System_PipeLength() As String
            Get
                Return ResourceManager.GetString("System_PipeLength", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
