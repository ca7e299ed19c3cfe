' Turns one water-side plant component into the report's property rows and results column
' headings. A single shared method tests the component against a fixed list of plant types and
' takes the first matching branch. That branch sets the name, localized type label, GUID and
' results summary flag, then writes rows. Each row is built from a running index: a
' resource-string label goes in through the default indexer, then a helper from elsewhere in
' SystemsComponentMethods or ComponentPropertySet fills the value at that index, then the index
' advances. Results headings use a second counter, and each heading is paired with one getResults
' call.
Imports CYDAFEN.ReportGenerator.reportGlobals

Partial Class SystemsComponentMethods

    ''' <summary>
    ''' Fills _obj from one plant component. Both counters start at zero on every call, so rows
    ''' already held in _obj at those indices are overwritten rather than appended to. A component
    ''' whose type matches none of the branches leaves _obj untouched, because the If chain has no
    ''' Else. Neither argument is reassigned anywhere, so passing them ByRef changes nothing for the
    ''' caller's variables.
    ''' </summary>
    Public Shared Sub SetWaterSideComponentPropertiesData(ByRef _component As TPD.PlantComponent, ByRef _obj As objTPDComponentData)
        ' Running row index shared by every branch. Each row keeps i on the next free row: the
        ' label is written at i, the value is filled at the same i, then i advances. Some helpers
        ' receive i with no increment after the call. In those cases the following rows start
        ' wherever i stands when the helper returns.
        Dim i As Integer = 0

        ' the resultsHeader property is used in the report to populate the headings of the results values
        ' below the component details on the report
        Dim resultsHeader As Integer = 0
        ' All type tests run up front, but only the first true flag in the ElseIf chain below
        ' selects a branch. Order therefore decides the outcome for an object that passes more
        ' than one TypeOf test. An unlisted type sets no fields, writes no rows and adds no
        ' results headings.
        Dim isTypeHeX As Boolean = TypeOf _component Is TPD.HeatExchanger
        Dim isTypePump As Boolean = TypeOf _component Is TPD.Pump
        Dim isTypeTank As Boolean = TypeOf _component Is TPD.Tank
        Dim isTypeValve As Boolean = TypeOf _component Is TPD.Valve
        Dim isTypePipeLoss As Boolean = TypeOf _component Is TPD.PipeLossComponent
        Dim isTypeChillers As Boolean = TypeOf _component Is TPD.Chiller
        Dim isTypeWaterSourceChillers As Boolean = TypeOf _component Is TPD.WaterSourceChiller
        Dim isTypeAbsChillers As Boolean = TypeOf _component Is TPD.AbsorptionChiller
        Dim isTypeIceChillers As Boolean = TypeOf _component Is TPD.IceStorageChiller
        Dim isTypeAirSourcedHP As Boolean = TypeOf _component Is TPD.AirSourceHeatPump
        Dim isTypeWaterSourcesdHP As Boolean = TypeOf _component Is TPD.HeatPump
        Dim isTypeWaterSourceHP2 As Boolean = TypeOf _component Is TPD.WaterToWaterHeatPump
        Dim isTypeCoolingTowers As Boolean = TypeOf _component Is TPD.CoolingTower
        Dim isTypeHGHE As Boolean = TypeOf _component Is TPD.HorizontalGHE
        Dim isTypeSurfaceWaterExchangers As Boolean = TypeOf _component Is TPD.SurfaceWaterExchanger
        Dim isTypeSlinkyCoils As Boolean = TypeOf _component Is TPD.SlinkyCoil
        Dim isTypeBoreholes As Boolean = TypeOf _component Is TPD.GroundSource
        Dim isTypeDryCoolers As Boolean = TypeOf _component Is TPD.DryCooler
        Dim isTypeBoilerPlant As Boolean = TypeOf _component Is TPD.BoilerPlant
        Dim isTypeChps As Boolean = TypeOf _component Is TPD.CHP
        Dim isTypeSolarPanels As Boolean = TypeOf _component Is TPD.SolarPanel
        Dim isTypePVPanels As Boolean = TypeOf _component Is TPD.PVPanel
        Dim isTypeWindTurbines As Boolean = TypeOf _component Is TPD.WindTurbine
        Dim isTypeHeatingGroup As Boolean = TypeOf _component Is TPD.HeatingGroup
        Dim isTypeCoolingGroup As Boolean = TypeOf _component Is TPD.CoolingGroup
        Dim isTypeDHWGroup As Boolean = TypeOf _component Is TPD.DHWGroup
        Dim isTypeRefrigerantGroup As Boolean = TypeOf _component Is TPD.RefrigerantGroup
        Dim isTypeFuelGroup As Boolean = TypeOf _component Is TPD.FuelGroup
        Dim isTypeElectricalGroup As Boolean = TypeOf _component Is TPD.ElectricalGroup

        ' Heat exchangers carry no results columns, so ResultsSummary is False and resultsHeader
        ' is never used in this branch. Take the efficiency calculation with a bypass that is not
        ' None: rows fill as 0 first pressure drop, 1 second pressure drop, 2 calc method, 3
        ' efficiency value, 4 bypass, 5 setpoint.
        If isTypeHeX Then
            ' The TypeOf test for this branch has already passed, so the TryCast returns the same
            ' object typed as HeatExchanger. Every branch below follows the same pattern.
            Dim HeX As TPD.HeatExchanger = TryCast(_component, TPD.HeatExchanger)

            _obj.Name = HeX.GetFullName 'TPD.Plantcomponent
            _obj.ComponentType = RM.GetString("System_HeatExchanger") 'TPD.PlantComponent
            _obj.ComponentGUID = HeX.GUID 'TPD.plantcomponent
            _obj.ResultsSummary = False

            ' The bracket text passed to getDesignPressureDrop tags which side a pressure drop
            ' belongs to, left here and right for the second. Components with a single pressure
            ' drop pass Nothing in that position instead.
            _obj(i) = RM.GetString("System_DesignPressureDrop1") 'Heat exchanger

            getDesignPressureDrop(HeX.DesignPressureDrop1, _obj, i, RM.GetString("System_LeftBracket"), HeX.Capacity1)
            i = i + 1

            _obj(i) = RM.GetString("System_DesignPressureDrop2") 'Heat exchanger

            getDesignPressureDrop(HeX.DesignPressureDrop2, _obj, i, RM.GetString("System_RightBracket"), HeX.Capacity2)
            i = i + 1

            ' In the efficiency case the calc method takes two rows: the method name at i and the
            ' efficiency value at i + 1, hence the jump by 2. In the NTU case
            ' GetExchangerNTUProperties writes its own rows and no increment follows, so the
            ' bypass row lands wherever i stands on return. Any other method value leaves only the
            ' label here, and the bypass label is then written at this same index.
            _obj(i) = RM.GetString("System_CalcMethod")

            ' The same two-way choice between efficiency and NTU appears again for water source
            ' chiller free cooling and for dry coolers, each with its own efficiency property.
            If HeX.ExchCalcType = TPD.tpdExchangerCalcMethod.tpdExchangerCalcEfficiency Then
                _obj.ComponentPropertySet(i) = RM.GetString("System_Efficiency")
                _obj(i + 1) = RM.GetString("System_Efficiency")
                modifierCheck(HeX.Efficiency, _obj, i + 1, TasConv.UnitType.typeDimensionless)
                i = i + 2
            ElseIf HeX.ExchCalcType = TPD.tpdExchangerCalcMethod.tpdExchangerCalcNTU Then
                GetExchangerNTUProperties(HeX, _obj, i)
            End If

            _obj(i) = RM.GetString("System_Bypass")

            getBypassPosition(HeX.BypassPosition, _obj, i)
            i = i + 1

            ' Setpoint rows are added only when a bypass position is set.
            If HeX.BypassPosition <> TPD.tpdExchangerPosition.tpdExchangerPositionNone Then
                _obj(i) = RM.GetString("System_Setpoint")

                ' If control variable 1 has an attached arc, the setpoint row shows the controller
                ' text and the method returns at once. The setpoint position and second setpoint
                ' rows are then not written. With no arc, the fixed setpoint is passed to
                ' modifierCheck as a temperature.
                If HeX.GetControlArcCount(1) > 0 Then
                    _obj.ComponentPropertySet(i) = RM.GetString("System_ControllerTemp")
                    i = i + 1
                    Return
                Else
                    modifierCheck(HeX.Setpoint, _obj, i, TasConv.UnitType.typeTemperature)
                End If
                i = i + 1

                _obj(i) = RM.GetString("System_SetpointPosition")
                getBypassPosition(HeX.setpointposition, _obj, i)
                i = i + 1

                ' A second setpoint row is added only for the two both-ways bypass positions. The
                ' Return after it ends the method, and nothing further in this branch would have
                ' run anyway.
                If HeX.setpointposition = TPD.tpdExchangerPosition.tpdExchangerPositionBothWaysPrim Or HeX.setpointposition = TPD.tpdExchangerPosition.tpdExchangerPositionBothWaysSec Then
                    _obj(i) = RM.GetString("System_Setpoint2")
                    modifierCheck(HeX.Setpoint2, _obj, i, TasConv.UnitType.typeTemperature)
                    i = i + 1
                    Return
                End If
            End If

        ElseIf isTypePump Then
            ' Pump rows: 0 schedule, 1 electrical source, 2 flow rate, 3 overall efficiency, 4
            ' part load, 5 peak pressure, 6 control method. ResultsSummary is True because the
            ' pump adds one results column.
            Dim pump As TPD.Pump = TryCast(_component, TPD.Pump)

            _obj.Name = pump.GetFullName
            _obj.ComponentType = RM.GetString("System_Pump")
            _obj.ComponentGUID = pump.GUID
            _obj.ResultsSummary = True
            ' No label is written before getAssignedSchedule, so whatever the schedule row holds
            ' comes from that helper alone. The same is true wherever this call starts a branch.
            getAssignedSchedule(pump, _obj, i)
            i = i + 1

            _obj(i) = RM.GetString("System_ElectricalSource")

            getFuelSource(pump, _obj, i, 1)
            i = i + 1
            ' As with the schedule row, no label precedes getPlantRoomFlowRate, so the helper
            ' alone fills this row.
            getPlantRoomFlowRate(pump, _obj, i)
            i = i + 1

            _obj(i) = RM.GetString("System_OverallEfficiency")

            modifierCheck(pump.OverallEfficiency, _obj, i, TasConv.UnitType.typeDimensionless)
            i = i + 1

            ' Part load is always reported with the using-modifier text. No pump property is read
            ' for it.
            _obj(i) = RM.GetString("System_Partload")
            _obj.ComponentPropertySet(i) = RM.GetString("System_UsingModifier")
            i = i + 1

            _obj(i) = RM.GetString("System_PeakPressure")

            ' Peak pressure does not go through the shared helpers. A TasUnit converts the raw
            ' value to display units, and the text is the rounded value, a space, then the unit
            ' string. For example, a display value of 12.3456 becomes "12.35" followed by the unit
            ' string.
            Dim pressure As New TasConv.TasUnit
            pressure.Init(pump.Pressure, TasConv.UnitType.typePressure)
            ' Math.Round with a digit count uses round-half-to-even, so a display value of exactly
            ' 0.125 shows as 0.12. ToString follows the current culture's decimal separator.
            _obj.ComponentPropertySet(i) = String.Format("{0} {1}", Math.Round(pressure.GetDisplayVal, 2).ToString, pressure.GetUnitString)
            i = i + 1

            ' If any temperature control arc exists, the row shows the controller text whatever
            ' ControlType holds. Only with no arc does ControlType choose between the controller
            ' text and fixed speed.
            _obj(i) = RM.GetString("System_ControlMethod")

            If pump.GetControlArcCount(TPD.tpdControlVariable.tpdControlVariableTemperature) > 0 Then
                _obj.ComponentPropertySet(i) = RM.GetString("System_ControllerTemp")
            Else
                If pump.ControlType = TPD.tpdFanControlType.tpdFanControlTemperature Then
                    _obj.ComponentPropertySet(i) = RM.GetString("System_ControllerTemp")
                Else
                    _obj.ComponentPropertySet(i) = RM.GetString("System_FixedSpeed")
                End If
            End If
            i = i + 1

            ' Each results column is a pair. The heading is set at resultsHeader, then getResults
            ' gets the same index with a numeric result selector, a True flag and a unit type, and
            ' only then does the counter advance. That keeps heading n aligned with column n. The
            ' pump's single column uses selector 4.
            _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_Load") '4th parameter boolean showElectrical

            getResults(pump, _obj, 4, True, TasConv.UnitType.typeThermalPower, resultsHeader)
            resultsHeader = resultsHeader + 1

        ElseIf isTypeTank Then

            ' The tank's rows shift with two choices. With the loss-rate flag clear and setpoint
            ' method On, rows run 0 conductivity, 1 thickness, 2 to 4 pressure drops, 5 volume, 6
            ' height, 7 method, 8 setpoint, 9 and 10 exchanger efficiencies, 11 ambient
            ' temperature. With the flag set and method Off, everything from the pressure drops
            ' moves up and ambient temperature lands at 9.
            Dim tank As TPD.Tank = TryCast(_component, TPD.Tank)

            _obj.Name = tank.GetFullName
            _obj.ComponentType = RM.GetString("System_Tank")
            _obj.ComponentGUID = tank.GUID
            _obj.ResultsSummary = True

            ' The bitwise And isolates the one flag bit, and any non-zero result means the bit is
            ' set. If set, one defined heat-loss row replaces the two insulation rows.
            If (tank.Flags And TPD.tpdTankFlags.tpdTankFlagLossRateDefined) <> 0 Then
                _obj(i) = RM.GetString("System_DefinedHeatLossRate")
                setDoubleValue(tank.DefinedHeatLoss, _obj, i, TasConv.UnitType.typeThermalPower)
                i = i + 1
            Else
                _obj(i) = RM.GetString("System_InsulationConductivity")
                setDoubleValue(tank.InsConductivity, _obj, i, TasConv.UnitType.typeConductivity)
                i = i + 1

                _obj(i) = RM.GetString("System_InsulationThickness")
                setDoubleValue(tank.InsThickness, _obj, i, TasConv.UnitType.typeDistance)
                i = i + 1
            End If

            ' Three pressure drop rows follow, each with its own bracket text and paired with
            ' Capacity1, Capacity2 and Capacity3 in turn.
            _obj(i) = RM.GetString("System_DesignPressureDropTank")
            getDesignPressureDrop(tank.DesignPressureDrop1, _obj, i, RM.GetString("System_TankBracket"), tank.Capacity1)
            i = i + 1

            _obj(i) = RM.GetString("System_DesignPressureDrop2")

            getDesignPressureDrop(tank.DesignPressureDrop2, _obj, i, RM.GetString("System_BottomBracket"), tank.Capacity2)
            i = i + 1

            _obj(i) = RM.GetString("System_DesignPressureDrop3")

            getDesignPressureDrop(tank.DesignPressureDrop3, _obj, i, RM.GetString("System_TopBracket"), tank.Capacity3)
            i = i + 1

            _obj(i) = RM.GetString("System_Volume")
            setDoubleValue(tank.Volume, _obj, i, TasConv.UnitType.typeVolume)
            i = i + 1

            _obj(i) = RM.GetString("System_HeightTopToBottom")

            setDoubleValue(tank.Height, _obj, i, TasConv.UnitType.typeDistance)
            i = i + 1

            _obj(i) = RM.GetString("System_SetpointMethod")

            ' Only the On method adds the setpoint value row. Any other method value shows Off,
            ' and the later rows move up by one.
            If tank.SetpointMethod = TPD.tpdSetpointMethod.tpdSetpointOn Then

                _obj.ComponentPropertySet(i) = RM.GetString("System_On")
                i = i + 1

                _obj(i) = RM.GetString("System_Setpoint")

                modifierCheck(tank.Setpoint, _obj, i, TasConv.UnitType.typeTemperature)
                i = i + 1

            Else
                _obj.ComponentPropertySet(i) = RM.GetString("System_Off")
                i = i + 1
            End If

            _obj(i) = RM.GetString("System_HE2")
            setDoubleValue(tank.HeatExEff1, _obj, i, TasConv.UnitType.typeDimensionless)
            i = i + 1

            _obj(i) = RM.GetString("System_HE3")
            setDoubleValue(tank.HeatExEff2, _obj, i, TasConv.UnitType.typeDimensionless)
            i = i + 1

            _obj(i) = RM.GetString("System_AmbTempOutsideTank")
            modifierCheck(tank.AmbTemp, _obj, i, TasConv.UnitType.typeTemperature)
            i = i + 1

            ' The tank's only results column is storage losses, using selector 5 rather than the 4
            ' that most single-column types use.
            _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_StorageLosses") '4th parameter boolean showElectrical

            getResults(tank, _obj, 5, True, TasConv.UnitType.typeThermalPower, resultsHeader)
            resultsHeader = resultsHeader + 1

        ElseIf isTypeValve Then
            ' Valves have no results columns, so ResultsSummary is False. After the schedule row,
            ' capacity and design pressure drop decide which rows follow.
            Dim v As TPD.Valve = TryCast(_component, TPD.Valve)

            _obj.Name = v.GetFullName
            _obj.ComponentType = RM.GetString("System_Valve")
            _obj.ComponentGUID = v.GUID
            _obj.ResultsSummary = False
            getAssignedSchedule(v, _obj, i)
            i = i + 1

            ' And here does not short-circuit, but both operands are simple comparisons. Capacity
            ' 0.5 with drop 0 gives a capacity row only. Capacity 0 with drop 0 gives the sized
            ' text plus a flow rate row. Any non-zero drop, for example capacity 0.5 with drop 20,
            ' falls to the last branch: pressure drop plus flow rate, with capacity not shown.
            If (v.Capacity <> 0 And v.DesignPressureDrop = 0) Then
                _obj(i) = RM.GetString("System_Capacity")

                setDoubleValue(v.Capacity, _obj, i, TasConv.UnitType.typeFlowCapacity)
                i = i + 1
            ElseIf (v.Capacity = 0 And v.DesignPressureDrop = 0) Then
                _obj(i) = RM.GetString("System_Capacity")

                ' The sized text is the resource string with every hyphen removed. The cooling
                ' tower and dry cooler build the same stripped form, and the cooling tower
                ' compares against it.
                _obj.ComponentPropertySet(i) = RM.GetString("System_Sized").Replace("-", "")
                i = i + 1

                getPlantRoomFlowRate(v, _obj, i)
                i = i + 1
            Else
                _obj(i) = RM.GetString("System_DesignPressureDrop")

                setDoubleValue(v.DesignPressureDrop, _obj, i, TasConv.UnitType.typePressure)
                i = i + 1

                getPlantRoomFlowRate(v, _obj, i)
                i = i + 1
            End If

            ' The design flow capacity signal row is added only when a temperature control arc
            ' drives the valve, so a valve with no arc ends on its flow or capacity row.
            If v.GetControlArcCount(TPD.tpdControlVariable.tpdControlVariableTemperature) > 0 Then

                _obj(i) = RM.GetString("System_DesignFlowCapacitySignal")

                setDoubleValue(v.DesignCapacitySignal, _obj, i, TasConv.UnitType.typeDimensionless)
                i = i + 1
            End If
        ElseIf isTypePipeLoss Then
            ' Pipe loss components have no results columns. Rows 0 to 6 are fixed: pressure drop,
            ' length, both diameters, pipe conductivity, insulation thickness and insulation
            ' conductivity. The heat exchange type goes at row 7, and the IsUnderground flag
            ' decides what follows.
            Dim p As TPD.PipeLossComponent = TryCast(_component, TPD.PipeLossComponent)

            _obj.Name = p.GetFullName
            _obj.ComponentType = RM.GetString("System_PipeLossComponent")
            _obj.ComponentGUID = p.GUID
            _obj.ResultsSummary = False

            _obj(i) = RM.GetString("System_DesignPressureDrop")
            getDesignPressureDrop(p.DesignPressureDrop, _obj, i, Nothing, p.Capacity)
            i = i + 1

            _obj(i) = RM.GetString("System_Length")
            setDoubleValue(p.length, _obj, i, TasConv.UnitType.typeDistance)
            i = i + 1

            _obj(i) = RM.GetString("System_PipeInsideDiameter")
            setDoubleValue(p.PipeDiamIn, _obj, i, TasConv.UnitType.typeDistance)
            i = i + 1

            _obj(i) = RM.GetString("System_PipeOutsideDiameter")
            setDoubleValue(p.PipeDiamOut, _obj, i, TasConv.UnitType.typeDistance)
            i = i + 1

            _obj(i) = RM.GetString("System_PipeConductivity")
            setDoubleValue(p.PipeConductivity, _obj, i, TasConv.UnitType.typeConductivity)
            i = i + 1

            _obj(i) = RM.GetString("System_InsulThick")
            setDoubleValue(p.InsThickness, _obj, i, TasConv.UnitType.typeDistance)
            i = i + 1

            _obj(i) = RM.GetString("System_InsulConductivity")

            setDoubleValue(p.InsConductivity, _obj, i, TasConv.UnitType.typeConductivity)
            i = i + 1

            _obj(i) = RM.GetString("System_HeatExchangerType")
            ' Underground pipes add ground conductivity, heat capacity, density and undisturbed
            ' temperature at rows 8 to 11. Above-ground pipes add a single ambient temperature row
            ' at 8 and return.
            If p.IsUnderground Then
                _obj.ComponentPropertySet(i) = RM.GetString("System_WithGround")
                i = i + 1

                _obj(i) = RM.GetString("System_GroundConductivity")
                setDoubleValue(p.GrConductivity, _obj, i, TasConv.UnitType.typeConductivity)
                i = i + 1

                _obj(i) = RM.GetString("System_GroundHeatCapacity")
                setDoubleValue(p.GrHeatCapacity, _obj, i, TasConv.UnitType.typeDimensionless)
                i = i + 1

                _obj(i) = RM.GetString("System_GroundDensity")
                setDoubleValue(p.GrDensity, _obj, i, TasConv.UnitType.typeDensity)
                i = i + 1

                _obj(i) = RM.GetString("System_UndisturbedGroundTemperature")
                ' A ground temperature of exactly -1000 shows the as-ground-water-temperature text
                ' instead of a number, and the method returns. Any other value, however close, is
                ' written as a temperature.
                If p.GrTemp = -1000 Then
                    _obj.ComponentPropertySet(i) = RM.GetString("System_AsGroundWaterTemp")
                    i = i + 1
                    Return
                Else
                    setDoubleValue(p.GrTemp, _obj, i, TasConv.UnitType.typeTemperature)
                End If

            Else
                _obj.ComponentPropertySet(i) = RM.GetString("System_WithAir")
                i = i + 1

                _obj(i) = RM.GetString("System_AmbientTemp")
                modifierCheck(p.AmbTemp, _obj, i, TasConv.UnitType.typeTemperature)
                i = i + 1
                Return
            End If

        ElseIf isTypeChillers Then
            ' Air source chillers, direct absorption or not, share one row layout: 0 schedule, 1
            ' fuel, 2 fan fuel, 3 pressure drop, 4 delta T, 5 setpoint, 6 efficiency, 7 duty, 8
            ' extra fan load. IsDirectAbsChiller changes only the type label and the headings of
            ' the second and third results columns.
            Dim c As TPD.Chiller = TryCast(_component, TPD.Chiller)

            _obj.Name = c.GetFullName
            _obj.ComponentGUID = c.GUID
            _obj.ResultsSummary = True

            If c.IsDirectAbsChiller = 0 Then
                _obj.ComponentType = RM.GetString("System_AirSourceChiller") 'TPD.PlantComponent
            Else
                _obj.ComponentType = RM.GetString("System_AirSourceDirectAbsorptionChiller") 'TPD.PlantComponent
            End If

            getAssignedSchedule(c, _obj, i)
            i = i + 1

            ' The last argument to getFuelSource selects the fuel slot. Here slot 1 feeds the main
            ' fuel row and slot 2 the fan fuel row.
            _obj(i) = RM.GetString("System_FuelSource")

            getFuelSource(c, _obj, i, 1)
            i = i + 1

            _obj(i) = RM.GetString("System_FanFuelSource")

            getFuelSource(c, _obj, i, 2)
            i = i + 1

            _obj(i) = RM.GetString("System_DesignPressureDrop")

            ' This chiller has a single pressure drop, so Nothing is passed instead of a bracket
            ' text.
            getDesignPressureDrop(c.DesignPressureDrop, _obj, i, Nothing, c.Capacity)
            i = i + 1

            _obj(i) = RM.GetString("System_DesignFlowDeltaT")

            getDesignFlowDeltaT(c.DesignDeltaT, _obj, i)
            i = i + 1

            _obj(i) = RM.GetString("System_Setpoint") 'Setpoint

            ' The setpoint value is delegated to checkForSetpointAndController with control
            ' variable 1, instead of the inline arc check used by the heat exchanger and pump. The
            ' caller still advances i afterwards.
            checkForSetpointAndController(c, _obj, i, 1, TasConv.UnitType.typeTemperature)


            i = i + 1

            _obj(i) = RM.GetString("System_Efficiency")
            modifierCheck(c.Efficiency, _obj, i, TasConv.UnitType.typeDimensionless)
            i = i + 1

            _obj(i) = RM.GetString("System_Duty")
            ' Duty goes through reportSizedVariablesWithModifiers. The same helper is used for the
            ' other sizable quantities in this file, such as ice capacity, heat transfer surface
            ' area and inverter size.
            reportSizedVariablesWithModifiers(c.Duty, _obj, i, TasConv.UnitType.typeThermalPower)
            i = i + 1

            _obj(i) = RM.GetString("System_ExtraFanLoad")
            modifierCheck(c.CondenserFanLoad, _obj, i, TasConv.UnitType.typePercentage)
            i = i + 1

            _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_Demand") '4th parameter boolean showElectrical
            getResults(c, _obj, 4, True, TasConv.UnitType.typeThermalPower, resultsHeader)
            resultsHeader = resultsHeader + 1

            ' Direct absorption chillers head the second column as total consumption and the third
            ' as primary consumption. Other chillers use consumption and compressor. Selectors 5
            ' and 6 stay the same either way, and four columns use selectors 4 to 7 in all.
            If c.IsDirectAbsChiller = 0 Then
                _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_Consumption")  '4th parameter boolean showElectrical
            Else
                _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_TotalConsumption") '4th parameter boolean showElectrical
            End If
            getResults(c, _obj, 5, True, TasConv.UnitType.typeThermalPower, resultsHeader)
            resultsHeader = resultsHeader + 1

            If c.IsDirectAbsChiller = 0 Then
                _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_Compressor") '4th parameter boolean showElectrical
            Else
                _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_PrimaryConsumption") '4th parameter boolean showElectrical
            End If

            getResults(c, _obj, 6, True, TasConv.UnitType.typeThermalPower, resultsHeader)

            resultsHeader = resultsHeader + 1

            _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_FanLoad") '4th parameter boolean showElectrical
            getResults(c, _obj, 7, True, TasConv.UnitType.typeThermalPower, resultsHeader)
            resultsHeader = resultsHeader + 1

        ElseIf isTypeWaterSourceChillers Then
            ' Water source chillers have two sides, so pressure drop and design delta T come in
            ' pairs, tagged left and right. Without direct absorption and with free cooling None,
            ' rows run 0 to 10 through motor efficiency, 11 free cooling, 12 ancillary load.
            Dim WSc As TPD.WaterSourceChiller = TryCast(_component, TPD.WaterSourceChiller)

            _obj.Name = WSc.GetFullName
            _obj.ComponentGUID = WSc.GUID
            _obj.ResultsSummary = True

            If WSc.IsDirectAbsChiller = 0 Then
                _obj.ComponentType = RM.GetString("System_WaterSourceChiller") 'TPD.PlantComponent
            Else
                _obj.ComponentType = RM.GetString("System_WaterSourceDirectAbsorptionChiller") 'TPD.PlantComponent
            End If

            getAssignedSchedule(WSc, _obj, i)
            i = i + 1

            ' Slot 2 here is the ancillary fuel, where the air source chiller uses slot 2 for fan
            ' fuel.
            _obj(i) = RM.GetString("System_FuelSource")
            getFuelSource(WSc, _obj, i, 1)
            i = i + 1

            _obj(i) = RM.GetString("System_AncillaryFuelSource")
            getFuelSource(WSc, _obj, i, 2)
            i = i + 1

            _obj(i) = RM.GetString("System_DesignPressureDrop1")
            getDesignPressureDrop(WSc.DesignPressureDrop1, _obj, i, RM.GetString("System_LeftBracket"), WSc.Capacity1)
            i = i + 1

            _obj(i) = RM.GetString("System_DesignPressureDrop2")

            getDesignPressureDrop(WSc.DesignPressureDrop2, _obj, i, RM.GetString("System_RightBracket"), WSc.Capacity2)
            i = i + 1

            _obj(i) = RM.GetString("System_DesignFlowDeltaT1")
            getDesignFlowDeltaT(WSc.DesignDeltaT1, _obj, i)
            i = i + 1

            _obj(i) = RM.GetString("System_DesignFlowDeltaT2")
            getDesignFlowDeltaT(WSc.DesignDeltaT2, _obj, i)
            i = i + 1

            _obj(i) = RM.GetString("System_Setpoint") 'Setpoint
            checkForSetpointAndController(WSc, _obj, i, 1, TasConv.UnitType.typeTemperature)

            i = i + 1

            _obj(i) = RM.GetString("System_Efficiency")

            modifierCheck(WSc.Efficiency, _obj, i, TasConv.UnitType.typeDimensionless)
            i = i + 1

            _obj(i) = RM.GetString("System_Duty")

            reportSizedVariablesWithModifiers(WSc.Duty, _obj, i, TasConv.UnitType.typeThermalPower)
            i = i + 1

            ' Direct absorption units skip this row, so every row after it moves up by one for
            ' them.
            If WSc.IsDirectAbsChiller = 0 Then 'if it is not an absorption chiller

                _obj(i) = RM.GetString("System_MotorEfficiency")

                modifierCheck(WSc.MotorEfficiency, _obj, i, TasConv.UnitType.typePercentage)
                i = i + 1
            End If

            ' The free cooling row always advances i. A FreeCoolingType outside the three listed
            ' values leaves only the label on it. Any type other than None then adds the exchanger
            ' calc method rows.
            _obj(i) = RM.GetString("System_FreeCooling")

            If WSc.FreeCoolingType = TPD.tpdFreeCoolingType.tpdFreeCoolingNone Then
                _obj.ComponentPropertySet(i) = RM.GetString("System_None")
            ElseIf WSc.FreeCoolingType = TPD.tpdFreeCoolingType.tpdFreeCoolingOnOff Then
                _obj.ComponentPropertySet(i) = RM.GetString("System_OnOff")
            ElseIf WSc.FreeCoolingType = TPD.tpdFreeCoolingType.tpdFreeCoolingVariable Then
                _obj.ComponentPropertySet(i) = RM.GetString("System_Variable")
            End If

            i = i + 1

            If WSc.FreeCoolingType <> TPD.tpdFreeCoolingType.tpdFreeCoolingNone Then
                _obj(i) = RM.GetString("System_CalcMethod")

                ' The efficiency method puts the method name at i and the exchanger efficiency at
                ' i + 1, then skips both. NTU hands the rows to GetExchangerNTUProperties with no
                ' increment afterwards.
                If WSc.ExchCalcType = TPD.tpdExchangerCalcMethod.tpdExchangerCalcEfficiency Then
                    _obj.ComponentPropertySet(i) = RM.GetString("System_Efficiency")
                    _obj(i + 1) = RM.GetString("System_ExchangerEfficiency")
                    modifierCheck(WSc.ExchangerEfficiency, _obj, i + 1, TasConv.UnitType.typeDimensionless)
                    i = i + 2
                ElseIf WSc.ExchCalcType = TPD.tpdExchangerCalcMethod.tpdExchangerCalcNTU Then
                    GetExchangerNTUProperties(WSc, _obj, i)
                End If
            End If

            _obj(i) = RM.GetString("System_AncillaryLoad")
            modifierCheck(WSc.AncillaryLoad, _obj, i, TasConv.UnitType.typePercentage)
            i = i + 1

            ' Four columns use selectors 4 to 7. Here the last is headed ancillary load rather
            ' than the air source chiller's fan load.
            _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_Demand") '4th parameter boolean showElectrical
            getResults(WSc, _obj, 4, True, TasConv.UnitType.typeThermalPower, resultsHeader)
            resultsHeader = resultsHeader + 1

            If WSc.IsDirectAbsChiller = 0 Then
                _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_Consumption") '4th parameter boolean showElectrical
            Else
                _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_TotalConsumption") '4th parameter boolean showElectrical
            End If
            getResults(WSc, _obj, 5, True, TasConv.UnitType.typeThermalPower, resultsHeader)
            resultsHeader = resultsHeader + 1

            If WSc.IsDirectAbsChiller = 0 Then
                _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_Compressor") '4th parameter boolean showElectrical
            Else
                _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_PrimaryConsumption") '4th parameter boolean showElectrical
            End If

            getResults(WSc, _obj, 6, True, TasConv.UnitType.typeThermalPower, resultsHeader)
            resultsHeader = resultsHeader + 1

            _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_AncillaryLoad") '4th parameter boolean showElectrical
            getResults(WSc, _obj, 7, True, TasConv.UnitType.typeThermalPower, resultsHeader)
            resultsHeader = resultsHeader + 1

        ElseIf isTypeAbsChillers Then

            ' Absorption chillers write no schedule or main fuel rows, so rows start at 0 with the
            ' first pressure drop, tagged top, then the second, tagged right. Three results
            ' columns use selectors 4 to 6.
            Dim abs As TPD.AbsorptionChiller = TryCast(_component, TPD.AbsorptionChiller)

            _obj.Name = abs.GetFullName
            _obj.ComponentGUID = abs.GUID
            _obj.ResultsSummary = True

            If abs.IsWaterSource = 0 Then
                _obj.ComponentType = RM.GetString("System_AbsorptionChiller") 'TPD.PlantComponent
            Else
                _obj.ComponentType = RM.GetString("System_WaterSourceAbsorptionChiller") 'TPD.PlantComponent
            End If

            _obj(i) = RM.GetString("System_DesignPressureDrop1")
            getDesignPressureDrop(abs.DesignPressureDrop1, _obj, i, RM.GetString("System_TopBracket"), abs.Capacity1)
            i = i + 1

            _obj(i) = RM.GetString("System_DesignPressureDrop2")

            getDesignPressureDrop(abs.DesignPressureDrop2, _obj, i, RM.GetString("System_RightBracket"), abs.Capacity2)
            i = i + 1
            ' Water-sourced absorption chillers add a third pressure drop, tagged left, which
            ' moves the setpoint from row 2 to row 3 and every later row with it.
            If abs.IsWaterSource <> 0 Then

                _obj(i) = RM.GetString("System_DesignPressureDrop3")

                getDesignPressureDrop(abs.DesignPressureDrop3, _obj, i, RM.GetString("System_LeftBracket"), abs.Capacity3)
                i = i + 1
            End If
            _obj(i) = RM.GetString("System_Setpoint") 'Setpoint
            checkForSetpointAndController(abs, _obj, i, 1, TasConv.UnitType.typeTemperature)

            i = i + 1

            _obj(i) = RM.GetString("System_Efficiency")

            modifierCheck(abs.Efficiency, _obj, i, TasConv.UnitType.typeDimensionless)
            i = i + 1

            _obj(i) = RM.GetString("System_Duty")

            reportSizedVariablesWithModifiers(abs.Duty, _obj, i, TasConv.UnitType.typeThermalPower)
            i = i + 1

            _obj(i) = RM.GetString("System_MinimumLeavingTempTop") 'setpoint

            modifierCheck(abs.MinOutTempSource, _obj, i, TasConv.UnitType.typeTemperature)
            i = i + 1

            ' The ancillary fuel row reads slot 2, even though this type writes no row for slot 1.
            _obj(i) = RM.GetString("System_AncillaryFuelSource")
            getFuelSource(abs, _obj, i, 2)
            i = i + 1

            _obj(i) = RM.GetString("System_AncillaryLoad")
            modifierCheck(abs.AncillaryLoad, _obj, i, TasConv.UnitType.typePercentage)
            i = i + 1

            _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_Demand")
            getResults(abs, _obj, 4, True, TasConv.UnitType.typeThermalPower, resultsHeader)
            resultsHeader = resultsHeader + 1

            _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_Consumption")
            getResults(abs, _obj, 5, True, TasConv.UnitType.typeThermalPower, resultsHeader)
            resultsHeader = resultsHeader + 1

            _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_AncillaryLoad")
            getResults(abs, _obj, 6, True, TasConv.UnitType.typeThermalPower, resultsHeader)
            resultsHeader = resultsHeader + 1

        ElseIf isTypeIceChillers Then
            ' IsWaterSource switches between one and two sizings. An air-sourced unit gets rows 0
            ' to 16: one pressure drop, one delta T, an ice making efficiency row and an extra fan
            ' load row. A water-sourced unit gets rows 0 to 17: two pressure drops, two delta Ts
            ' and a motor efficiency row.
            Dim ic As TPD.IceStorageChiller = TryCast(_component, TPD.IceStorageChiller)

            _obj.Name = ic.GetFullName
            _obj.ComponentGUID = ic.GUID
            _obj.ResultsSummary = True

            If ic.IsWaterSource = 0 Then
                _obj.ComponentType = RM.GetString("System_IceStorageChiller") 'TPD.PlantComponent
            Else
                _obj.ComponentType = RM.GetString("System_WaterSourceIceStorageChiller") 'TPD.PlantComponent
            End If


            getAssignedSchedule(ic, _obj, i)
            i = i + 1



            ' Three fuel slots: 1 main fuel, 2 fan fuel, 3 ancillary fuel. All three rows are
            ' written whatever IsWaterSource holds.
            _obj(i) = RM.GetString("System_FuelSource")

            getFuelSource(ic, _obj, i, 1)
            i = i + 1

            _obj(i) = RM.GetString("System_FanFuelSource")

            getFuelSource(ic, _obj, i, 2)
            i = i + 1

            _obj(i) = RM.GetString("System_AncillaryFuelSource")

            getFuelSource(ic, _obj, i, 3)
            i = i + 1

            If ic.IsWaterSource = 0 Then '1 sizing
                _obj(i) = RM.GetString("System_DesignPressureDrop")

                getDesignPressureDrop(ic.DesignPressureDrop1, _obj, i, Nothing, ic.Capacity1)
                i = i + 1
            Else '2 sizings
                _obj(i) = RM.GetString("System_DesignPressureDrop1")
                getDesignPressureDrop(ic.DesignPressureDrop1, _obj, i, RM.GetString("System_1Bracket"), ic.Capacity1)
                i = i + 1

                _obj(i) = RM.GetString("System_DesignPressureDrop2")
                getDesignPressureDrop(ic.DesignPressureDrop2, _obj, i, RM.GetString("System_2Bracket"), ic.Capacity2)
                i = i + 1

            End If

            ' Only the label depends on the sizing count here. The first delta T value always
            ' comes from DesignDeltaT1.
            If ic.IsWaterSource = 0 Then '1 sizing
                _obj(i) = RM.GetString("System_DesignFlowDeltaT")
            Else '2 sizings
                _obj(i) = RM.GetString("System_DesignFlowDeltaT1")
            End If

            getDesignFlowDeltaT(ic.DesignDeltaT1, _obj, i)
            i = i + 1

            If ic.IsWaterSource <> 0 Then '2 sizings
                _obj(i) = RM.GetString("System_DesignFlowDeltaT2")
                getDesignFlowDeltaT(ic.DesignDeltaT2, _obj, i)
                i = i + 1
            End If


            _obj(i) = RM.GetString("System_Setpoint") 'Setpoint
            checkForSetpointAndController(ic, _obj, i, 1, TasConv.UnitType.typeTemperature)

            i = i + 1

            _obj(i) = RM.GetString("System_Efficiency")

            modifierCheck(ic.Efficiency, _obj, i, TasConv.UnitType.typeDimensionless)
            i = i + 1
            ' The ice making efficiency row is written only for air-sourced units, so in that
            ' layout the duty moves from row 9 to row 10.
            If ic.IsWaterSource = 0 Then 'this is a bug in tpd to workaround
                _obj(i) = RM.GetString("System_IceMakingEff")

                modifierCheck(ic.IceMakingEfficiency, _obj, i, TasConv.UnitType.typeDimensionless)
                i = i + 1
            End If

            _obj(i) = RM.GetString("System_Duty")

            reportSizedVariablesWithModifiers(ic.Duty, _obj, i, TasConv.UnitType.typeThermalPower)
            i = i + 1

            _obj(i) = RM.GetString("System_IceCapacity")
            reportSizedVariablesWithModifiers(ic.IceCapacity, _obj, i, TasConv.UnitType.typeThermalEnergy)
            i = i + 1

            _obj(i) = RM.GetString("System_InitialIceReserve")

            setDoubleValue(ic.InitialIceReserve, _obj, i, TasConv.UnitType.typePercentage)
            i = i + 1

            _obj(i) = RM.GetString("System_IceMeltChillerFraction")

            setDoubleValue(ic.IceMeltChillerFraction, _obj, i, TasConv.UnitType.typeDimensionless)
            i = i + 1

            _obj(i) = RM.GetString("System_CoolingWithIce")
            ' Each schedule row shows the assigned schedule's Name, or the always-on text when the
            ' getter returns Nothing. The getter is called twice, once for the test and once for
            ' the name.
            If ic.GetIceCoolingSchedule IsNot Nothing Then
                _obj.ComponentPropertySet(i) = ic.GetIceCoolingSchedule.Name
            Else
                _obj.ComponentPropertySet(i) = RM.GetString("System_AlwaysOn")
            End If
            i = i + 1

            _obj(i) = RM.GetString("System_MakingIce")
            If ic.GetIceMakingSchedule IsNot Nothing Then
                _obj.ComponentPropertySet(i) = ic.GetIceMakingSchedule.Name
            Else
                _obj.ComponentPropertySet(i) = RM.GetString("System_AlwaysOn")
            End If
            i = i + 1

            If ic.IsWaterSource <> 0 Then
                _obj(i) = RM.GetString("System_MotorEfficiency")

                modifierCheck(ic.MotorEfficiency, _obj, i, TasConv.UnitType.typePercentage)
                i = i + 1
            End If
            ' The extra fan load row belongs to air-sourced units and motor efficiency to
            ' water-sourced ones, so exactly one of these two rows is written before ancillary
            ' load.
            If ic.IsWaterSource = 0 Then '1 sizing
                _obj(i) = RM.GetString("System_ExtraFanLoad")

                modifierCheck(ic.CondenserFanLoad, _obj, i, TasConv.UnitType.typePercentage)
                i = i + 1
            End If
            _obj(i) = RM.GetString("System_AncillaryLoad")

            modifierCheck(ic.AncillaryLoad, _obj, i, TasConv.UnitType.typePercentage)
            i = i + 1

            ' Selectors jump from 6 to 8, so selector 7 is never requested for this type. Selector
            ' 10, fan load, is added only for air-sourced units. That gives six columns there and
            ' five for water-sourced units.
            _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_Demand") '4th parameter boolean showElectrical
            getResults(ic, _obj, 4, True, TasConv.UnitType.typeThermalPower, resultsHeader)
            resultsHeader = resultsHeader + 1

            _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_Consumption") '4th parameter boolean showElectrical
            getResults(ic, _obj, 5, True, TasConv.UnitType.typeThermalPower, resultsHeader)
            resultsHeader = resultsHeader + 1

            _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_WaterCooling") '4th parameter boolean showElectrical
            getResults(ic, _obj, 6, True, TasConv.UnitType.typeThermalPower, resultsHeader)
            resultsHeader = resultsHeader + 1

            _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_Compressor") '4th parameter boolean showElectrical
            getResults(ic, _obj, 8, True, TasConv.UnitType.typeThermalPower, resultsHeader)
            resultsHeader = resultsHeader + 1

            _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_AncillaryLoad") '4th parameter boolean showElectrical
            getResults(ic, _obj, 9, True, TasConv.UnitType.typeThermalPower, resultsHeader)
            resultsHeader = resultsHeader + 1

            If ic.IsWaterSource = 0 Then '1 sizing
                _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_FanLoad") '4th parameter boolean showElectrical
                getResults(ic, _obj, 10, True, TasConv.UnitType.typeThermalPower, resultsHeader)
                resultsHeader = resultsHeader + 1
            End If

        ElseIf isTypeAirSourcedHP Then

            ' Air source heat pumps write no pressure drop or delta T rows. After the schedule and
            ' three fuel slots at rows 0 to 3, two helpers write the type and duty rows starting
            ' at row 4.
            Dim AShp As TPD.AirSourceHeatPump = TryCast(_component, TPD.AirSourceHeatPump)

            _obj.Name = AShp.GetFullName
            _obj.ComponentType = RM.GetString("System_AirSourceHeatPump")
            _obj.ComponentGUID = AShp.GUID
            _obj.ResultsSummary = True

            getAssignedSchedule(AShp, _obj, i)
            i = i + 1

            _obj(i) = RM.GetString("System_FuelSource")

            getFuelSource(AShp, _obj, i, 1)
            i = i + 1

            _obj(i) = RM.GetString("System_FanFuelSource")

            getFuelSource(AShp, _obj, i, 2)
            i = i + 1

            _obj(i) = RM.GetString("System_AncillaryFuelSource")

            getFuelSource(AShp, _obj, i, 3)
            i = i + 1

            ' Neither getRefrigeHeatPumpType nor getRefrigeHeatPumpDuty is followed by an
            ' increment. The standby power row therefore starts wherever i stands after the duty
            ' helper returns.
            getRefrigeHeatPumpType(AShp, _obj, i)

            ' The final True separates this call from the water source heat pump's, which passes
            ' False.
            getRefrigeHeatPumpDuty(AShp, _obj, i, True)

            _obj(i) = RM.GetString("System_StandbyPower")
            setDoubleValue(AShp.StandbyPower, _obj, i, TasConv.UnitType.typeThermalPower)
            i = i + 1

            _obj(i) = RM.GetString("System_AncillaryLoad")
            modifierCheck(AShp.AncillaryLoad, _obj, i, TasConv.UnitType.typePercentage)
            i = i + 1

            _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_HeatingDemand") '4th parameter boolean showElectrical
            ' Six columns use selectors 1 to 6, where most other types here start at 4.
            getResults(AShp, _obj, 1, True, TasConv.UnitType.typeThermalPower, resultsHeader)
            resultsHeader = resultsHeader + 1

            _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_CoolingDemand") '4th parameter boolean showElectrical
            getResults(AShp, _obj, 2, True, TasConv.UnitType.typeThermalPower, resultsHeader)
            resultsHeader = resultsHeader + 1

            _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_Consumption") '4th parameter boolean showElectrical
            getResults(AShp, _obj, 3, True, TasConv.UnitType.typeThermalPower, resultsHeader)
            resultsHeader = resultsHeader + 1

            _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_Compressor") '4th parameter boolean showElectrical
            getResults(AShp, _obj, 4, True, TasConv.UnitType.typeThermalPower, resultsHeader)
            resultsHeader = resultsHeader + 1

            _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_FanLoad") '4th parameter boolean showElectrical
            getResults(AShp, _obj, 5, True, TasConv.UnitType.typeThermalPower, resultsHeader)
            resultsHeader = resultsHeader + 1

            _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_AncillaryLoad") '4th parameter boolean showElectrical
            getResults(AShp, _obj, 6, True, TasConv.UnitType.typeThermalPower, resultsHeader)
            resultsHeader = resultsHeader + 1

        ElseIf isTypeWaterSourcesdHP Then

            ' Same pattern as the air source heat pump, but with two fuel slots, one pressure drop
            ' at row 3, one delta T at row 4, a motor efficiency row after the duty helper, and
            ' selectors 4 to 8.
            Dim WShp As TPD.HeatPump = TryCast(_component, TPD.HeatPump)

            _obj.Name = WShp.GetFullName
            _obj.ComponentType = RM.GetString("System_WaterSourceHeatPump")
            _obj.ComponentGUID = WShp.GUID
            _obj.ResultsSummary = True

            getAssignedSchedule(WShp, _obj, i)
            i = i + 1

            _obj(i) = RM.GetString("System_FuelSource")

            getFuelSource(WShp, _obj, i, 1)
            i = i + 1

            _obj(i) = RM.GetString("System_AncillaryFuelSource")

            getFuelSource(WShp, _obj, i, 2)
            i = i + 1

            _obj(i) = RM.GetString("System_DesignPressureDrop")

            getDesignPressureDrop(WShp.DesignPressureDrop, _obj, i, Nothing, WShp.Capacity)
            i = i + 1

            _obj(i) = RM.GetString("System_DesignFlowDeltaT")
            getDesignFlowDeltaT(WShp.DesignDeltaT, _obj, i)
            i = i + 1

            ' As with the air source heat pump, these two helpers advance i themselves. The motor
            ' efficiency row follows wherever they leave it.
            getRefrigeHeatPumpType(WShp, _obj, i)

            getRefrigeHeatPumpDuty(WShp, _obj, i, False)

            _obj(i) = RM.GetString("System_MotorEfficiency")
            modifierCheck(WShp.MotorEfficiency, _obj, i, TasConv.UnitType.typePercentage)
            i = i + 1

            _obj(i) = RM.GetString("System_StandbyPower")
            setDoubleValue(WShp.StandbyPower, _obj, i, TasConv.UnitType.typeThermalPower)
            i = i + 1

            _obj(i) = RM.GetString("System_AncillaryLoad")
            modifierCheck(WShp.AncillaryLoad, _obj, i, TasConv.UnitType.typePercentage)
            i = i + 1

            _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_HeatingDemand") '4th parameter boolean showElectrical
            getResults(WShp, _obj, 4, True, TasConv.UnitType.typeThermalPower, resultsHeader)
            resultsHeader = resultsHeader + 1

            _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_CoolingDemand") '4th parameter boolean showElectrical
            getResults(WShp, _obj, 5, True, TasConv.UnitType.typeThermalPower, resultsHeader)
            resultsHeader = resultsHeader + 1

            _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_Consumption") '4th parameter boolean showElectrical
            getResults(WShp, _obj, 6, True, TasConv.UnitType.typeThermalPower, resultsHeader)
            resultsHeader = resultsHeader + 1

            _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_Compressor") '4th parameter boolean showElectrical
            getResults(WShp, _obj, 7, True, TasConv.UnitType.typeThermalPower, resultsHeader)
            resultsHeader = resultsHeader + 1

            _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_AncillaryLoad") '4th parameter boolean showElectrical
            getResults(WShp, _obj, 8, True, TasConv.UnitType.typeThermalPower, resultsHeader)
            resultsHeader = resultsHeader + 1

        ElseIf isTypeWaterSourceHP2 Then

            ' Water-to-water heat pumps have two sides, tagged left and right, so pressure drops
            ' and delta Ts are paired at rows 3 to 6. Heating and cooling then each get their own
            ' setpoint, efficiency and duty rows, from 7 to 12.
            Dim WShp2 As TPD.WaterToWaterHeatPump = TryCast(_component, TPD.WaterToWaterHeatPump)

            _obj.Name = WShp2.GetFullName
            _obj.ComponentType = RM.GetString("System_WaterToWaterHeatPump")
            _obj.ComponentGUID = WShp2.GUID
            _obj.ResultsSummary = True

            getAssignedSchedule(WShp2, _obj, i)
            i = i + 1

            _obj(i) = RM.GetString("System_FuelSource")

            getFuelSource(WShp2, _obj, i, 1)
            i = i + 1

            _obj(i) = RM.GetString("System_AncillaryFuelSource")

            getFuelSource(WShp2, _obj, i, 2)
            i = i + 1
            _obj(i) = RM.GetString("System_DesignPressureDrop1")
            getDesignPressureDrop(WShp2.DesignPressureDrop1, _obj, i, RM.GetString("System_LeftBracket"), WShp2.Capacity1)
            i = i + 1

            _obj(i) = RM.GetString("System_DesignPressureDrop2")

            getDesignPressureDrop(WShp2.DesignPressureDrop2, _obj, i, RM.GetString("System_RightBracket"), WShp2.Capacity2)
            i = i + 1

            _obj(i) = RM.GetString("System_DesignFlowDeltaT1")
            getDesignFlowDeltaT(WShp2.DesignDeltaT1, _obj, i)
            i = i + 1
            _obj(i) = RM.GetString("System_DesignFlowDeltaT2")
            getDesignFlowDeltaT(WShp2.DesignDeltaT2, _obj, i)
            i = i + 1

            _obj(i) = RM.GetString("System_HeatingSetpoint")

            ' Heating checks control arcs for variable 2 and cooling for variable 1. A count above
            ' zero shows the controller text; otherwise the fixed setpoint goes through
            ' modifierCheck.
            If WShp2.getControlArcCount(2) > 0 Then
                _obj.ComponentPropertySet(i) = RM.GetString("System_ControllerTemp")
            Else
                modifierCheck(WShp2.HeatingSetpoint, _obj, i, TasConv.UnitType.typeTemperature)
            End If
            i = i + 1


            _obj(i) = RM.GetString("System_CoolingSetpoint")

            If WShp2.getControlArcCount(1) > 0 Then
                _obj.ComponentPropertySet(i) = RM.GetString("System_ControllerTemp")
            Else
                modifierCheck(WShp2.CoolingSetpoint, _obj, i, TasConv.UnitType.typeTemperature)
            End If

            i = i + 1

            _obj(i) = RM.GetString("System_HeatingEfficiency")

            modifierCheck(WShp2.HeatingEfficiency, _obj, i, TasConv.UnitType.typeDimensionless)
            i = i + 1


            _obj(i) = RM.GetString("System_CoolingEfficiency")

            modifierCheck(WShp2.CoolingEfficiency, _obj, i, TasConv.UnitType.typeDimensionless)
            i = i + 1

            _obj(i) = RM.GetString("System_HeatingDuty")
            reportSizedVariablesWithModifiers(WShp2.HeatingDuty, _obj, i, TasConv.UnitType.typeThermalPower)
            i = i + 1

            _obj(i) = RM.GetString("System_CoolingDuty")
            reportSizedVariablesWithModifiers(WShp2.CoolingDuty, _obj, i, TasConv.UnitType.typeThermalPower)
            i = i + 1

            _obj(i) = RM.GetString("System_MotorEfficiency")

            modifierCheck(WShp2.MotorEfficiency, _obj, i, TasConv.UnitType.typePercentage)
            i = i + 1

            _obj(i) = RM.GetString("System_AncillaryLoad")
            modifierCheck(WShp2.AncillaryLoad, _obj, i, TasConv.UnitType.typePercentage)
            i = i + 1

            _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_HeatingDemand") '4th parameter boolean showElectrical
            getResults(WShp2, _obj, 4, True, TasConv.UnitType.typeThermalPower, resultsHeader)
            resultsHeader = resultsHeader + 1

            _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_CoolingDemand") '4th parameter boolean showElectrical
            getResults(WShp2, _obj, 5, True, TasConv.UnitType.typeThermalPower, resultsHeader)
            resultsHeader = resultsHeader + 1

            _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_Consumption") '4th parameter boolean showElectrical
            getResults(WShp2, _obj, 6, True, TasConv.UnitType.typeThermalPower, resultsHeader)
            resultsHeader = resultsHeader + 1

            _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_Compressor") '4th parameter boolean showElectrical
            getResults(WShp2, _obj, 7, True, TasConv.UnitType.typeThermalPower, resultsHeader)
            resultsHeader = resultsHeader + 1

            _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_AncillaryLoad") '4th parameter boolean showElectrical
            getResults(WShp2, _obj, 8, True, TasConv.UnitType.typeThermalPower, resultsHeader)
            resultsHeader = resultsHeader + 1
        ElseIf isTypeCoolingTowers Then
            ' Cooling tower rows are the most conditional in the file. The fan sizing type shapes
            ' the air flow rows. Whether the heat transfer surface area reads back as sized
            ' decides whether the design water flow, wetbulb, approach and range rows appear. Five
            ' results columns use selectors 5 to 9.
            Dim ct As TPD.CoolingTower = TryCast(_component, TPD.CoolingTower)

            _obj.Name = ct.GetFullName
            _obj.ComponentType = RM.GetString("System_CoolingTower")
            _obj.ComponentGUID = ct.GUID
            _obj.ResultsSummary = True

            ' Rows 0 to 3 hold schedule, fuel, fan fuel and pressure drop. Row 4 is the cooling
            ' setpoint and row 5 the minimum approach.
            getAssignedSchedule(ct, _obj, i)
            i = i + 1

            _obj(i) = RM.GetString("System_FuelSource")

            getFuelSource(ct, _obj, i, 1)
            i = i + 1

            _obj(i) = RM.GetString("System_FanFuelSource")

            getFuelSource(ct, _obj, i, 2)
            i = i + 1

            _obj(i) = RM.GetString("System_DesignPressureDrop")

            getDesignPressureDrop(ct.DesignPressureDrop, _obj, i, Nothing, ct.Capacity)
            i = i + 1

            _obj(i) = RM.GetString("System_CoolingSetpoint")

            checkForSetpointAndController(ct, _obj, i, 1, TasConv.UnitType.typeTemperature)

            i = i + 1

            _obj(i) = RM.GetString("System_MinimumApproach")
            setDoubleValue(ct.MinApproach, _obj, i, TasConv.UnitType.typeTemperatureRange)
            i = i + 1

            _obj(i) = RM.GetString("System_VariableSpeedFans")
            ' VariableFans of zero shows No; any other value shows Yes.
            If ct.VariableFans = 0 Then
                _obj.ComponentPropertySet(i) = RM.GetString("System_No")
            Else
                _obj.ComponentPropertySet(i) = RM.GetString("System_Yes")

            End If

            i = i + 1

            _obj(i) = RM.GetString("System_FanSFP")

            modifierCheck(ct.FanSFP, _obj, i, TasConv.UnitType.typeSFP)
            i = i + 1

            _obj(i) = RM.GetString("System_HeatTransferCoe")
            setDoubleValue(ct.HeatTransCoeff, _obj, i, TasConv.UnitType.typeConductivity)
            i = i + 1
            _obj(i) = RM.GetString("System_HeatTransferSurfaceArea")

            ' The trailing True is an extra argument that only the sizable area and flow values
            ' here and in the dry cooler pass. The row index is saved before advancing so the
            ' sized check further down can read this row back.
            reportSizedVariablesWithModifiers(ct.HeatTransSurfArea, _obj, i, TasConv.UnitType.typeArea, True)
            Dim HeatTransSurfAreaProperty As Integer = i
            i = i + 1

            _obj(i) = RM.GetString("System_MaxAirFlowRate")
            ' The max air flow row index is saved because, for sized fans, its value is written
            ' only after the min flow and ratio rows.
            Dim MaxAirFlowRateProperty As Integer = i

            ' With a plain value, max and min flow fill consecutive rows. Otherwise i steps past
            ' the max flow row, leaving only its label. Example with i = 8 on entry: the value
            ' case writes rows 8 and 9. The ratio case writes rows 9, 10 and 11, then sets row 8's
            ' value to the air-to-water ratio label text.
            If ct.FanSizingType = TPD.tpdSizedVariable.tpdSizedVariableValue Then
                modifierCheck(ct.MaxAirFlowRate, _obj, i, TasConv.UnitType.typeVolumeFlowRate)
                i = i + 1

                _obj(i) = RM.GetString("System_MinAirFlowRate")
                setDoubleValue(ct.MinAirFlowRate, _obj, i, TasConv.UnitType.typeVolumeFlowRate)
                i = i + 1
            Else
                i = i + 1

                _obj(i) = RM.GetString("System_MinAirFlowRate")
                setDoubleValue(ct.MinAirFlowRate, _obj, i, TasConv.UnitType.typeVolumeFlowRate)
                i = i + 1

                _obj(i) = RM.GetString("System_MinAirFlowSizeRatio")
                setDoubleValue(ct.FanLoadRatio, _obj, i, TasConv.UnitType.typeDimensionless)
                i = i + 1

                ' For the extract/active heating load type, the fan load ratio row is added and
                ' its label text becomes the max air flow value. A non-value type other than these
                ' two leaves the max air flow row with its label only.
                If ct.FanSizingType = TPD.tpdSizedVariable.tpdSizedVariableextractoractiveheatingload Then
                    _obj(i) = RM.GetString("System_FanLoadRatio")
                    setDoubleValue(ct.FanLoadRatio, _obj, i, TasConv.UnitType.typeDimensionless)
                    i = i + 1
                    _obj.ComponentPropertySet(MaxAirFlowRateProperty) = RM.GetString("System_FanLoadRatio")
                ElseIf ct.FanSizingType = TPD.tpdSizedVariable.tpdSizedVariableRatio Then
                    _obj(i) = RM.GetString("System_AirFlowToWaterFlowRatio")
                    setDoubleValue(ct.AirWaterFlowRatio, _obj, i, TasConv.UnitType.typeDimensionless)
                    i = i + 1
                    _obj.ComponentPropertySet(MaxAirFlowRateProperty) = RM.GetString("System_AirFlowToWaterFlowRatio")
                End If
            End If


            ' The row saved at HeatTransSurfAreaProperty is read back and its first key.Length
            ' characters compared with the hyphen-free sized text. A match is the only case that
            ' adds the design water flow, wetbulb, approach and range rows. Substring requires the
            ' stored text to be at least as long as the key.
            Dim key As String = RM.GetString("System_Sized").Replace("-", "")

            If _obj.ComponentPropertyRead(HeatTransSurfAreaProperty).Substring(0, key.Length) = key Then 'its a sizing
                _obj(i) = RM.GetString("System_DesignWaterFlowRate")
                ' Design water flow shows a liquid flow value for a fixed sizing, or the
                ' as-pump-design-flow-rate text for the two sized types. Any other type leaves
                ' only the label, and the wetbulb label is then written at the same index.
                If ct.WaterFlowSizingType = TPD.tpdSizedVariable.tpdSizedVariableValue Then
                    setDoubleValue(ct.DesignWaterFlowRate, _obj, i, TasConv.UnitType.typeLiquidVolumeFlowRate)
                    i = i + 1
                ElseIf ct.WaterFlowSizingType = TPD.tpdSizedVariable.tpdSizedVariableextractoractiveheatingload Or ct.WaterFlowSizingType = TPD.tpdSizedVariable.tpdSizedVariableRatio Then
                    _obj.ComponentPropertySet(i) = RM.GetString("System_AsPumpDesignFlowRate")
                    i = i + 1
                End If

                _obj(i) = RM.GetString("System_DesignWetbulbTemperature")
                Dim des As String = ""
                ' The wetbulb value is always written with setDoubleValue. For the two non-value
                ' sources its text is read back and prefixed, so a written value V becomes the
                ' describing label, a space, then V. The final case also adds a limiting wetbulb
                ' row, which moves the approach row down by one.
                If ct.DesignExternalWetbulbSource = TPD.tpdSizedVariable.tpdSizedVariableValue Then
                    setDoubleValue(ct.DesignExternalWetbulb, _obj, i, TasConv.UnitType.typeTemperature)
                    i = i + 1
                ElseIf ct.DesignExternalWetbulbSource = TPD.tpdSizedVariable.tpdSizedVariableextractoractiveheatingload Then
                    des = RM.GetString("System_PeakExternalTemperature")
                    setDoubleValue(ct.DesignExternalWetbulb, _obj, i, TasConv.UnitType.typeTemperature)
                    _obj.ComponentPropertySet(i) = des & " " & _obj.ComponentPropertyRead(i)

                    i = i + 1
                Else
                    des = RM.GetString("System_MaxOperatingTemperature")
                    setDoubleValue(ct.DesignExternalWetbulb, _obj, i, TasConv.UnitType.typeTemperature)
                    _obj.ComponentPropertySet(i) = des & " " & _obj.ComponentPropertyRead(i)

                    i = i + 1
                    _obj(i) = RM.GetString("System_LimitingWetbulb")
                    setDoubleValue(ct.LimitingWetbulb, _obj, i, TasConv.UnitType.typeTemperature)
                    i = i + 1
                End If
                _obj(i) = RM.GetString("System_DesignApproach")
                setDoubleValue(ct.DesignApproach, _obj, i, TasConv.UnitType.typeTemperatureRange)
                i = i + 1

                _obj(i) = RM.GetString("System_DesignRange")
                setDoubleValue(ct.DesignRange, _obj, i, TasConv.UnitType.typeTemperatureRange)
                i = i + 1
            End If
            ' Drift loss, blowdown and ancillary load are written whether or not the sized block
            ' ran. They follow directly after the air flow rows when it did not.
            _obj(i) = RM.GetString("System_DriftLossAtMaxAirFlow")

            setDoubleValue(ct.WaterDriftLoss, _obj, i, TasConv.UnitType.typePercentage)
            i = i + 1

            _obj(i) = RM.GetString("System_BlowdownConcentrationRatio")

            setDoubleValue(ct.BlowdownConcentrationRatio, _obj, i, TasConv.UnitType.typeDimensionless)
            i = i + 1

            _obj(i) = RM.GetString("System_AncillaryLoad")

            modifierCheck(ct.AncillaryLoad, _obj, i, TasConv.UnitType.typePercentage)
            i = i + 1

            _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_CoolingOutput") '4th parameter boolean showElectrical
            getResults(ct, _obj, 5, True, TasConv.UnitType.typeThermalPower, resultsHeader)
            resultsHeader = resultsHeader + 1

            _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_TotalConsumption") '4th parameter boolean showElectrical
            getResults(ct, _obj, 6, True, TasConv.UnitType.typeThermalPower, resultsHeader)
            resultsHeader = resultsHeader + 1

            _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_FanLoad") '4th parameter boolean showElectrical
            getResults(ct, _obj, 7, True, TasConv.UnitType.typeThermalPower, resultsHeader)
            resultsHeader = resultsHeader + 1

            _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_AncillaryLoad") '4th parameter boolean showElectrical
            getResults(ct, _obj, 8, True, TasConv.UnitType.typeThermalPower, resultsHeader)
            resultsHeader = resultsHeader + 1

            ' Make-up water is the only column in this file requested in volume units; every other
            ' getResults call uses thermal power.
            _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_MakeUpWater") '4th parameter boolean showElectrical
            getResults(ct, _obj, 9, True, TasConv.UnitType.typeVolume, resultsHeader)
            resultsHeader = resultsHeader + 1

        ElseIf isTypeHGHE Then

            ' Horizontal ground heat exchangers, like surface water exchangers, slinky coils and
            ' boreholes, set ResultsSummary False and add no results columns. Here eleven fixed
            ' rows, 0 to 10, are written, all with setDoubleValue.
            Dim hghe As TPD.HorizontalGHE = TryCast(_component, TPD.HorizontalGHE)
            _obj.Name = hghe.GetFullName
            _obj.ComponentType = RM.GetString("System_HorizontalGHE") 'TPD.PlantComponent
            _obj.ComponentGUID = hghe.GUID
            _obj.ResultsSummary = False

            _obj(i) = RM.GetString("System_DesignPressureDrop")
            getDesignPressureDrop(hghe.DesignPressureDrop, _obj, i, Nothing, hghe.Capacity)
            i = i + 1

            _obj(i) = RM.GetString("System_GroundDensity")
            setDoubleValue(hghe.GroundDensity, _obj, i, TasConv.UnitType.typeDensity)
            i = i + 1

            _obj(i) = RM.GetString("System_GroundHeatCapacity")
            setDoubleValue(hghe.GroundHeatCap, _obj, i, TasConv.UnitType.typeDimensionless)
            i = i + 1


            _obj(i) = RM.GetString("System_GroundConductivity")
            setDoubleValue(hghe.GroundConductivity, _obj, i, TasConv.UnitType.typeConductivity)
            i = i + 1


            _obj(i) = RM.GetString("System_GroundSolarReflectance")
            setDoubleValue(hghe.GroundSolarReflectance, _obj, i, TasConv.UnitType.typeDimensionless)
            i = i + 1


            _obj(i) = RM.GetString("System_PipeInsideDiameter")
            setDoubleValue(hghe.PipeDiamIn, _obj, i, TasConv.UnitType.typeDistance)
            i = i + 1


            _obj(i) = RM.GetString("System_PipeOutsideDiameter")
            setDoubleValue(hghe.PipeDiamOut, _obj, i, TasConv.UnitType.typeDistance)
            i = i + 1

            _obj(i) = RM.GetString("System_PipeConductivity")
            setDoubleValue(hghe.PipeConductivity, _obj, i, TasConv.UnitType.typeConductivity)

            i = i + 1

            _obj(i) = RM.GetString("System_TotalPipeLength")
            setDoubleValue(hghe.PipeLength, _obj, i, TasConv.UnitType.typeDistance)
            i = i + 1

            _obj(i) = RM.GetString("System_PipeSeperation")
            setDoubleValue(hghe.PipeSeparation, _obj, i, TasConv.UnitType.typeDistance)
            i = i + 1

            _obj(i) = RM.GetString("System_PipeDepth")
            setDoubleValue(hghe.PipeDepth, _obj, i, TasConv.UnitType.typeDistance)
            i = i + 1

        ElseIf isTypeSurfaceWaterExchangers Then
            ' Seven fixed rows, 0 to 6. Efficiency alone goes through modifierCheck; the pond and
            ' ground values use setDoubleValue.
            Dim SWE As TPD.SurfaceWaterExchanger = TryCast(_component, TPD.SurfaceWaterExchanger)

            _obj.Name = SWE.GetFullName
            _obj.ComponentType = RM.GetString("System_SurfaceWaterExchanger") 'TPD.PlantComponent
            _obj.ComponentGUID = SWE.GUID
            _obj.ResultsSummary = False

            _obj(i) = RM.GetString("System_DesignPressureDrop")
            getDesignPressureDrop(SWE.DesignPressureDrop, _obj, i, Nothing, SWE.Capacity)
            i = i + 1

            _obj(i) = RM.GetString("System_Efficiency")
            modifierCheck(SWE.Efficiency, _obj, i, TasConv.UnitType.typeDimensionless)
            i = i + 1

            _obj(i) = RM.GetString("System_PondVolume")
            setDoubleValue(SWE.PondVolume, _obj, i, TasConv.UnitType.typeVolume)
            i = i + 1

            _obj(i) = RM.GetString("System_PondSurfaceArea")
            setDoubleValue(SWE.PondSurfaceArea, _obj, i, TasConv.UnitType.typeArea)
            i = i + 1

            _obj(i) = RM.GetString("System_PondPerimeter")
            setDoubleValue(SWE.PondPerimeter, _obj, i, TasConv.UnitType.typeDistance)
            i = i + 1

            _obj(i) = RM.GetString("System_GroundConductivity")
            setDoubleValue(SWE.GroundConductivity, _obj, i, TasConv.UnitType.typeConductivity)
            i = i + 1

            _obj(i) = RM.GetString("System_WaterTableDepthBeneathPond")

            setDoubleValue(SWE.WaterTableDepth, _obj, i, TasConv.UnitType.typeDistance)
            i = i + 1

        ElseIf isTypeSlinkyCoils Then
            ' Rows 0 to 10 are fixed, from pressure drop through loop pitch. The coil
            ' configuration row is 11, and one dimension row follows at 12.
            Dim sCoil As TPD.SlinkyCoil = TryCast(_component, TPD.SlinkyCoil)
            _obj.Name = sCoil.GetFullName
            _obj.ComponentType = RM.GetString("System_SlinkyCoil") 'TPD.PlantComponent
            _obj.ComponentGUID = sCoil.GUID
            _obj.ResultsSummary = False

            _obj(i) = RM.GetString("System_DesignPressureDrop")
            getDesignPressureDrop(sCoil.DesignPressureDrop, _obj, i, Nothing, sCoil.Capacity)
            i = i + 1

            _obj(i) = RM.GetString("System_GroundDensity")
            setDoubleValue(sCoil.GroundDensity, _obj, i, TasConv.UnitType.typeDensity)
            i = i + 1

            _obj(i) = RM.GetString("System_GroundHeatCapacity")
            setDoubleValue(sCoil.GroundHeatCap, _obj, i, TasConv.UnitType.typeDimensionless)
            i = i + 1


            _obj(i) = RM.GetString("System_GroundConductivity")
            setDoubleValue(sCoil.GroundConductivity, _obj, i, TasConv.UnitType.typeConductivity)
            i = i + 1


            _obj(i) = RM.GetString("System_GroundSolarReflectance")
            setDoubleValue(sCoil.GroundSolarReflectance, _obj, i, TasConv.UnitType.typeDimensionless)
            i = i + 1


            _obj(i) = RM.GetString("System_PipeInsideDiameter")
            setDoubleValue(sCoil.PipeDiamIn, _obj, i, TasConv.UnitType.typeDistance)
            i = i + 1


            _obj(i) = RM.GetString("System_PipeOutsideDiameter")
            setDoubleValue(sCoil.PipeDiamOut, _obj, i, TasConv.UnitType.typeDistance)
            i = i + 1

            _obj(i) = RM.GetString("System_PipeConductivity")

            setDoubleValue(sCoil.PipeConductivity, _obj, i, TasConv.UnitType.typeConductivity)
            i = i + 1


            _obj(i) = RM.GetString("System_TrenchLength")
            setDoubleValue(sCoil.TrenchLength, _obj, i, TasConv.UnitType.typeDistance)
            i = i + 1

            _obj(i) = RM.GetString("System_TrenchDepth")
            setDoubleValue(sCoil.TrenchDepth, _obj, i, TasConv.UnitType.typeDistance)
            i = i + 1

            _obj(i) = RM.GetString("System_LoopPitchDisplacement")
            setDoubleValue(sCoil.LoopPitch, _obj, i, TasConv.UnitType.typeDistance)
            i = i + 1

            _obj(i) = RM.GetString("System_CoilConfiguration")
            ' IsUprightCoil of zero means flat horizontal and adds loop width. Any non-zero value
            ' means upright vertical and adds loop height.
            If sCoil.IsUprightCoil = 0 Then
                _obj.ComponentPropertySet(i) = RM.GetString("System_FlatHorizontal")
                i = i + 1

                _obj(i) = RM.GetString("System_LoopWidth")
                setDoubleValue(sCoil.LoopWidth, _obj, i, TasConv.UnitType.typeDistance)
                i = i + 1

            Else
                _obj.ComponentPropertySet(i) = RM.GetString("System_UprightVertical")
                i = i + 1

                _obj(i) = RM.GetString("System_LoopHeight")
                setDoubleValue(sCoil.LoopHeight, _obj, i, TasConv.UnitType.typeDistance)
                i = i + 1

            End If

        ElseIf isTypeBoreholes Then

            ' Boreholes write thirteen fixed rows, 0 to 12, then the average ground temperature at
            ' row 13. This uses the same -1000 test as the underground pipe but does not return
            ' early.
            Dim bh As TPD.GroundSource = TryCast(_component, TPD.GroundSource)

            _obj.Name = bh.GetFullName
            _obj.ComponentType = RM.GetString("System_VerticalBorehole") 'TPD.PlantComponent
            _obj.ComponentGUID = bh.GUID

            _obj.ResultsSummary = False

            _obj(i) = RM.GetString("System_DesignPressureDrop")

            getDesignPressureDrop(bh.DesignPressureDrop, _obj, i, Nothing, bh.Capacity)
            i = i + 1

            _obj(i) = RM.GetString("System_NumberOfBoreholes")
            setDoubleValue(bh.NumBoreholes, _obj, i, TasConv.UnitType.typeDimensionless)
            i = i + 1

            _obj(i) = RM.GetString("System_BoreholeLength")
            setDoubleValue(bh.Bhlength, _obj, i, TasConv.UnitType.typeDistance)
            i = i + 1

            _obj(i) = RM.GetString("System_BoreholeDiameter")
            setDoubleValue(bh.Bhdiameter, _obj, i, TasConv.UnitType.typeDistance)
            i = i + 1

            _obj(i) = RM.GetString("System_GroundConductivity")
            setDoubleValue(bh.GroundConductivity, _obj, i, TasConv.UnitType.typeConductivity)
            i = i + 1

            _obj(i) = RM.GetString("System_GroundHeatCapacity")
            setDoubleValue(bh.GroundHeatCapacity, _obj, i, TasConv.UnitType.typeDimensionless)
            i = i + 1

            _obj(i) = RM.GetString("System_GroundDensity")
            setDoubleValue(bh.GroundDensity, _obj, i, TasConv.UnitType.typeDensity)
            i = i + 1

            _obj(i) = RM.GetString("System_GFunctionReferenceRatio")
            ' The g-function reference ratio goes straight into the row value with no unit type or
            ' rounding, unlike the neighbouring rows.
            _obj.ComponentPropertySet(i) = bh.GfunctionReferenceRatio
            i = i + 1

            _obj(i) = RM.GetString("System_PipeInsideDiameter")
            setDoubleValue(bh.PipeInDiameter, _obj, i, TasConv.UnitType.typeDistance)
            i = i + 1

            _obj(i) = RM.GetString("System_PipeOutsideDiameter")
            setDoubleValue(bh.PipeOutDiameter, _obj, i, TasConv.UnitType.typeDistance)
            i = i + 1

            _obj(i) = RM.GetString("System_PipeConductivity")
            setDoubleValue(bh.PipeConductivity, _obj, i, TasConv.UnitType.typeConductivity)
            i = i + 1

            _obj(i) = RM.GetString("System_GroutThermalConductivity")
            setDoubleValue(bh.GroutConductivity, _obj, i, TasConv.UnitType.typeConductivity)
            i = i + 1

            _obj(i) = RM.GetString("System_AverageGroundTemperature")

            ' Exactly -1000 shows the as-ground-water-temperature text; any other value is written
            ' as a temperature. i advances after either case.
            If bh.GroundTemp = -1000 Then

                _obj.ComponentPropertySet(i) = RM.GetString("System_AsGroundWaterTemp")

            Else
                setDoubleValue(bh.GroundTemp, _obj, i, TasConv.UnitType.typeTemperature)
            End If
            i = i + 1

        ElseIf isTypeDryCoolers Then
            ' Dry coolers put fan fuel in slot 1 and ancillary fuel in slot 2, where chillers use
            ' slot 2 for fan fuel. The max air flow sizing type decides whether the design water
            ' flow, drybulb and range rows appear. The cooling tower makes that choice by reading
            ' back its surface area text instead.
            Dim dc As TPD.DryCooler = TryCast(_component, TPD.DryCooler)

            _obj.Name = dc.GetFullName
            _obj.ComponentType = RM.GetString("System_DryCooler") 'TPD.PlantComponent
            _obj.ComponentGUID = dc.GUID
            _obj.ResultsSummary = True

            getAssignedSchedule(dc, _obj, i)
            i = i + 1

            _obj(i) = RM.GetString("System_FanFuelSource")

            getFuelSource(dc, _obj, i, 1)
            i = i + 1

            _obj(i) = RM.GetString("System_AncillaryFuelSource")

            getFuelSource(dc, _obj, i, 2)
            i = i + 1

            _obj(i) = RM.GetString("System_DesignPressureDrop")

            getDesignPressureDrop(dc.DesignPressureDrop, _obj, i, Nothing, dc.Capacity)
            i = i + 1

            _obj(i) = RM.GetString("System_CoolingSetpoint")

            ' The cooling setpoint shows the controller text when a temperature control arc
            ' exists, otherwise the fixed setpoint through modifierCheck.
            If dc.GetControlArcCount(TPD.tpdControlVariable.tpdControlVariableTemperature) > 0 Then
                _obj.ComponentPropertySet(i) = RM.GetString("System_ControllerTemp")
            Else
                modifierCheck(dc.CoolingSetpoint, _obj, i, TasConv.UnitType.typeTemperature)
            End If
            i = i + 1

            _obj(i) = RM.GetString("System_VariableSpeedFans")
            If dc.VariableFans = 0 Then
                _obj.ComponentPropertySet(i) = RM.GetString("System_No")
            Else
                _obj.ComponentPropertySet(i) = RM.GetString("System_Yes")
            End If
            i = i + 1

            _obj(i) = RM.GetString("System_FanSFP")

            modifierCheck(dc.FanSFP, _obj, i, TasConv.UnitType.typeSFP)
            i = i + 1

            ' This is the same efficiency or NTU split as the heat exchanger. The efficiency case
            ' uses rows i and i + 1 and skips both; the NTU helper advances i itself.
            _obj(i) = RM.GetString("System_CalcMethod")

            If dc.DryCoolerExchType = TPD.tpdExchangerCalcMethod.tpdExchangerCalcEfficiency Then
                _obj.ComponentPropertySet(i) = RM.GetString("System_Efficiency")
                _obj(i + 1) = RM.GetString("System_ExchangerEfficiency")
                modifierCheck(dc.Efficiency, _obj, i + 1, TasConv.UnitType.typeDimensionless)
                i = i + 2
            ElseIf dc.DryCoolerExchType = TPD.tpdExchangerCalcMethod.tpdExchangerCalcNTU Then
                GetExchangerNTUProperties(dc, _obj, i)
            End If

            _obj(i) = RM.GetString("System_MaxAirFlowRate")

            ' MaxFlowRate is read as a sized variable. For a plain value with any modifiers, the
            ' row shows the using-modifier text. Otherwise a TasUnit formats the value rounded to
            ' two decimals with its unit string, as for the pump pressure; for example 3.14159
            ' becomes "3.14" and the unit.
            If dc.MaxFlowRate.Type = TPD.tpdSizedVariable.tpdSizedVariableValue Then
                If dc.MaxFlowRate.GetModifierCount > 0 Then
                    _obj.ComponentPropertySet(i) = RM.GetString("System_UsingModifier")
                Else
                    Dim flowRate As New TasConv.TasUnit
                    flowRate.Init(dc.MaxFlowRate.Value(), TasConv.UnitType.typeVolumeFlowRate)

                    _obj.ComponentPropertySet(i) = String.Format("{0} {1}", Math.Round(flowRate.GetDisplayVal, 2).ToString, flowRate.GetUnitString)
                End If
                i = i + 1

                _obj(i) = RM.GetString("System_MinAirFlowRate")
                setDoubleValue(dc.MinAirFlowRate, _obj, i, TasConv.UnitType.typeVolumeFlowRate)
                i = i + 1
            ElseIf (dc.MaxFlowRate.Type = TPD.tpdSizedVariable.tpdSizedVariableextractoractiveheatingload) Or (dc.MaxFlowRate.Type = TPD.tpdSizedVariable.tpdSizedVariableRatio) Then
                _obj.ComponentPropertySet(i) = RM.GetString("System_Sized").Replace("-", "")
                i = i + 1

                i = i + 1
                _obj(i) = RM.GetString("System_MinAirFlowRate")
                setDoubleValue(dc.MinAirFlowRate, _obj, i, TasConv.UnitType.typeVolumeFlowRate)
                i = i + 1

                _obj(i) = RM.GetString("System_MinAirFlowSizeRatio")
                setDoubleValue(dc.MinAFRRatio, _obj, i, TasConv.UnitType.typeDimensionless)
                i = i + 1

                _obj(i) = RM.GetString("System_DesignWaterFlowRate")
                If dc.WaterFlowSizingType = TPD.tpdSizedVariable.tpdSizedVariableValue Then
                    setDoubleValue(dc.DesignWaterFlowRate, _obj, i, TasConv.UnitType.typeLiquidVolumeFlowRate)
                    i = i + 1
                ElseIf dc.WaterFlowSizingType = TPD.tpdSizedVariable.tpdSizedVariableextractoractiveheatingload Or dc.WaterFlowSizingType = TPD.tpdSizedVariable.tpdSizedVariableRatio Then
                    _obj.ComponentPropertySet(i) = RM.GetString("System_AsPumpDesignFlowRate")
                    i = i + 1
                End If

                ' Same three-way handling as the cooling tower wetbulb: a plain value, a value
                ' prefixed with the peak external temperature label, or a value prefixed with the
                ' max operating temperature label plus an extra limiting drybulb row.
                _obj(i) = RM.GetString("System_DesignDrybulbTemperature")
                Dim des As String = ""
                If dc.DesignExternalDBSource = TPD.tpdSizedVariable.tpdSizedVariableValue Then
                    setDoubleValue(dc.DesignExternalDB, _obj, i, TasConv.UnitType.typeTemperature)
                    i = i + 1
                ElseIf dc.DesignExternalDBSource = TPD.tpdSizedVariable.tpdSizedVariableextractoractiveheatingload Then
                    des = RM.GetString("System_PeakExternalTemperature")
                    setDoubleValue(dc.DesignExternalDB, _obj, i, TasConv.UnitType.typeTemperature)

                    _obj.ComponentPropertySet(i) = des & " " & _obj.ComponentPropertyRead(i)
                    i = i + 1
                Else
                    des = RM.GetString("System_MaxOperatingTemperature")
                    setDoubleValue(dc.DesignExternalDB, _obj, i, TasConv.UnitType.typeTemperature)
                    _obj.ComponentPropertySet(i) = des & " " & _obj.ComponentPropertyRead(i)
                    i = i + 1

                    _obj(i) = RM.GetString("System_LimitingDrybulb")
                    setDoubleValue(dc.LimitingDB, _obj, i, TasConv.UnitType.typeTemperature)
                    i = i + 1
                End If

                _obj(i) = RM.GetString("System_DesignRange")
                setDoubleValue(dc.DesignRange, _obj, i, TasConv.UnitType.typeTemperatureRange)
                i = i + 1

            End If


            _obj(i) = RM.GetString("System_MinimumCoolingSetpointDeltaT")
            setDoubleValue(dc.MinSetPDeltaTCooling, _obj, i, TasConv.UnitType.typeTemperatureRange)
            i = i + 1

            _obj(i) = RM.GetString("System_UseEvaporativePreCooling")
            ' HasPreCooling non-zero adds effectiveness and water flow capacity rows. Zero adds
            ' nothing beyond the No row. Both branches advance i past the yes/no row.
            If dc.HasPreCooling = 0 Then
                _obj.ComponentPropertySet(i) = RM.GetString("System_No")
                i = i + 1
            Else
                _obj.ComponentPropertySet(i) = RM.GetString("System_Yes")
                i = i + 1

                _obj(i) = RM.GetString("System_Effectiveness")

                modifierCheck(dc.PreCoolEffectiveness, _obj, i, TasConv.UnitType.typeDimensionless)
                i = i + 1

                _obj(i) = RM.GetString("System_WaterFlowCapacity")

                reportSizedVariablesWithModifiers(dc.PreCoolWaterFlowCap, _obj, i, TasConv.UnitType.typeVolumeFlowRate, True)
                i = i + 1
            End If

            ' Likewise, AllowHeating non-zero adds a heating setpoint and a minimum heating delta
            ' T row before the ancillary load.
            _obj(i) = RM.GetString("System_AllowWaterHeating")
            If dc.AllowHeating = 0 Then
                _obj.ComponentPropertySet(i) = RM.GetString("System_No")
                i = i + 1
            Else
                _obj.ComponentPropertySet(i) = RM.GetString("System_Yes")
                i = i + 1

                _obj(i) = RM.GetString("System_HeatingSetpoint")
                modifierCheck(dc.HeatingSetpoint, _obj, i, TasConv.UnitType.typeTemperature)
                i = i + 1

                _obj(i) = RM.GetString("System_MinimumHeatingSetpointDeltaT")
                setDoubleValue(dc.MinSetPDeltaTHeating, _obj, i, TasConv.UnitType.typeTemperatureRange)
                i = i + 1
            End If

            _obj(i) = RM.GetString("System_AncillaryLoad")

            modifierCheck(dc.AncillaryLoad, _obj, i, TasConv.UnitType.typePercentage)
            i = i + 1

            ' Four columns use selectors 5 to 8. The first is headed heat rejected, where the
            ' cooling tower uses cooling output for the same selector.
            _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_HeatRejected") '4th parameter boolean showElectrical
            getResults(dc, _obj, 5, True, TasConv.UnitType.typeThermalPower, resultsHeader)
            resultsHeader = resultsHeader + 1

            _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_TotalConsumption") '4th parameter boolean showElectrical
            getResults(dc, _obj, 6, True, TasConv.UnitType.typeThermalPower, resultsHeader)
            resultsHeader = resultsHeader + 1

            _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_FanLoad") '4th parameter boolean showElectrical
            getResults(dc, _obj, 7, True, TasConv.UnitType.typeThermalPower, resultsHeader)
            resultsHeader = resultsHeader + 1

            _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_AncillaryLoad") '4th parameter boolean showElectrical
            getResults(dc, _obj, 8, True, TasConv.UnitType.typeThermalPower, resultsHeader)
            resultsHeader = resultsHeader + 1

        ElseIf isTypeBoilerPlant Then

            ' Boiler rows run 0 schedule, 1 fuel, 2 ancillary fuel, 3 pressure drop, 4 delta T, 5
            ' setpoint, 6 efficiency, 7 duty, 8 ancillary load. Four results columns follow with
            ' selectors 4 to 7.
            Dim b As TPD.BoilerPlant = TryCast(_component, TPD.BoilerPlant)

            _obj.Name = b.GetFullName 'TPD.Plantcomponent
            _obj.ComponentType = RM.GetString("System_Boiler") 'TPD.PlantComponent
            _obj.ComponentGUID = b.GUID 'TPD.plantcomponent
            _obj.ResultsSummary = True

            getAssignedSchedule(b, _obj, i)
            i = i + 1

            _obj(i) = RM.GetString("System_FuelSource")

            getFuelSource(b, _obj, i, 1)
            i = i + 1

            _obj(i) = RM.GetString("System_AncillaryFuelSource")

            getFuelSource(b, _obj, i, 2)
            i = i + 1

            _obj(i) = RM.GetString("System_DesignPressureDrop")

            getDesignPressureDrop(b.DesignPressureDrop, _obj, i, Nothing, b.Capacity)
            i = i + 1

            _obj(i) = RM.GetString("System_DesignFlowDeltaT")
            getDesignFlowDeltaT(b.DesignDeltaT, _obj, i)
            i = i + 1


            ' The setpoint value comes from checkForSetpointAndController with control variable 1,
            ' as for the chillers and cooling tower.
            _obj(i) = RM.GetString("System_Setpoint") 'Setpoint
            checkForSetpointAndController(b, _obj, i, 1, TasConv.UnitType.typeTemperature)

            i = i + 1

            _obj(i) = RM.GetString("System_Efficiency")

            modifierCheck(b.Efficiency, _obj, i, TasConv.UnitType.typeDimensionless)
            i = i + 1

            _obj(i) = RM.GetString("System_Duty")

            reportSizedVariablesWithModifiers(b.Duty, _obj, i, TasConv.UnitType.typeThermalPower)
            i = i + 1

            _obj(i) = RM.GetString("System_AncillaryLoad")
            modifierCheck(b.AncillaryLoad, _obj, i, TasConv.UnitType.typePercentage)
            i = i + 1

            _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_Demand") '4th parameter boolean showElectrical
            getResults(b, _obj, 4, True, TasConv.UnitType.typeThermalPower, resultsHeader)
            resultsHeader = resultsHeader + 1

            _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_TotalConsumption") '4th parameter boolean showElectrical
            getResults(b, _obj, 5, True, TasConv.UnitType.typeThermalPower, resultsHeader)

            resultsHeader = resultsHeader + 1
            _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_PrimaryConsumption") '4th parameter boolean showElectrical
            getResults(b, _obj, 6, True, TasConv.UnitType.typeThermalPower, resultsHeader)
            resultsHeader = resultsHeader + 1

            _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_AncillaryLoad") '4th parameter boolean showElectrical
            getResults(b, _obj, 7, True, TasConv.UnitType.typeThermalPower, resultsHeader)
            resultsHeader = resultsHeader + 1

        ElseIf isTypeChps Then
            ' CHP rows run 0 schedule, 1 fuel, 2 electrical source, 3 pressure drop, 4 delta T, 5
            ' setpoint, 6 efficiency, 7 heat to power ratio, 8 duty.
            Dim ch As TPD.CHP = TryCast(_component, TPD.CHP)

            _obj.Name = ch.GetFullName
            _obj.ComponentType = RM.GetString("System_CHP") 'TPD.PlantComponent
            _obj.ComponentGUID = ch.GUID
            _obj.ResultsSummary = True


            getAssignedSchedule(ch, _obj, i)
            i = i + 1

            _obj(i) = RM.GetString("System_FuelSource")


            getFuelSource(ch, _obj, i, 1)
            i = i + 1

            ' This row calls getFuelSource with slot 1, the same slot as the fuel source row
            ' above, so both rows are filled from slot 1.
            _obj(i) = RM.GetString("System_ElectricalSource")

            getFuelSource(ch, _obj, i, 1)

            i = i + 1

            _obj(i) = RM.GetString("System_DesignPressureDrop")

            getDesignPressureDrop(ch.DesignPressureDrop, _obj, i, Nothing, ch.Capacity)
            i = i + 1

            _obj(i) = RM.GetString("System_DesignFlowDeltaT")
            getDesignFlowDeltaT(ch.DesignDeltaT, _obj, i)
            i = i + 1

            _obj(i) = RM.GetString("System_Setpoint") 'Setpoint
            checkForSetpointAndController(ch, _obj, i, 1, TasConv.UnitType.typeTemperature)

            i = i + 1

            _obj(i) = RM.GetString("System_Efficiency")

            modifierCheck(ch.Efficiency, _obj, i, TasConv.UnitType.typeDimensionless)
            i = i + 1

            ' The heat to power ratio goes through modifierCheck as a dimensionless value, like
            ' the efficiency above it.
            _obj(i) = RM.GetString("System_HeatToPowerRatio")

            modifierCheck(ch.HeatPowerRatio, _obj, i, TasConv.UnitType.typeDimensionless)
            i = i + 1

            _obj(i) = RM.GetString("System_Duty")

            reportSizedVariablesWithModifiers(ch.Duty, _obj, i, TasConv.UnitType.typeThermalPower)
            i = i + 1

            ' Three columns use selectors 4 to 6. The third is electricity generated, still
            ' requested in thermal power units like every other column except make-up water.
            _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_HeatingDemand") '4th parameter boolean showElectrical

            getResults(ch, _obj, 4, True, TasConv.UnitType.typeThermalPower, resultsHeader)
            resultsHeader = resultsHeader + 1

            _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_HeatingConsumption") '4th parameter boolean showElectrical
            getResults(ch, _obj, 5, True, TasConv.UnitType.typeThermalPower, resultsHeader)
            resultsHeader = resultsHeader + 1

            _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_ElectricityGenerated") '4th parameter boolean showElectrical
            getResults(ch, _obj, 6, True, TasConv.UnitType.typeThermalPower, resultsHeader)
            resultsHeader = resultsHeader + 1

        ElseIf isTypeSolarPanels Then
            ' The solar thermal panel writes pressure drop and three efficiency-curve coefficients
            ' at rows 0 to 3, each with its own unit type. The shared panel rows from
            ' getGlobalPanelProperties follow from row 4.
            Dim sp As TPD.SolarPanel = TryCast(_component, TPD.SolarPanel)

            _obj.Name = sp.GetFullName
            _obj.ComponentType = RM.GetString("System_SolarPanel")
            _obj.ComponentGUID = sp.GUID
            _obj.ResultsSummary = True

            _obj(i) = RM.GetString("System_DesignPressureDrop")

            getDesignPressureDrop(sp.DesignPressureDrop, _obj, i, Nothing, sp.Capacity)

            i = i + 1

            _obj(i) = RM.GetString("System_Eta0")

            setDoubleValue(sp.EtaZero, _obj, i, TasConv.UnitType.typeDimensionless)
            i = i + 1

            _obj(i) = RM.GetString("System_Alpha1")

            setDoubleValue(sp.AlphaOne, _obj, i, TasConv.UnitType.typeThermalConductance)
            i = i + 1

            _obj(i) = RM.GetString("System_Alpha2")

            setDoubleValue(sp.AlphaTwo, _obj, i, TasConv.UnitType.typeSecondOrderConductance)
            i = i + 1

            ' No increment follows getGlobalPanelProperties, so the design flow row starts
            ' wherever the helper leaves i.
            getGlobalPanelProperties(sp, _obj, i)

            _obj(i) = RM.GetString("System_DesignFlowRate")
            setDoubleValue(sp.DesignFlowPerM2, _obj, i, TasConv.UnitType.typeLiquidVolumeFlowRatePerArea)
            i = i + 1

            _obj(i) = RM.GetString("System_BypassIfGenerationIsNegative")
            ' NoNegativeLoad of zero shows No; any other value shows Yes.
            If sp.NoNegativeLoad = 0 Then
                _obj.ComponentPropertySet(i) = RM.GetString("System_No")
            Else
                _obj.ComponentPropertySet(i) = RM.GetString("System_Yes")
            End If
            i = i + 1


            _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_Generated") '4th parameter boolean showElectrical
            getResults(sp, _obj, 4, True, TasConv.UnitType.typeThermalPower, resultsHeader)
            resultsHeader = resultsHeader + 1

        ElseIf isTypePVPanels Then
            ' PV panels begin with the electrical source from slot 1. UseSTC then chooses two
            ' rows, output at STC and derating factor, or three: conversion efficiency, inverter
            ' size and inverter efficiency.
            Dim pv As TPD.PVPanel = TryCast(_component, TPD.PVPanel)

            _obj.Name = pv.GetFullName
            _obj.ComponentType = RM.GetString("System_PVPanel") 'TPD.PlantComponent
            _obj.ComponentGUID = pv.GUID
            _obj.ResultsSummary = True

            _obj(i) = RM.GetString("System_ElectricalSource")

            getFuelSource(pv, _obj, i, 1)
            i = i + 1

            ' Minimum irradiance and the power temperature coefficient are written after either
            ' branch. They land at rows 3 and 4 in the STC case, or rows 4 and 5 otherwise.
            If pv.UseSTC <> 0 Then

                _obj(i) = RM.GetString("System_OutputAtSTC")
                setDoubleValue(pv.OutputAtSTC, _obj, i, TasConv.UnitType.typeThermalPowerSurfaceDensity)
                i = i + 1

                _obj(i) = RM.GetString("System_DeratingFactor")
                setDoubleValue(pv.DeratingFactor, _obj, i, TasConv.UnitType.typeDimensionless)
                i = i + 1

            Else

                _obj(i) = RM.GetString("System_SolarConversionEfficiency")

                modifierCheck(pv.PanelEfficiency, _obj, i, TasConv.UnitType.typePercentage)
                i = i + 1

                _obj(i) = RM.GetString("System_ACInverterSize")

                ' False is passed explicitly here, where the cooling tower and dry cooler pass
                ' True in the same position.
                reportSizedVariablesWithModifiers(pv.InverterSize, _obj, i, TasConv.UnitType.typeThermalPower, False)
                i = i + 1

                _obj(i) = RM.GetString("System_InverterEfficiency")


                modifierCheck(pv.InverterEfficiency, _obj, i, TasConv.UnitType.typePercentage)
                i = i + 1

            End If


            _obj(i) = RM.GetString("System_MinimumIrradiance")
            setDoubleValue(pv.MinIrradiance, _obj, i, TasConv.UnitType.typeThermalPowerSurfaceDensity)
            i = i + 1

            _obj(i) = RM.GetString("System_PowerTemperatureCoefficient")
            setDoubleValue(pv.PowerTempCoeff, _obj, i, TasConv.UnitType.typeDimensionless)
            i = i + 1

            ' For PV panels the shared panel rows come last, after the irradiance rows, whereas
            ' the solar thermal panel writes them before its design flow row.
            getGlobalPanelProperties(pv, _obj, i)

            _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_Generated") '4th parameter boolean showElectrical
            ' PV panels use selector 1 for their single generated column, where the solar thermal
            ' panel uses 4 and the wind turbine 2.
            getResults(pv, _obj, 1, True, TasConv.UnitType.typeThermalPower, resultsHeader)
            resultsHeader = resultsHeader + 1

        ElseIf isTypeWindTurbines Then

            ' Wind turbines write seven fixed rows, 0 to 6, from electrical source to efficiency,
            ' with one generated column.
            Dim wt As TPD.WindTurbine = TryCast(_component, TPD.WindTurbine)

            _obj.Name = wt.GetFullName

            _obj.ComponentType = RM.GetString("System_WindTurbine") 'TPD.PlantComponent
            _obj.ComponentGUID = wt.GUID
            _obj.ResultsSummary = True

            _obj(i) = RM.GetString("System_ElectricalSource")

            getFuelSource(wt, _obj, i, 1)
            i = i + 1

            _obj(i) = RM.GetString("System_HubHeight")
            setDoubleValue(wt.HubHeight, _obj, i, TasConv.UnitType.typeDistance)
            i = i + 1

            _obj(i) = RM.GetString("System_SweptHeight")
            setDoubleValue(wt.Area, _obj, i, TasConv.UnitType.typeArea)
            i = i + 1

            _obj(i) = RM.GetString("System_MinimumWindSpeed")
            setDoubleValue(wt.MinSpeed, _obj, i, TasConv.UnitType.typeSpeed)
            i = i + 1

            _obj(i) = RM.GetString("System_CutOffWindSpeed")
            setDoubleValue(wt.CutOffSpeed, _obj, i, TasConv.UnitType.typeSpeed)
            i = i + 1

            ' Multiplicity is written as a dimensionless double through setDoubleValue, the same
            ' way as the borehole count.
            _obj(i) = RM.GetString("System_Multiplicity")
            setDoubleValue(wt.Multiplicity, _obj, i, TasConv.UnitType.typeDimensionless)
            i = i + 1

            _obj(i) = RM.GetString("System_Efficiency")

            modifierCheck(wt.Efficiency, _obj, i, TasConv.UnitType.typeDimensionless)
            i = i + 1
            _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_Generated") '4th parameter boolean showElectrical
            getResults(wt, _obj, 2, True, TasConv.UnitType.typeThermalPower, resultsHeader)
            resultsHeader = resultsHeader + 1

        ElseIf isTypeHeatingGroup Then

            ' Heating, cooling and DHW collections share getCollectionProperties for their first
            ' rows. Each then adds a type-specific row, a return temperature row and one results
            ' column with selector 4.
            Dim hcol As TPD.HeatingGroup = TryCast(_component, TPD.HeatingGroup)

            _obj.Name = hcol.GetFullName
            _obj.ComponentType = RM.GetString("System_HeatingCollection") 'TPD.PlantComponent
            _obj.ComponentGUID = hcol.GUID
            _obj.ResultsSummary = True

            ' No increment follows the helper call, so the variable flow capacity row is written
            ' wherever getCollectionProperties leaves i.
            getCollectionProperties(hcol, _obj, i)

            _obj(i) = RM.GetString("System_VariableFlowCapacity")

            ' VariableFlowCapacity of zero shows No; any other value shows Yes.
            If hcol.VariableFlowCapacity = 0 Then
                _obj.ComponentPropertySet(i) = RM.GetString("System_No")
            Else
                _obj.ComponentPropertySet(i) = RM.GetString("System_Yes")
            End If
            i = i + 1

            _obj(i) = RM.GetString("System_MinimumReturnTemperature")
            setDoubleValue(hcol.MinimumReturnTemp, _obj, i, TasConv.UnitType.typeTemperature)
            i = i + 1

            _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_HeatingDemand") '4th parameter boolean showElectrical
            getResults(hcol, _obj, 4, True, TasConv.UnitType.typeThermalPower, resultsHeader)
            resultsHeader = resultsHeader + 1

        ElseIf isTypeCoolingGroup Then

            ' The cooling collection mirrors the heating one, but reports a maximum return
            ' temperature instead of a minimum.
            Dim cCol As TPD.CoolingGroup = TryCast(_component, TPD.CoolingGroup)


            _obj.Name = cCol.GetFullName 'TPD.Plantcomponent
            _obj.ComponentType = RM.GetString("System_CoolingCollection") 'TPD.PlantComponent
            _obj.ComponentGUID = cCol.GUID 'TPD.plantcomponent
            _obj.ResultsSummary = True

            getCollectionProperties(cCol, _obj, i)

            _obj(i) = RM.GetString("System_VariableFlowCapacity")

            If cCol.VariableFlowCapacity = 0 Then
                _obj.ComponentPropertySet(i) = RM.GetString("System_No")
            Else
                _obj.ComponentPropertySet(i) = RM.GetString("System_Yes")
            End If
            i = i + 1

            _obj(i) = RM.GetString("System_MaximumReturnTemp")

            setDoubleValue(cCol.MaximumReturnTemp, _obj, i, TasConv.UnitType.typeTemperature)
            i = i + 1

            _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_CoolingDemand") '4th parameter boolean showElectrical
            getResults(cCol, _obj, 4, True, TasConv.UnitType.typeThermalPower, resultsHeader)
            resultsHeader = resultsHeader + 1
        ElseIf isTypeDHWGroup Then

            ' The DHW collection replaces the variable flow capacity row with a load distribution
            ' row, then adds the minimum return temperature.
            Dim dhw As TPD.DHWGroup = TryCast(_component, TPD.DHWGroup)


            _obj.Name = dhw.GetFullName 'TPD.Plantcomponent
            _obj.ComponentType = RM.GetString("System_DHWCollection") 'TPD.PlantComponent
            _obj.ComponentGUID = dhw.GUID 'TPD.plantcomponent
            _obj.ResultsSummary = True

            getCollectionProperties(dhw, _obj, i)

            _obj(i) = RM.GetString("System_LoadDistribution")
            ' Daily and Even are matched explicitly; every other LoadDistribution value is
            ' reported as Normal.
            If dhw.LoadDistribution = TPD.tpdLoadDistribution.tpdLoadDistributionDaily Then
                _obj.ComponentPropertySet(i) = RM.GetString("System_Daily")
            ElseIf dhw.LoadDistribution = TPD.tpdLoadDistribution.tpdLoadDistributionEven Then
                _obj.ComponentPropertySet(i) = RM.GetString("System_Even")
            Else
                _obj.ComponentPropertySet(i) = RM.GetString("System_Normal")
            End If
            i = i + 1

            _obj(i) = RM.GetString("System_MinimumReturnTemperature")

            setDoubleValue(dhw.MinimumReturnTemp, _obj, i, TasConv.UnitType.typeTemperature)
            i = i + 1

            _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_DHWDemand") '4th parameter boolean showElectrical
            getResults(dhw, _obj, 4, True, TasConv.UnitType.typeThermalPower, resultsHeader)
            resultsHeader = resultsHeader + 1
        ElseIf isTypeRefrigerantGroup Then

            ' Refrigerant groups write one row, pipe length through modifierCheck, and two results
            ' columns with selectors 2 and 3.
            Dim rg As TPD.RefrigerantGroup = TryCast(_component, TPD.RefrigerantGroup)


            _obj.Name = rg.GetFullName 'TPD.Plantcomponent
            _obj.ComponentType = RM.GetString("System_RefrigerantGroup") 'TPD.PlantComponent
            _obj.ComponentGUID = rg.GUID 'TPD.plantcomponent
            _obj.ResultsSummary = True

            _obj(i) = RM.GetString("System_PipeLength")

            modifierCheck(rg.PipeLength, _obj, i, TasConv.UnitType.typeDistance)
            i = i + 1

            ' The heating demand heading here goes with selector 2, while heat pumps pair the same
            ' heading with selector 1 or 4.
            _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_HeatingDemand") '4th parameter boolean showElectrical
            getResults(rg, _obj, 2, True, TasConv.UnitType.typeThermalPower, resultsHeader)
            resultsHeader = resultsHeader + 1

            _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_CoolingDemand") '4th parameter boolean showElectrical
            getResults(rg, _obj, 3, True, TasConv.UnitType.typeThermalPower, resultsHeader)
            resultsHeader = resultsHeader + 1

        ElseIf isTypeFuelGroup Then

            ' Fuel collections write one fuel source row from slot 1 and one fuel demand column
            ' with selector 4.
            Dim fc As TPD.FuelGroup = TryCast(_component, TPD.FuelGroup)

            _obj.Name = fc.GetFullName 'TPD.Plantcomponent
            _obj.ComponentType = RM.GetString("System_FuelCollection") 'TPD.PlantComponent
            _obj.ComponentGUID = fc.GUID 'TPD.plantcomponent
            _obj.ResultsSummary = True

            _obj(i) = RM.GetString("System_FuelSource")
            getFuelSource(fc, _obj, i, 1)
            i = i + 1

            _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_FuelDemand") '4th parameter boolean showElectrical
            getResults(fc, _obj, 4, True, TasConv.UnitType.typeThermalPower, resultsHeader)
            resultsHeader = resultsHeader + 1

        ElseIf isTypeElectricalGroup Then

            ' Electrical collections write the electrical source at row 0 and the group type at
            ' row 1, then one demand column.
            Dim ecol As TPD.ElectricalGroup = TryCast(_component, TPD.ElectricalGroup)

            _obj.Name = ecol.GetFullName 'TPD.Plantcomponent
            _obj.ComponentType = RM.GetString("System_ElectricalCollection") 'TPD.PlantComponent
            _obj.ComponentGUID = ecol.GUID 'TPD.plantcomponent
            _obj.ResultsSummary = True

            _obj(i) = RM.GetString("System_ElectricalSource")
            getFuelSource(ecol, _obj, i, 1)

            i = i + 1

            _obj(i) = RM.GetString("System_Type")
            ' Five group types are mapped to labels. Any other value leaves only the label on row
            ' 1, though i still advances.
            Select Case ecol.ElectricalGroupType
                Case TPD.tpdElectricalGroupType.tpdElectricalGroupFans
                    _obj.ComponentPropertySet(i) = RM.GetString("System_Fans")
                Case TPD.tpdElectricalGroupType.tpdElectricalGroupEquipment
                    _obj.ComponentPropertySet(i) = RM.GetString("System_Equipment")
                Case TPD.tpdElectricalGroupType.tpdElectricalGroupHeating
                    _obj.ComponentPropertySet(i) = RM.GetString("System_Heating")
                Case TPD.tpdElectricalGroupType.tpdElectricalGroupLighting
                    _obj.ComponentPropertySet(i) = RM.GetString("System_Lighting")
                Case TPD.tpdElectricalGroupType.tpdElectricalGroupNone
                    _obj.ComponentPropertySet(i) = RM.GetString("System_None")
            End Select

            i = i + 1

            ' The electrical collection's single column uses selector 4, like the heating,
            ' cooling, DHW and fuel collections.
            _obj.ComponentResultsHeaderSet(resultsHeader) = RM.GetString("System_ElectricalDemand") '4th parameter boolean showElectrical
            getResults(ecol, _obj, 4, True, TasConv.UnitType.typeThermalPower, resultsHeader)
            resultsHeader = resultsHeader + 1
        End If
    End Sub

End Class
