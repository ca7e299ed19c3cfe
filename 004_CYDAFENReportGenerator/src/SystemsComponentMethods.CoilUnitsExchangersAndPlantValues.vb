' Fills report rows on an objTPDComponentData for coil units, heat exchangers and plant
' components. Each row pairs a localized label, set through _obj(i), with a value in
' ComponentPropertySet(i). Each measured quantity goes through a TasConv unit object: it is
' initialised or set with the SI value, then shown as the rounded display value plus its unit
' string. The row index is passed ByRef where a helper writes several rows and must move the
' caller's counter on. It is passed ByVal where the helper fills one fixed row and the caller
' advances the index itself. Several helpers write "None" for missing groups, sources or zero
' values.
Partial Class SystemsComponentMethods
    ''' <summary>
    ''' Writes the property rows and result columns shared by fancoils and DX coil units, with
    ''' isFancoil choosing the group rows. i and j are ByVal, so the caller's counters do not move.
    ''' For a fancoil with a heating group, Electrical Group lands at the schedule row + 3 and Zone
    ''' Position at + 4. With no heating group, an extra Heating Efficiency row shifts every later
    ''' row down by one. A DX unit has one Refrigerant Group row instead of two, so its rows sit one
    ''' earlier.
    ''' </summary>
    Private Shared Sub setFancoilAndDXCoilUnitProperties(ByVal genericComponent As Object, ByRef _obj As objTPDComponentData, ByVal i As Integer, ByVal j As Integer, ByRef tuPower As TasConv.UnitType, ByRef tuFlow As TasConv.UnitType, ByRef tupressureFan As TasConv.UnitType, ByRef tuThermalEnergy As TasConv.UnitType, ByRef tuElectricalEnergy As TasConv.UnitType, ByVal isFancoil As Boolean)
        _obj.Name = genericComponent.GetFullName
        If isFancoil Then
            _obj.ComponentType = RM.GetString("System_FancoilUnit")
        Else
            _obj.ComponentType = RM.GetString("System_DXCoilUnit")
        End If

        _obj.ComponentGUID = genericComponent.GUID
        _obj.ResultsSummary = True
        getAssignedSchedule(genericComponent, _obj, i)

        ' The row after the schedule row starts the group section; each absent group reads "None"
        ' rather than being left blank.
        i += 1
        If isFancoil Then
            _obj(i) = RM.GetString("System_HeatingGroup")
            If genericComponent.GetHeatingGroup IsNot Nothing Then
                _obj.ComponentPropertySet(i) = genericComponent.GetHeatingGroup.name
            Else
                _obj.ComponentPropertySet(i) = RM.GetString("System_None")
            End If
            i += 1

            _obj(i) = RM.GetString("System_CoolingGroup")
            If genericComponent.GetCoolingGroup IsNot Nothing Then
                _obj.ComponentPropertySet(i) = genericComponent.GetCoolingGroup.name
            Else
                _obj.ComponentPropertySet(i) = RM.GetString("System_None")
            End If
            i += 1
        Else
            _obj(i) = RM.GetString("System_RefrigerantGroup")
            If genericComponent.GetRefrigerantGroup IsNot Nothing Then
                _obj.ComponentPropertySet(i) = genericComponent.GetRefrigerantGroup.name
            Else
                _obj.ComponentPropertySet(i) = RM.GetString("System_None")
            End If
            i += 1
        End If

        _obj(i) = RM.GetString("System_ElectricalGroup")
        If genericComponent.GetElectricalGroup1 IsNot Nothing Then
            _obj.ComponentPropertySet(i) = genericComponent.GetElectricalGroup1.name
        Else
            _obj.ComponentPropertySet(i) = RM.GetString("System_None")
        End If
        i += 1

        ' Heating efficiency is only reported for a fancoil with no heating group.
        If isFancoil Then
            If genericComponent.getheatinggroup Is Nothing Then
                Dim tempHeatingEfficiency As TPD.ProfileData
                _obj(i) = RM.GetString("System_HeatingEfficiency")
                tempHeatingEfficiency = genericComponent.HeatingEfficiency
                modifierCheck(tempHeatingEfficiency, _obj, i, TasConv.UnitType.typeDimensionless)
                i += 1
            End If
        End If

        _obj(i) = RM.GetString("System_ZonePosition")
        ' A zone position outside these three values leaves the row's value unset, but the index
        ' still advances below.
        If genericComponent.ZonePosition = TPD.tpdZoneComponentPosition.tpdZoneComponentInZone Then
            _obj.ComponentPropertySet(i) = RM.GetString("System_InZone")
        ElseIf genericComponent.ZonePosition = TPD.tpdZoneComponentPosition.tpdZoneComponentParallelTerminalUnit Then
            _obj.ComponentPropertySet(i) = RM.GetString("System_ParFanTerminalUnit")
        ElseIf genericComponent.ZonePosition = TPD.tpdZoneComponentPosition.tpdZoneComponentTerminalUnit Then
            _obj.ComponentPropertySet(i) = RM.GetString("System_TerminalUnit")
        End If

        i += 1

        _obj(i) = RM.GetString("System_ControlMethod")
        ' A control method of 0 is shown as CAV; any other unmatched value leaves the row's value
        ' unset.
        If genericComponent.ControlMethod = 0 Then
            _obj.ComponentPropertySet(i) = RM.GetString("System_CAV")
        ElseIf genericComponent.ControlMethod = TPD.tpdFancoilControlMethod.tpdFancoilControlOnOff Then
            _obj.ComponentPropertySet(i) = RM.GetString("System_OnOff")
        ElseIf genericComponent.ControlMethod = TPD.tpdFancoilControlMethod.tpdFancoilControlVAV Then
            _obj.ComponentPropertySet(i) = RM.GetString("System_VAV")
        End If
        i += 1

        _obj(i) = RM.GetString("System_HeatingDuty")
        reportSizedVariablesWithModifiers(genericComponent.HeatingDuty, _obj, i, TasConv.UnitType.typeThermalPowerLarge, False)
        i += 1

        _obj(i) = RM.GetString("System_CoolingDuty")
        reportSizedVariablesWithModifiers(genericComponent.CoolingDuty, _obj, i, TasConv.UnitType.typeThermalPowerLarge, False)
        i += 1

        _obj(i) = RM.GetString("System_BypassFactor")
        modifierCheck(genericComponent.BypassFactor, _obj, i, TasConv.UnitType.typeDimensionless)
        i += 1

        _obj(i) = RM.GetString("System_DesignFlowRate")
        getFlowRate(genericComponent.DesignFlowRate, _obj, i, TasConv.UnitType.typeVolumeFlowRate)
        i += 1

        ' Only VAV control adds a Minimum Flow Rate row, so rows after this point shift by one for
        ' VAV units.
        If genericComponent.ControlMethod = TPD.tpdFancoilControlMethod.tpdFancoilControlVAV Then
            _obj(i) = RM.GetString("System_MinimumFlowRate")
            getFlowRate(genericComponent.MinimumFlowRate, _obj, i, TasConv.UnitType.typeVolumeFlowRate)
            i += 1
        End If

        _obj(i) = RM.GetString("System_OverallEfficiency")
        modifierCheck(genericComponent.OverallEfficiency, _obj, i, TasConv.UnitType.typeDimensionless)
        i += 1

        _obj(i) = RM.GetString("System_HeatGainFactor")
        _obj.ComponentPropertySet(i) = genericComponent.HeatGainFactor
        i += 1

        ' The part-load row always reads the "using modifier" text; no value is read from the
        ' component.
        _obj(i) = RM.GetString("System_Partload")
        _obj.ComponentPropertySet(i) = RM.GetString("System_UsingModifier")
        i += 1

        _obj(i) = RM.GetString("System_Pressure")
        ' Pressure is converted into the unit type passed in tupressureFan and rounded to two
        ' decimals.
        Dim tuPressure As TasConv.TasUnit
        tuPressure = New TasConv.TasUnitClass
        tuPressure.Init(genericComponent.Pressure, tupressureFan)
        _obj.ComponentPropertySet(i) = String.Format("{0} {1}", Math.Round(tuPressure.GetDisplayVal(), 2).ToString(), tuPressure.GetUnitString)
        i += 1
        'Results
        _obj.ComponentResultsHeaderSet(j) = RM.GetString("System_HeatingLoad")
        getResults(genericComponent, _obj, 1, True, TasConv.UnitType.typeThermalPowerLarge, j)
        j += 1
        getResults(genericComponent, _obj, 2, True, TasConv.UnitType.typeThermalPowerLarge, j)
        _obj.ComponentResultsHeaderSet(j) = RM.GetString("System_SensibleCoolingLoad")
        j += 1
        _obj.ComponentResultsHeaderSet(j) = RM.GetString("System_LatentCoolingLoad")
        getResults(genericComponent, _obj, 3, True, TasConv.UnitType.typeThermalPowerLarge, j)
        j += 1
        _obj.ComponentResultsHeaderSet(j) = RM.GetString("System_ElectricalLoad")
        getResults(genericComponent, _obj, 4, True, TasConv.UnitType.typeElectricalPowerLarge, j)
        j += 1
    End Sub

    ''' <summary>
    ''' Writes four rows for an NTU-method exchanger and advances the caller's index by four. The
    ''' first row gets only a value; its label is expected to be set already at i.
    ''' </summary>
    Private Shared Sub getExchangerNTUProperties(ByVal exchanger As Object, ByRef _obj As objTPDComponentData, ByRef i As Integer)
        _obj.ComponentPropertySet(i) = RM.GetString("System_NTUMethod")
        i += 1

        ' Surface area and heat transfer coefficient are converted to display units and rounded to
        ' two decimals.
        _obj(i) = RM.GetString("System_HeatTransferSurfaceArea")
        Dim tuHeatTransferSurfaceArea As TasConv.TasUnit
        tuHeatTransferSurfaceArea = New TasConv.TasUnitClass
        tuHeatTransferSurfaceArea.Init(exchanger.HeatTransSurfArea, TasConv.UnitType.typeArea)
        _obj.ComponentPropertySet(i) = String.Format("{0} {1}", Math.Round(tuHeatTransferSurfaceArea.GetDisplayVal(), 2), tuHeatTransferSurfaceArea.GetUnitString)
        i += 1

        _obj(i) = RM.GetString("System_HeatTransferCoe")
        Dim tuOverallHeatTransCoeffient As TasConv.TasUnit
        tuOverallHeatTransCoeffient = New TasConv.TasUnitClass
        tuOverallHeatTransCoeffient.Init(exchanger.HeatTransCoeff, TasConv.UnitType.typeConductivity)
        _obj.ComponentPropertySet(i) = String.Format("{0} {1}", Math.Round(tuOverallHeatTransCoeffient.GetDisplayVal(), 2), tuOverallHeatTransCoeffient.GetUnitString)
        i += 1

        _obj(i) = RM.GetString("System_ExchangerType")
        ' Finned and open cross-flow both report as cross flow. An exchanger type outside the four
        ' listed leaves the value unset, though i still advances.
        Select Case exchanger.ExchangerType
            Case TPD.tpdExchangerType.tpdFinnedCrossFlow, TPD.tpdExchangerType.tpdOpenCrossFlow
                _obj.ComponentPropertySet(i) = RM.GetString("System_CrossFlow")
            Case TPD.tpdExchangerType.tpdExchangerCounterFlow
                _obj.ComponentPropertySet(i) = RM.GetString("System_CounterFlow")
            Case TPD.tpdExchangerType.tpdExchangerParallelFlow
                _obj.ComponentPropertySet(i) = RM.GetString("System_ParallelFlow")
        End Select
        i += 1
    End Sub

    ''' <summary>
    ''' Shows one Design Flow Rate row at i without advancing it. The unit starts at 0, so the row
    ''' reads 0 when there is neither a component flow rate nor an output pipe.
    ''' </summary>
    Private Shared Sub getPlantRoomFlowRate(ByVal genericPlantComponent As Object, ByRef _obj As objTPDComponentData, ByVal i As Integer, Optional ByRef tuType As TasConv.UnitType = TasConv.UnitType.typeLiquidVolumeFlowRate)
        Dim tuTypeTemp As TasConv.TasUnit
        tuTypeTemp = New TasConv.TasUnitClass
        tuTypeTemp.Init(0, tuType)
        _obj(i) = RM.GetString("System_DesignFlowRate")
        ' A non-zero flow on the component wins. Otherwise the design flow of output pipe (1, 1)
        ' is used if that pipe exists.
        If genericPlantComponent.DesignFlowRate <> 0 Then
            tuTypeTemp.SetSIVal(genericPlantComponent.DesignFlowRate)
        ElseIf genericPlantComponent.GetOutputPipe(1, 1) IsNot Nothing Then
            Dim outputOutPipe As TPD.Pipe
            outputOutPipe = genericPlantComponent.GetOutputPipe(1, 1)
            tuTypeTemp.SetSIVal(outputOutPipe.DesignFlowRate)
        End If
        ' Flow is rounded to three decimals, one more than the other helpers here.
        _obj.ComponentPropertySet(i) = String.Format("{0} {1}", Math.Round(tuTypeTemp.GetDisplayVal(), 3).ToString(), tuTypeTemp.GetUnitString)
    End Sub

    ''' <summary>
    ''' Maps the five bypass positions to their display text; any other value leaves the row's value
    ''' unset.
    ''' </summary>
    Private Shared Sub getBypassPosition(ByVal bypass As TPD.tpdExchangerPosition, ByRef _obj As objTPDComponentData, ByVal i As Integer)
        Dim BypassPos As TPD.tpdExchangerPosition
        BypassPos = bypass
        Select Case BypassPos
            Case TPD.tpdExchangerPosition.tpdExchangerBypassNone
                _obj.ComponentPropertySet(i) = RM.GetString("System_None")
            Case TPD.tpdExchangerPosition.tpdExchangerBypassFirst
                _obj.ComponentPropertySet(i) = RM.GetString("System_1")
            Case TPD.tpdExchangerPosition.tpdExchangerBypassSecond
                _obj.ComponentPropertySet(i) = RM.GetString("System_2")
            Case TPD.tpdExchangerPosition.tpdExchangerBypassBothEqually
                _obj.ComponentPropertySet(i) = RM.GetString("System_1Over2")
            Case TPD.tpdExchangerPosition.tpdExchangerBypassBothUnequally
                _obj.ComponentPropertySet(i) = RM.GetString("System_2Over1")
        End Select
    End Sub

    ''' <summary>
    ''' Sets only the value of row i, never its label. The SI value is converted to the display unit
    ''' of tuType and rounded to two decimals, defaulting to dimensionless.
    ''' </summary>
    Private Shared Sub setDoubleValue(ByVal value As Double, ByRef _obj As objTPDComponentData, ByVal i As Integer, Optional ByRef tuType As TasConv.UnitType = TasConv.UnitType.typeDimensionless)
        Dim tuTypeTemp As TasConv.TasUnit
        tuTypeTemp = New TasConv.TasUnitClass
        tuTypeTemp.Init(value, tuType)
        _obj.ComponentPropertySet(i) = String.Format("{0} {1}", Math.Round(tuTypeTemp.GetDisplayVal(), 2).ToString(), tuTypeTemp.GetUnitString)
    End Sub

    ''' <summary>
    ''' A temperature difference of exactly 0 reads "None" instead of a zero range.
    ''' </summary>
    Private Shared Sub getDesignFlowDeltaT(ByVal value As Double, ByRef _obj As objTPDComponentData, ByVal i As Integer)
        If value = 0 Then
            _obj.ComponentPropertySet(i) = RM.GetString("System_None")
        Else
            setDoubleValue(value, _obj, i, TasConv.UnitType.typeTemperatureRange)
        End If
    End Sub

    'Method to get the front end properties for Fuel Source component
    Private Shared Sub getFuelSource(ByVal genericComponent As Object, ByRef _obj As objTPDComponentData, ByVal i As Integer, ByVal fuelSourceNumber As Integer)
        ' GetFuelSource is called twice, once for the null check and once for the name. A missing
        ' source shows "None".
        If genericComponent.GetFuelSource(fuelSourceNumber) IsNot Nothing Then
            _obj.ComponentPropertySet(i) = genericComponent.GetFuelSource(fuelSourceNumber).name
        Else
            _obj.ComponentPropertySet(i) = RM.GetString("System_None")
        End If
    End Sub

    ''' <summary>
    ''' Writes the value of row i. If pressureValue is non-zero, the caller's label stays and the
    ''' value is shown as a pressure.
    ''' </summary>
    Private Shared Sub getDesignPressureDrop(ByVal pressureValue As Double, _
                                        ByRef _obj As objTPDComponentData, _
                                        ByVal i As Integer, _
                                        Optional ByVal additionalString As String = "", _
                                        Optional ByVal capacityValue As Double = 0)

        ' With zero pressure the row is relabelled as Capacity plus additionalString and shows
        ' capacityValue as a small volume. With the default empty additionalString, the label ends
        ' in a space.
        If pressureValue = 0 Then ' Makes no sense to have zero pressure, so we use capacity
            _obj(i) = RM.GetString("System_Capacity") & " " & additionalString
            setDoubleValue(capacityValue, _obj, i, TasConv.UnitType.typeVolumeSmall)
        Else
            setDoubleValue(pressureValue, _obj, i, TasConv.UnitType.typePressure)
        End If
    End Sub

    ''' <summary>
    ''' Fills rows i and i + 1 with heating then cooling power per port but does not move the index;
    ''' each caller adds 2 afterwards.
    ''' </summary>
    Private Shared Sub getHPConsumptionPerPort(ByVal heatpump As Object, ByRef _obj As objTPDComponentData, ByVal i As Integer)
        _obj(i) = RM.GetString("System_ConsumptionPerPortHeating")
        setDoubleValue(heatpump.PowHeatPort, _obj, i, TasConv.UnitType.typeThermalPower)
        _obj(i + 1) = RM.GetString("System_ConsumptionPerPortCooling")
        setDoubleValue(heatpump.PowCoolPort, _obj, i + 1, TasConv.UnitType.typeThermalPower)
    End Sub

    ''' <summary>
    ''' Writes the heat pump type row and any type-specific rows, advancing the caller's index past
    ''' them. Single and multi split take 1 row, VRF takes 5 and either BC-box variant takes 3. An
    ''' unrecognised type sets only the label and leaves i where it was, so the next row reuses that
    ''' index.
    ''' </summary>
    Private Shared Sub getRefrigeHeatPumpType(ByVal genericComponent As Object, ByRef _obj As objTPDComponentData, ByRef i As Integer)
        _obj(i) = RM.GetString("System_Type")
        Select Case genericComponent.Type
            Case TPD.tpdHeatPumpType.tpdHeatPumpSingleSplit
                _obj.ComponentPropertySet(i) = RM.GetString("System_SingleSplit")
                i += 1
            Case TPD.tpdHeatPumpType.tpdHeatPumpMultiSplit
                _obj.ComponentPropertySet(i) = RM.GetString("System_MultiSplit")
                i += 1
            Case TPD.tpdHeatPumpType.tpdHeatPumpVRF
                _obj.ComponentPropertySet(i) = RM.GetString("System_VRF")
                i += 1
                ' Only plain VRF also reports the heating and cooling demand factors before the
                ' per-port consumption.
                _obj(i) = RM.GetString("System_ExchangeDemandFactorHeat")
                setDoubleValue(genericComponent.ADFHeatMode, _obj, i, TasConv.UnitType.typeDimensionless)
                i += 1
                _obj(i) = RM.GetString("System_ExchangeDemandFactorCool")
                setDoubleValue(genericComponent.ADFCoolMode, _obj, i, TasConv.UnitType.typeDimensionless)
                i += 1
                getHPConsumptionPerPort(genericComponent, _obj, i)
                i += 2
            Case TPD.tpdHeatPumpType.tpdHeatPumpVRFBC
                _obj.ComponentPropertySet(i) = RM.GetString("System_VRFWithBCBox")
                i += 1
                getHPConsumptionPerPort(genericComponent, _obj, i)
                i += 2
            Case TPD.tpdHeatPumpType.tpdHeatPumpHVRFBC
                _obj.ComponentPropertySet(i) = RM.GetString("System_HVRFWithBCBox")
                i += 1
                getHPConsumptionPerPort(genericComponent, _obj, i)
                i += 2
        End Select
    End Sub

End Class
