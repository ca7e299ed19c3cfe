// Stand-in for the simulation host's systems library (TPD): the enums the project uses that the
// first commit's TPD/tpdInterface.cs (compiled here too) does not declare.
namespace TPD
{
    /// <summary>
    /// Most of these enumerations count up from 0. tpdExchangerFlags takes powers of two from 1 to
    /// 32. The bypass members of tpdExchangerPosition restart at 0, so each shares a number with a
    /// position (tpdExchangerBypassFirst and tpdExchangerPositionLeft are both 1). The last five
    /// enumerations declare no members.
    /// </summary>
    public enum tpdCombinerType { tpdCombinerTypeSum, tpdCombinerTypeMean, tpdCombinerTypeMax, tpdCombinerTypeMin }
    public enum tpdBoilerSequence { tpdBoilerSequenceSerial, tpdBoilerSequenceParallel, tpdBoilerSequenceStaging }
    public enum tpdChilledBeamFlags { CHILEDBEAM_POWERED = 1, CHILEDBEAM_UNPOWERED = 2 }
    public enum tpdControlVariable { tpdControlVariableTemperature }
    public enum tpdCoolingControlMethod { tpdCoolingControlNormal, tpdCoolingControlOnOff }
    public enum tpdDuctType { tpdDuctTypeHeatingCooling }
    public enum tpdElectricalGroupType { tpdElectricalGroupNone, tpdElectricalGroupHeating, tpdElectricalGroupFans, tpdElectricalGroupLighting, tpdElectricalGroupEquipment }
    public enum tpdExchangerCalcMethod { tpdExchangerCalcEfficiency, tpdExchangerCalcNTU, ExchCalcNTU_Rating }
    public enum tpdExchangerFlags
    {
        tpdExchangerFlagHeatingOnly = 1, tpdExchangerFlagAdjustForOptimiser = 2,
        HEATEXCH_COOLING_OFF_HEATING_OFF_OPTIMUM_OFF = 4, HEATEXCH_COOLING_OFF_HEATING_OFF_OPTIMUM_ON = 8,
        HEATEXCH_COOLING_OFF_HEATING_ON_OPTIMUM_OFF = 16, HEATEXCH_COOLING_OFF_HEATING_ON_OPTIMUM_ON = 32
    }
    public enum tpdExchangerLatentType { tpdExchangerLatentHumRat, tpdExchangerLatentEnthalpy, ExchLatRelHumEff }
    public enum tpdExchangerPosition
    {
        tpdExchangerPositionNone, tpdExchangerPositionLeft, tpdExchangerPositionRight, tpdExchangerPositionLeftOverRight,
        tpdExchangerPositionRightOverLeft, tpdExchangerPositionBothWaysPrim, tpdExchangerPositionBothWaysSec,
        tpdExchangerBypassNone = 0, tpdExchangerBypassFirst, tpdExchangerBypassSecond, tpdExchangerBypassBothEqually, tpdExchangerBypassBothUnequally
    }
    public enum tpdExchangerResults
    {
        tpdExchangerFlowRate = 1, tpdExchangerPressureLoss, tpdExchangerDryBulb, tpdExchangerHumidityRatio, tpdExchangerRelHumidity,
        tpdExchangerEnthalpy, tpdExchangerPollutant, tpdExchangerFlowRate2, tpdExchangerPressureLoss2, tpdExchangerDryBulb2,
        tpdExchangerHumidityRatio2, tpdExchangerRelHumidity2, tpdExchangerEnthalpy2, tpdExchangerPollutant2, tpdExchangerElectricalLoad
    }
    public enum tpdExchangerType { tpdExchangerSimple, tpdExchangerCounterFlow, tpdExchangerParallelFlow, tpdExchangerCrossFlowMixed, tpdExchangerCrossFlowUnmixed, tpdFinnedCrossFlow, tpdOpenCrossFlow }
    public enum tpdFlowCtrlMode { FlowCtrlDesign_Minimum_Rate }
    public enum tpdOptimiserFlags { OP_NOOPTIMISATION = 1 }
    public enum tpdResultType { trNone, trHeatingConsumption, trZoneHeatingSupplyFromHeater }
    public enum tpdResultVectorType { tpdWRHourly_BuildingThermComponent = 9 }
    public enum tpdSprayHumidifierModes { SPRAYHUM_HUMIDIFIER }
    public enum tpdSystemController { tpd_fixed }
    public enum tpdTankFlags { tpdTankFlagLossRateDefined = 1 }
    public enum tpdControlType { }
    public enum tpdControllerFlags { }
    public enum tpdDesignConditionType { }
    public enum tpdDirection { }
    public enum tpdEnergyCentreFlags { }
}
