' Builds one report record for an air-side system component from its properties and simulation
' results. The code picks a branch by the component's runtime type. That branch fills in the name,
' the localized type text, the GUID and whether a results summary applies. It then writes property
' rows and results columns in a fixed order. Each property row is a label set through the record's
' default indexer, with its value written by a shared helper or directly through
' ComponentPropertySet. Two local counters track the next free property row and the next free
' results column, so an optional row shifts every row after it. Some branches read back a value a
' helper has already written to decide what comes next.
Imports CYDAFEN.ReportGenerator.Data.Enumerations
Imports CYDAFEN.ReportGenerator.Data.Objects

Partial Class SystemsComponentMethods

  ''' <summary>
  ''' Rows and results columns are filled from index 0 on each call, because both counters are
  ''' local. A component whose type matches none of the branches leaves _obj unchanged.
  ''' </summary>
  Public Shared Sub SetAirSideComponentPropertiesData(ByRef _component As TPD.SystemComponent,
                                                      ByRef _obj As objTPDComponentData)

    ' lngcol is the next property row and lngResultsCol the next results column. Each branch
    ' advances them by hand, so every row that is added must move lngcol on exactly once, or the
    ' rows after it overwrite or skip a column.
    Dim lngcol, lngResultsCol As Integer

    lngcol = 0
    ' no of property columns
    lngResultsCol = 0
    ' no of results columns
    Dim ttyp As Boolean
    ' ttyp is always True, so each test of the form ttyp = TypeOf _component Is X just asks
    ' whether the component is an X. Only the first branch that matches runs.
    ttyp = True

    ' Heating coil rows are the schedule at 0 and the heating group at 1, with efficiency only
    ' when no heating group is set. With a group, MaxOffcoil is at 2, Setpoint at 3 and Duty at 4.
    ' Without one, Efficiency is at 2, MaxOffcoil at 3, Setpoint at 4 and Duty at 5.
    If ttyp = TypeOf (_component) Is TPD.HeatingCoil Then
      Dim component As TPD.HeatingCoil
      component = TryCast(_component, TPD.HeatingCoil)

      ' Every branch sets Name, ComponentType, GUID and ResultsSummary before it writes any row.
      ' All display text comes from the reportGlobals.RM resource lookup.
      _obj.Name = component.GetFullName()
      _obj.ComponentType = reportGlobals.RM.GetString("System_HeatingCoil")
      _obj.ComponentGUID = component.GUID
      _obj.ResultsSummary = True

      ' getAssignedSchedule fills column 0 with the schedule. Branches for types without a
      ' schedule put a different row at column 0 instead.
      getAssignedSchedule(component, _obj, lngcol)

      'Heatinggroup
      lngcol += 1
      ' Indexing _obj sets only the row label. The value for the same column is written by the
      ' call that follows.
      _obj(lngcol) = reportGlobals.RM.GetString("System_HeatingGroup")
      getAssignedCollection(component, _obj, lngcol)

      lngcol += 1
      ' Efficiency is listed only for a coil with no heating group. When a group is assigned, both
      ' the row and the increment inside this If are skipped, so MaxOffcoil moves up into the
      ' freed column.
      If component.getheatinggroup Is Nothing Then
        _obj(lngcol) = reportGlobals.RM.GetString("System_Efficiency")
        modifierCheck(component.Efficiency, _obj, lngcol)
        lngcol += 1
      End If

      'Now we handle the Offcoil and setpoint properties that all have modifiers.
      _obj(lngcol) = reportGlobals.RM.GetString("System_MaxOffcoil")
      ' There is no increment before this label, because the efficiency block above has already
      ' left lngcol on the next free column.
      modifierCheck(component.MaximumOffcoil, _obj, lngcol, TasConv.UnitType.typeTemperature)
      lngcol += 1

      ' checkForSetpointAndController gets the controller value tpd_fixed + 1 and the temperature
      ' unit, and fills this row's value. The Optimiser branch shows it can leave ControllerTemp
      ' or UsingModifier text there.
      _obj(lngcol) = reportGlobals.RM.GetString("System_Setpoint")
      ' named setp modifier
      checkForSetpointAndController(component, _obj, lngcol, TPD.tpdSystemController.tpd_fixed + 1, TasConv.UnitType.typeTemperature)
      lngcol += 1

      _obj(lngcol) = reportGlobals.RM.GetString("System_Duty")
      ' Duty is the last heating coil row, so lngcol is not advanced after it.
      reportSizedVariablesWithModifiers(component.Duty, _obj, lngcol, TasConv.UnitType.typeThermalPower)

      ' The coil has a single results column, 0. Its header is set first, and then getResults
      ' fills it from the LossGainIdx result, converted as thermal power.
      _obj.ComponentResultsHeaderSet(lngResultsCol) = reportGlobals.RM.GetString("System_HeatingLoad")
      getResults(component, _obj, resObjectIHeatingCoil.LossGainIdx, True, TasConv.UnitType.typeThermalPower, lngResultsCol)

    ElseIf ttyp = TypeOf (_component) Is TPD.CoolingCoil Then

      ' Every cooling coil row is unconditional, so each increment comes before its label. The
      ' order is schedule 0, cooling group 1, MinOffcoil 2, Setpoint 3, BypassFactor 4 and Duty 5.
      Dim component As TPD.CoolingCoil
      component = TryCast(_component, TPD.CoolingCoil)

      _obj.Name = component.GetFullName
      _obj.ComponentType = reportGlobals.RM.GetString("System_CoolingCoil")
      _obj.ComponentGUID = component.GUID
      _obj.ResultsSummary = True

      getAssignedSchedule(component, _obj, lngcol)

      'Coolinggroup
      lngcol += 1
      _obj(lngcol) = reportGlobals.RM.GetString("System_CoolingGroup")
      getAssignedCollection(component, _obj, lngcol)

      'Now we handle the Offcoil and setpoint properties that all have modifiers.
      lngcol += 1
      _obj(lngcol) = reportGlobals.RM.GetString("System_MinOffcoil")
      modifierCheck(component.MinimumOffcoil, _obj, lngcol, TasConv.UnitType.typeTemperature)

      lngcol += 1
      _obj(lngcol) = reportGlobals.RM.GetString("System_Setpoint")
      checkForSetpointAndController(component, _obj, lngcol, TPD.tpdSystemController.tpd_fixed + 1, TasConv.UnitType.typeTemperature)

      'Next we deal with the non modifier properties (enumerations or double with no modifier)

      lngcol += 1
      _obj(lngcol) = reportGlobals.RM.GetString("System_BypassFactor")
      ' modifierCheck is called here without a unit type, as it is for the efficiency and
      ' effectiveness rows elsewhere.
      modifierCheck(component.BypassFactor, _obj, lngcol)

      lngcol += 1
      _obj(lngcol) = reportGlobals.RM.GetString("System_Duty")
      reportSizedVariablesWithModifiers(component.Duty, _obj, lngcol, TasConv.UnitType.typeThermalPower)

      ' getResults fills results column 0 from LossGainIdx, and the sensible-load header is then
      ' set on that same column. The counter then moves to 1 for the latent header and the
      ' LakeHeatGainIdx data.
      getResults(component, _obj, resObjectICoolingCoil.LossGainIdx, True, TasConv.UnitType.typeThermalPower, lngResultsCol)

      _obj.ComponentResultsHeaderSet(lngResultsCol) = reportGlobals.RM.GetString("System_SensibleCoolingLoad")
      lngResultsCol += 1
      _obj.ComponentResultsHeaderSet(lngResultsCol) = reportGlobals.RM.GetString("System_LatentCoolingLoad")
      getResults(component, _obj, resObjectICoolingCoil.LakeHeatGainIdx, True, TasConv.UnitType.typeThermalPower, lngResultsCol)

    ElseIf ttyp = TypeOf (_component) Is TPD.DXCoil Then

      Dim component As TPD.DXCoil
      ' DX coil rows are the schedule at 0, the refrigerant group at 1, then heating and cooling
      ' setpoints at 2 and 3. An optional control-method row follows, then the offcoil, bypass and
      ' duty rows.
      component = TryCast(_component, TPD.DXCoil)

      _obj.Name = component.GetFullName()
      _obj.ComponentType = reportGlobals.RM.GetString("System_DxCoil")
      _obj.ComponentGUID = component.GUID
      _obj.ResultsSummary = True

      getAssignedSchedule(component, _obj, lngcol)

      'Refrigerantgroup
      lngcol += 1
      _obj(lngcol) = reportGlobals.RM.GetString("System_RefrigerantGroup")
      getAssignedCollection(component, _obj, lngcol)

      'Now we handle the setpoint properties that all have modifiers.

      lngcol += 1
      _obj(lngcol) = reportGlobals.RM.GetString("System_HeatingSetpoint")
      Dim lngArcCount As Integer
      ' The control-arc count for argument 2 decides the heating setpoint row. Any connected arc
      ' writes the ControllerTemp text; none writes the HeatingSetpoint modifier. The count is
      ' kept for the control-method test below.
      lngArcCount = component.getControlArcCount(2)

      If lngArcCount > 0 Then
        _obj.ComponentPropertySet(lngcol) = reportGlobals.RM.GetString("System_ControllerTemp")
      Else
        modifierCheck(component.HeatingSetpoint, _obj, lngcol, TasConv.UnitType.typeTemperature)
      End If

      lngcol += 1

      _obj(lngcol) = reportGlobals.RM.GetString("System_CoolingSetpoint")
      Dim lngArcCount2 As Integer
      ' This is the same test for the cooling setpoint, using argument 1 and the CoolingSetpoint
      ' modifier.
      lngArcCount2 = component.getControlArcCount(1)

      If lngArcCount2 > 0 Then
        _obj.ComponentPropertySet(lngcol) = reportGlobals.RM.GetString("System_ControllerTemp")
      Else
        modifierCheck(component.CoolingSetpoint, _obj, lngcol, TasConv.UnitType.typeTemperature)
      End If

      lngcol += 1

      ' The ControlMethod row appears only when at least one setpoint has a control arc. A
      ' ControlMethod other than the two handled values leaves the row with a label and no value.
      ' For example, heating arcs 0 and cooling arcs 2 put ControlMethod at 4 and MaxOffcoil at 5;
      ' with no arcs, MaxOffcoil is at 4.
      If lngArcCount > 0 Or lngArcCount2 > 0 Then

        _obj(lngcol) = reportGlobals.RM.GetString("System_ControlMethod")
        If component.ControlMethod = TPD.tpdCoolingControlMethod.tpdCoolingControlNormal Then
          _obj.ComponentPropertySet(lngcol) = reportGlobals.RM.GetString("System_PartloadOnly")
        ElseIf component.ControlMethod = TPD.tpdCoolingControlMethod.tpdCoolingControlOnOff Then
          _obj.ComponentPropertySet(lngcol) = reportGlobals.RM.GetString("System_OnOff")
        End If

        lngcol += 1

      End If

      _obj(lngcol) = reportGlobals.RM.GetString("System_MaxOffcoil")
      modifierCheck(component.MaximumOffcoil, _obj, lngcol, TasConv.UnitType.typeTemperature)

      lngcol += 1

      _obj(lngcol) = reportGlobals.RM.GetString("System_MinOffcoil")
      modifierCheck(component.MinimumOffcoil, _obj, lngcol, TasConv.UnitType.typeTemperature)

      lngcol += 1
      _obj(lngcol) = reportGlobals.RM.GetString("System_BypassFactor")
      modifierCheck(component.BypassFactor, _obj, lngcol)

      lngcol += 1
      ' The DX coil reports heating and cooling duty as two separate sized rows, both converted as
      ' thermal power.
      _obj(lngcol) = reportGlobals.RM.GetString("System_HeatingDuty")
      reportSizedVariablesWithModifiers(component.HeatingDuty, _obj, lngcol, TasConv.UnitType.typeThermalPower)

      lngcol += 1
      _obj(lngcol) = reportGlobals.RM.GetString("System_CoolingDuty")
      reportSizedVariablesWithModifiers(component.CoolingDuty, _obj, lngcol, TasConv.UnitType.typeThermalPower)

      'Use defs to reference correct Tpd results
      lngcol += 1
      _obj.ComponentResultsHeaderSet(lngResultsCol) = reportGlobals.RM.GetString("System_HeatingLoad")
      ' The results columns work out as follows. The HeatingLoad header and LossGain1 data go in
      ' column 0, then the counter moves to 1. LossGain2 data and then the SensibleCoolingLoad
      ' header go in column 1, then the counter moves to 2. The LatentCoolingLoad header and
      ' LakeHeatGain data go in column 2, giving three results columns in all.
      getResults(component, _obj, resObjectIDXCoil.LossGain1Idx, True, TasConv.UnitType.typeThermalPower, lngResultsCol)
      lngResultsCol += 1
      getResults(component, _obj, resObjectIDXCoil.LossGain2Idx, True, TasConv.UnitType.typeThermalPower, lngResultsCol)
      'True for dx coil and use defs to reference correct combination components and Tpd results
      _obj.ComponentResultsHeaderSet(lngResultsCol) = reportGlobals.RM.GetString("System_SensibleCoolingLoad")
      lngResultsCol += 1
      _obj.ComponentResultsHeaderSet(lngResultsCol) = reportGlobals.RM.GetString("System_LatentCoolingLoad")
      getResults(component, _obj, resObjectIDXCoil.LakeHeatGainIdx, True, TasConv.UnitType.typeThermalPower, lngResultsCol)

    ElseIf ttyp = TypeOf (_component) Is TPD.Fan Then

      'The only outstanding question is whether we need to deal with flow rates different by mode. I guess that the Fanrate does propagate back here, but to actually get different flowrates for different heating/cooling etc modes wou;d require further knowledge.

      Dim component As TPD.Fan
      ' Fan rows are the schedule at 0, the electrical group at 1 and design flow at 2. An
      ' optional minimum flow row follows, then efficiency, heat gain factor, part load and
      ' pressure.
      component = TryCast(_component, TPD.Fan)

      _obj.Name = component.GetFullName()
      _obj.ComponentType = reportGlobals.RM.GetString("System_Fan")
      _obj.ComponentGUID = component.GUID
      _obj.ResultsSummary = True

      getAssignedSchedule(component, _obj, lngcol)

      'Electricalgroup
      lngcol += 1
      _obj(lngcol) = reportGlobals.RM.GetString("System_ElectricalGroup")
      getAssignedCollection(component, _obj, lngcol)

      lngcol += 1
      _obj(lngcol) = reportGlobals.RM.GetString("System_DesignFlowRate")
      ' Fans, dampers and economisers report design flow through getFlowRate as a volume flow
      ' rate. The chilled beam branch uses mass flow rate instead.
      getFlowRate(component.DesignFlowRate, _obj, lngcol, TasConv.UnitType.typeVolumeFlowRate)

      lngcol += 1
      ' MinimumFlowRate is listed only when a control arc is connected for the design-minimum flow
      ' mode. Without one, OverallEfficiency moves up one column.
      If component.GetControlArcCount(TPD.tpdFlowCtrlMode.FlowCtrlDesign_Minimum_Rate) > 0 Then
        _obj(lngcol) = reportGlobals.RM.GetString("System_MinimumFlowRate")
        getFlowRate(component.MinimumFlowRate, _obj, lngcol, TasConv.UnitType.typeVolumeFlowRate)
        lngcol += 1
      End If

      _obj(lngcol) = reportGlobals.RM.GetString("System_OverallEfficiency")
      modifierCheck(component.OverallEfficiency, _obj, lngcol)

      lngcol += 1
      _obj(lngcol) = reportGlobals.RM.GetString("System_HeatGainFactor")
      ' HeatGainFactor is stored as the raw property value, with no unit conversion and no
      ' modifier check.
      _obj.ComponentPropertySet(lngcol) = component.HeatGainFactor

      lngcol += 1
      _obj(lngcol) = reportGlobals.RM.GetString("System_Partload")
      ' The part-load row always holds the fixed UsingModifier text; no fan property is read for
      ' it.
      _obj.ComponentPropertySet(lngcol) = reportGlobals.RM.GetString("System_UsingModifier")

      lngcol += 1
      _obj(lngcol) = reportGlobals.RM.GetString("System_Pressure")
      Dim tasunit As TasConv.TasUnit
      tasunit = New TasConv.TasUnitClass
      ' A TasUnit is set up with the stored pressure and the pressure unit type, and GetDisplayVal
      ' returns the value in display units. That value is rounded to 2 decimals with Math.Round's
      ' default round-half-to-even rule, and a space and the unit string are appended. For
      ' example, a display value of 123.456 becomes 123.46 followed by the unit string.
      tasunit.Init(component.Pressure, TasConv.UnitType.typePressure)

      _obj.ComponentPropertySet(lngcol) = String.Format("{0} {1}", Math.Round(tasunit.GetDisplayVal(), 2).ToString, tasunit.GetUnitString())

      lngcol += 1

      _obj.ComponentResultsHeaderSet(lngResultsCol) = reportGlobals.RM.GetString("System_Load")
      getResults(component, _obj, resObjectIFan.FanLoadIdx, True, TasConv.UnitType.typeThermalPower, lngResultsCol)
      ' The fan has one results column: the fan load at 0.
      lngResultsCol = lngResultsCol + 1

    ElseIf ttyp = TypeOf (_component) Is TPD.Damper Then

      Dim component As TPD.Damper
      ' Dampers set ResultsSummary to False and write no results. Their rows are the schedule at
      ' 0, design flow at 1, an optional minimum flow row, then the design pressure drop.
      component = TryCast(_component, TPD.Damper)
      'The only outstanding question is whether we need to deal with flow rates different by mode. I guess that the Fanrate does propagate back here, but to actually get different flowrates for different heating/cooling etc modes wou;d require further knowledge.
      _obj.Name = component.GetFullName()
      _obj.ComponentType = reportGlobals.RM.GetString("System_Damper")
      _obj.ComponentGUID = component.GUID
      _obj.ResultsSummary = False

      getAssignedSchedule(component, _obj, lngcol)

      lngcol += 1
      _obj(lngcol) = reportGlobals.RM.GetString("System_DesignFlowRate")
      getFlowRate(component.DesignFlowRate, _obj, lngcol, TasConv.UnitType.typeVolumeFlowRate)

      lngcol += 1
      If component.GetControlArcCount(TPD.tpdFlowCtrlMode.FlowCtrlDesign_Minimum_Rate) > 0 Then
        _obj(lngcol) = reportGlobals.RM.GetString("System_MinimumFlowRate")
        getFlowRate(component.MinimumFlowRate, _obj, lngcol, TasConv.UnitType.typeVolumeFlowRate)
        lngcol += 1
      End If

      'pressuredrop (no modifier)
      designPressureDrop(component.DesignPressureDrop, _obj, lngcol)

      ' designPressureDrop writes its row at the current column, and this increment moves past it.
      lngcol += 1

    ElseIf ttyp = TypeOf (_component) Is TPD.Optimiser Then

      Dim component As TPD.Optimiser
      ' Economiser rows are the schedule at 0, an optional mode-when-off row, design flow, minimum
      ' fresh air, pressure drop and control method. No results are written.
      component = TryCast(_component, TPD.Optimiser)
      'The only outstanding question is whether we need to deal with flow rates different by mode. I guess that the Fanrate does propagate back here, but to actually get different flowrates for different heating/cooling etc modes wou;d require further knowledge.
      _obj.Name = component.GetFullName
      _obj.ComponentType = reportGlobals.RM.GetString("System_AirSideEconomiser")
      _obj.ComponentGUID = component.GUID
      _obj.ResultsSummary = False

      getAssignedSchedule(component, _obj, lngcol)

      lngcol += 1
      ' This reads back the schedule text that getAssignedSchedule wrote at column 0. The
      ' ModeWhenOff row is added only when that text is not AlwaysOn. A ScheduleMode other than
      ' the three handled values leaves the row without a value.
      If _obj.ComponentPropertyRead(lngcol - 1) <> reportGlobals.RM.GetString("System_AlwaysOn") Then
        _obj(lngcol) = reportGlobals.RM.GetString("System_ModeWhenOff")
        If component.ScheduleMode = TPD.tpdOptimiserScheduleMode.tpdOptimiserScheduleRecirc Then
          _obj.ComponentPropertySet(lngcol) = reportGlobals.RM.GetString("System_RecircOnly")
        ElseIf component.ScheduleMode = TPD.tpdOptimiserScheduleMode.tpdOptimiserScheduleThrough Then
          _obj.ComponentPropertySet(lngcol) = reportGlobals.RM.GetString("System_FreshAirOnly")
        ElseIf component.ScheduleMode = TPD.tpdOptimiserScheduleMode.tpdOptimiserScheduleNoMinimum Then
          _obj.ComponentPropertySet(lngcol) = reportGlobals.RM.GetString("System_NoMinimumFreshAir")
        End If
        lngcol += 1
      End If

      'design flowrate modifier
      _obj(lngcol) = reportGlobals.RM.GetString("System_DesignFlowRate")
      getFlowRate(component.DesignFlowRate, _obj, lngcol, TasConv.UnitType.typeVolumeFlowRate)
      lngcol += 1

      'minimum fresh air rate modifier
      _obj(lngcol) = reportGlobals.RM.GetString("System_MinimumFreshAir")
      ' Minimum fresh air goes through getFlowRate as a volume flow rate, like design flow.
      getFlowRate(component.MinFreshAirRate, _obj, lngcol, TasConv.UnitType.typeVolumeFlowRate)
      lngcol += 1

      'pressuredrop (no modifier)
      designPressureDrop(component.DesignPressureDrop, _obj, lngcol)
      lngcol += 1

      'Control type enumeration

      '( "Partload", "OnOff", "Optimisation")

      _obj(lngcol) = reportGlobals.RM.GetString("System_ControlMethod")
      ' OP_NOOPTIMISATION is reported directly. Otherwise checkForSetpointAndController fills the
      ' row first and its value is read back. Anything other than the ControllerTemp or
      ' UsingModifier text is replaced by Optimisation, so a plain setpoint value never stays in
      ' this row.
      If component.Flags = TPD.tpdOptimiserFlags.OP_NOOPTIMISATION Then
        _obj.ComponentPropertySet(lngcol) = reportGlobals.RM.GetString("System_NoOptimisation")
      Else
        checkForSetpointAndController(component, _obj, lngcol, TPD.tpdSystemController.tpd_fixed + 1, TasConv.UnitType.typeTemperature)
        If _obj.ComponentPropertyRead(lngcol) <> reportGlobals.RM.GetString("System_ControllerTemp") And _obj.ComponentPropertyRead(lngcol) <> reportGlobals.RM.GetString("System_UsingModifier") Then
          _obj.ComponentPropertySet(lngcol) = reportGlobals.RM.GetString("System_Optimisation")
        End If

      End If

      lngcol += 1

    ElseIf ttyp = TypeOf (_component) Is TPD.SteamHumidifier Then

      Dim component As TPD.SteamHumidifier
      ' Steam humidifier rows are schedule 0, electrical group 1, water supply temperature 2,
      ' setpoint 3 as a percentage and duty 4 in humidity-ratio units. Each increment follows its
      ' row.
      component = TryCast(_component, TPD.SteamHumidifier)
      _obj.Name = component.GetFullName()
      _obj.ComponentType = reportGlobals.RM.GetString("System_SteamHumidifier")
      _obj.ComponentGUID = component.GUID
      _obj.ResultsSummary = True

      getAssignedSchedule(component, _obj, lngcol)
      lngcol += 1

      _obj(lngcol) = reportGlobals.RM.GetString("System_ElectricalGroup")
      getAssignedCollection(component, _obj, lngcol)
      lngcol += 1

      _obj(lngcol) = reportGlobals.RM.GetString("System_WaterSupplyTemperature")
      modifierCheck(component.WaterSupplyTemp, _obj, lngcol, TasConv.UnitType.typeTemperature)
      lngcol += 1

      _obj(lngcol) = reportGlobals.RM.GetString("System_Setpoint")
      checkForSetpointAndController(component, _obj, lngcol, TPD.tpdSystemController.tpd_fixed + 1, TasConv.UnitType.typePercentage)
      lngcol += 1

      _obj(lngcol) = reportGlobals.RM.GetString("System_Duty")
      reportSizedVariablesWithModifiers(component.Duty, _obj, lngcol, TasConv.UnitType.typeHumidityRatio)
      lngcol += 1

      _obj.ComponentResultsHeaderSet(lngResultsCol) = reportGlobals.RM.GetString("System_Load")
      ' The load goes in results column 0 from ElectricTrackingIdx, and water use in column 1 from
      ' HumidifierMoistureIdx. The water-use call passes False and a mass unit, where the power
      ' results pass True.
      getResults(component, _obj, resObjectISteamHumidifier.ElectricTrackingIdx, True, TasConv.UnitType.typeThermalPower, lngResultsCol)
      lngResultsCol += 1

      _obj.ComponentResultsHeaderSet(lngResultsCol) = reportGlobals.RM.GetString("System_WaterUse")
      getResults(component, _obj, resObjectISteamHumidifier.HumidifierMoistureIdx, False, TasConv.UnitType.typeMass, lngResultsCol)
      lngResultsCol += 1

    ElseIf ttyp = TypeOf (_component) Is TPD.SprayHumidifier Then

      Dim component As TPD.SprayHumidifier
      component = TryCast(_component, TPD.SprayHumidifier)
      Dim user As TasConv.UnitType

      _obj.Name = component.GetFullName()

      _obj.ComponentGUID = component.GUID
      _obj.ResultsSummary = True

      ' When Flags equals SPRAYHUM_HUMIDIFIER the component is named a spray humidifier; any other
      ' value names it a direct evaporative cooler.
      If component.Flags = TPD.tpdSprayHumidifierModes.SPRAYHUM_HUMIDIFIER Then
        _obj.ComponentType = reportGlobals.RM.GetString("System_SprayHumidifier")

      Else
        _obj.ComponentType = reportGlobals.RM.GetString("System_DirectEvaporativeCooler") ' description change
      End If

      getAssignedSchedule(component, _obj, lngcol)

      lngcol += 1
      _obj(lngcol) = reportGlobals.RM.GetString("System_ElectricalGroup")
      getAssignedCollection(component, _obj, lngcol)

      lngcol += 1
      ' user holds the setpoint unit: a percentage in humidifier mode and a temperature otherwise.
      ' It is then passed to checkForSetpointAndController.
      If component.Flags = TPD.tpdSprayHumidifierModes.SPRAYHUM_HUMIDIFIER Then
        user = TasConv.UnitType.typePercentage
      Else
        user = TasConv.UnitType.typeTemperature
      End If

      _obj(lngcol) = reportGlobals.RM.GetString("System_Setpoint")
      checkForSetpointAndController(component, _obj, lngcol, TPD.tpdSystemController.tpd_fixed + 1, user)

      lngcol += 1
      _obj(lngcol) = reportGlobals.RM.GetString("System_Effectiveness")
      modifierCheck(component.Effectiveness, _obj, lngcol)
      lngcol += 1

      _obj(lngcol) = reportGlobals.RM.GetString("System_WaterFlowCapacity")
      ' WaterFlowCapacity and TankVolume pass an extra True to reportSizedVariablesWithModifiers,
      ' which the other sized rows omit.
      reportSizedVariablesWithModifiers(component.WaterFlowCapacity, _obj, lngcol, TasConv.UnitType.typeMassFlowRate, True)
      lngcol += 1

      _obj(lngcol) = reportGlobals.RM.GetString("System_ElectricalLoad")
      modifierCheck(component.ElectricalLoad, _obj, lngcol)
      lngcol += 1

      ' The tank volume and tank purge rows are added only when Flags equals 1, compared as a
      ' plain number rather than against a named mode.
      If component.Flags = 1 Then
        _obj(lngcol) = reportGlobals.RM.GetString("System_TankVolume")
        reportSizedVariablesWithModifiers(component.TankVolume, _obj, lngcol, TasConv.UnitType.typeVolume, True)
        lngcol += 1
        _obj(lngcol) = reportGlobals.RM.GetString("System_TankPurge")
        ' A TankHours value of 0 is shown as the TankNotPurged text; any other value is stored as
        ' the number itself.
        If component.TankHours = 0 Then
          _obj.ComponentPropertySet(lngcol) = reportGlobals.RM.GetString("System_TankNotPurged")
        Else
          _obj.ComponentPropertySet(lngcol) = component.TankHours
        End If
        lngcol += 1
      End If

      _obj.ComponentResultsHeaderSet(lngResultsCol) = reportGlobals.RM.GetString("System_WaterUse")
      ' The spray humidifier has three results columns: water use at 0, cooling load at 1 and
      ' electrical load at 2.
      getResults(component, _obj, resObjectISprayhumidifier.sprayHumidifierFreshwaterUse, False, TasConv.UnitType.typeMass, lngResultsCol)
      lngResultsCol += 1

      _obj.ComponentResultsHeaderSet(lngResultsCol) = reportGlobals.RM.GetString("System_CoolingLoad")
      getResults(component, _obj, resObjectISprayhumidifier.sprayHumidifierLakeHeatGain, True, TasConv.UnitType.typeThermalPower, lngResultsCol)
      lngResultsCol += 1

      _obj.ComponentResultsHeaderSet(lngResultsCol) = reportGlobals.RM.GetString("System_ElectricalLoad")
      getResults(component, _obj, resObjectISprayhumidifier.sprayHumidifierElecLoad, True, TasConv.UnitType.typeThermalPower, lngResultsCol)
      lngResultsCol += 1

    ElseIf ttyp = TypeOf (_component) Is TPD.LoadComponent Then

      Dim component As TPD.LoadComponent
      ' Load components have no schedule, so the collection row takes column 0 and the load row
      ' column 1. The single results column holds the load.
      component = TryCast(_component, TPD.LoadComponent)

      _obj.Name = component.GetFullName()
      _obj.ComponentType = reportGlobals.RM.GetString("System_LoadComp")
      _obj.ComponentGUID = component.GUID
      _obj.ResultsSummary = True

      'No schedule etc
      _obj(lngcol) = reportGlobals.RM.GetString("System_Collection")
      getAssignedCollection(component, _obj, lngcol)

      lngcol += 1
      _obj(lngcol) = reportGlobals.RM.GetString("System_Load")
      modifierCheck(component.Load, _obj, lngcol, TasConv.UnitType.typeThermalPower)

      lngcol += 1

      _obj.ComponentResultsHeaderSet(lngResultsCol) = reportGlobals.RM.GetString("System_Load")
      getResults(component, _obj, resObjectILoad.LoadLoadIdx, True, TasConv.UnitType.typeThermalPower, lngResultsCol)
      lngResultsCol += 1

    ElseIf ttyp = TypeOf (_component) Is TPD.Exchanger Then

      Dim com As TPD.Exchanger
      ' Exchangers report no results. The schedule goes at 0 and the sensible-efficiency method
      ' row at 1.
      com = TryCast(_component, TPD.Exchanger)

      _obj.Name = com.GetFullName()
      _obj.ComponentType = reportGlobals.RM.GetString("System_Exchanger")
      _obj.ComponentGUID = com.GUID
      _obj.ResultsSummary = False

      getAssignedSchedule(com, _obj, lngcol)
      lngcol += 1

      _obj(lngcol) = reportGlobals.RM.GetString("System_SensibleEffMethod")
      ' For the efficiency method, the method text goes on the current row and the
      ' SensibleEfficiency label and value on the next, addressed as lngcol + 1. lngcol then jumps
      ' by 2. For example, the method row is 1, efficiency is 2 and the latent method row is 3.
      If com.ExchCalcType = TPD.tpdExchangerCalcMethod.tpdExchangerCalcEfficiency Then

        _obj.ComponentPropertySet(lngcol) = reportGlobals.RM.GetString("System_Efficiency")

        _obj(lngcol + 1) = reportGlobals.RM.GetString("System_SensibleEfficiency")
        modifierCheck(com.SensibleEfficiency, _obj, lngcol + 1)
        lngcol += 2

      ElseIf com.ExchCalcType = TPD.tpdExchangerCalcMethod.tpdExchangerCalcNTU Then
        ' The NTU method hands off to getExchangerNTUProperties and does not advance lngcol here.
        ' The latent method row goes at whatever column lngcol holds after that call.
        getExchangerNTUProperties(com, _obj, lngcol)

      ElseIf com.ExchCalcType = TPD.tpdExchangerCalcMethod.ExchCalcNTU_Rating Then
        ' For the NTU rating method, the method row shows the Duty text, followed by a Duty row
        ' converted as thermal power and a BypassFactor row. This modifierCheck call passes an
        ' extra False that the other calls omit.
        _obj.ComponentPropertySet(lngcol) = reportGlobals.RM.GetString("System_Duty")

        lngcol += 1
        _obj(lngcol) = reportGlobals.RM.GetString("System_Duty")
        modifierCheck(com.Duty, _obj, lngcol, TasConv.UnitType.typeThermalPower, False)

        lngcol += 1
        _obj(lngcol) = reportGlobals.RM.GetString("System_BypassFactor")
        modifierCheck(com.BypassFactor, _obj, lngcol)

        lngcol += 1
      End If

      _obj(lngcol) = reportGlobals.RM.GetString("System_LatentEffMethod")
      ' ExchLatRelHumEff selects enthalpy wording for both the method value and the efficiency
      ' label; every other latent type uses humidity-ratio wording. In both cases LatentEfficiency
      ' fills the second of the two rows.
      If com.ExchLatType = TPD.tpdExchangerLatentType.ExchLatRelHumEff Then
        _obj.ComponentPropertySet(lngcol) = reportGlobals.RM.GetString("System_Enthalpy")
        lngcol += 1
        _obj(lngcol) = reportGlobals.RM.GetString("System_EnthalpyEff")
      Else
        _obj.ComponentPropertySet(lngcol) = reportGlobals.RM.GetString("System_HumidityRatio")
        lngcol += 1
        _obj(lngcol) = reportGlobals.RM.GetString("System_LatentEff")
      End If

      'And we will add the latent efficiency modifier
      modifierCheck(com.LatentEfficiency, _obj, lngcol)
      lngcol += 1

      'First off, we will check whether we have a setpoint.
      _obj(lngcol) = reportGlobals.RM.GetString("System_Setpoint")
      ' The setpoint is shown through checkForSetpointAndController when the setpoint method is on
      ' or a control arc exists for the design-minimum flow mode; otherwise the row reads Off. Or
      ' evaluates both sides, so GetControlArcCount runs even when the method is on.
      If com.SetpointMethod = TPD.tpdSetpointMethod.tpdSetpointOn Or com.GetControlArcCount(TPD.tpdFlowCtrlMode.FlowCtrlDesign_Minimum_Rate) > 0 Then
        checkForSetpointAndController(com, _obj, lngcol, TPD.tpdSystemController.tpd_fixed + 1, TasConv.UnitType.typeTemperature)
      Else
        _obj.ComponentPropertySet(lngcol) = reportGlobals.RM.GetString("System_Off")
      End If
      lngcol += 1

      _obj(lngcol) = reportGlobals.RM.GetString("System_ElectricalGroup")
      getAssignedCollection(com, _obj, lngcol)
      lngcol += 1
      _obj(lngcol) = reportGlobals.RM.GetString("System_ElectricalLoad")
      modifierCheck(com.ElectricalLoad, _obj, lngcol)
      lngcol += 1

      _obj(lngcol) = reportGlobals.RM.GetString("System_HeatingOnly")
      ' The HeatingOnly and AdjustSetpointForEconomiser labels go on this row and the next. The
      ' four flag combinations map to Yes/No pairs for them, and a Flags value outside those four
      ' leaves both rows without values.
      _obj(lngcol + 1) = reportGlobals.RM.GetString("System_AdjustSetpointForEconomiser")

      Select Case com.Flags
        Case TPD.tpdExchangerFlags.HEATEXCH_COOLING_OFF_HEATING_OFF_OPTIMUM_OFF
          _obj.ComponentPropertySet(lngcol) = reportGlobals.RM.GetString("System_No")
          _obj.ComponentPropertySet(lngcol + 1) = reportGlobals.RM.GetString("System_No")
        Case TPD.tpdExchangerFlags.HEATEXCH_COOLING_OFF_HEATING_ON_OPTIMUM_OFF
          _obj.ComponentPropertySet(lngcol) = reportGlobals.RM.GetString("System_Yes")
          _obj.ComponentPropertySet(lngcol + 1) = reportGlobals.RM.GetString("System_No")
        Case TPD.tpdExchangerFlags.HEATEXCH_COOLING_OFF_HEATING_OFF_OPTIMUM_ON
          _obj.ComponentPropertySet(lngcol) = reportGlobals.RM.GetString("System_No")
          _obj.ComponentPropertySet(lngcol + 1) = reportGlobals.RM.GetString("System_Yes")
        Case TPD.tpdExchangerFlags.HEATEXCH_COOLING_OFF_HEATING_ON_OPTIMUM_ON
          _obj.ComponentPropertySet(lngcol) = reportGlobals.RM.GetString("System_Yes")
          _obj.ComponentPropertySet(lngcol + 1) = reportGlobals.RM.GetString("System_Yes")
      End Select
      ' Only one increment follows the two rows just written, and no further exchanger row is
      ' added after it.
      lngcol += 1

    ElseIf ttyp = TypeOf (_component) Is TPD.DesiccantWheel Then

      Dim com As TPD.DesiccantWheel
      ' Desiccant wheels write only properties. The schedule goes at 0, then six modifier rows at
      ' 1 to 6, the heat-exchanger setpoint at 7, the electrical group at 8 and the electrical
      ' load at 9.
      com = TryCast(_component, TPD.DesiccantWheel)

      _obj.Name = com.GetFullName()
      _obj.ComponentType = reportGlobals.RM.GetString("System_DesiccantWheel")
      _obj.ComponentGUID = com.GUID
      _obj.ResultsSummary = False

      getAssignedSchedule(com, _obj, lngcol)
      lngcol += 1

      'Modifier Properties

      _obj(lngcol) = reportGlobals.RM.GetString("System_SensibleEfficiency")
      modifierCheck(com.SensibleEfficiency, _obj, lngcol)
      lngcol += 1

      _obj(lngcol) = reportGlobals.RM.GetString("System_Reactivation")
      modifierCheck(com.Reactivation, _obj, lngcol)
      lngcol += 1

      _obj(lngcol) = reportGlobals.RM.GetString("System_MinimumRH")
      modifierCheck(com.MinimumRH, _obj, lngcol, TasConv.UnitType.typePercentage)
      lngcol += 1

      _obj(lngcol) = reportGlobals.RM.GetString("System_MaxRH")
      modifierCheck(com.MaximumRH, _obj, lngcol, TasConv.UnitType.typePercentage)
      lngcol += 1

      _obj(lngcol) = reportGlobals.RM.GetString("System_HeatExSensEff")
      modifierCheck(com.SensibleHEEfficiency, _obj, lngcol)
      lngcol += 1

      _obj(lngcol) = reportGlobals.RM.GetString("System_HeatExLatEff")
      modifierCheck(com.LatentHEEfficiency, _obj, lngcol)
      lngcol += 1

      _obj(lngcol) = reportGlobals.RM.GetString("System_HESetpoint")
      ' The heat-exchanger setpoint value is shown only when HESetpointMethod is on; otherwise the
      ' row reads Off.
      If com.HESetpointMethod = TPD.tpdSetpointMethod.tpdSetpointOn Then
        modifierCheck(com.HESetpoint, _obj, lngcol, TasConv.UnitType.typeTemperature)
      Else
        _obj.ComponentPropertySet(lngcol) = reportGlobals.RM.GetString("System_Off")
      End If

      lngcol += 1

      _obj(lngcol) = reportGlobals.RM.GetString("System_ElectricalGroup")
      getAssignedCollection(com, _obj, lngcol)

      lngcol += 1
      _obj(lngcol) = reportGlobals.RM.GetString("System_ElectricalLoad")
      modifierCheck(com.ElectricalLoad, _obj, lngcol)
      lngcol += 1

      'No results

    ElseIf ttyp = TypeOf (_component) Is TPD.Radiator Then

      Dim com As TPD.Radiator
      ' Radiators follow the heating-coil pattern without the offcoil and setpoint rows. With a
      ' heating group, Duty is at 2; without one, Efficiency is at 2 and Duty at 3. Heating load
      ' is the single results column.
      com = TryCast(_component, TPD.Radiator)
      _obj.Name = com.GetFullName()
      _obj.ComponentType = reportGlobals.RM.GetString("System_Rad")
      _obj.ComponentGUID = com.GUID
      _obj.ResultsSummary = True

      'Schedule

      getAssignedSchedule(com, _obj, lngcol)

      'Heatinggroup

      lngcol += 1
      _obj(lngcol) = reportGlobals.RM.GetString("System_HeatingGroup")
      getAssignedCollection(com, _obj, lngcol)

      lngcol += 1
      If com.getheatinggroup Is Nothing Then
        _obj(lngcol) = reportGlobals.RM.GetString("System_Efficiency")
        modifierCheck(com.Efficiency, _obj, lngcol)

        lngcol += 1

      End If

      _obj(lngcol) = reportGlobals.RM.GetString("System_Duty")
      reportSizedVariablesWithModifiers(com.Duty, _obj, lngcol, TasConv.UnitType.typeThermalPower)

      lngcol += 1

      _obj.ComponentResultsHeaderSet(lngResultsCol) = reportGlobals.RM.GetString("System_HeatingLoad")
      getResults(com, _obj, resObjectIRadiator.LossGainIdx, True, TasConv.UnitType.typeThermalPower, lngResultsCol)
      lngResultsCol += 1

    ElseIf ttyp = TypeOf (_component) Is TPD.FanCoilUnit Then

      'no more code as all properties for this piece of kit are hidden
      Call setFancoilAndDXCoilUnitProperties(TryCast(_component, TPD.FanCoilUnit), _obj, lngcol, lngResultsCol, TasConv.UnitType.typeThermalPower, TasConv.UnitType.typeDimensionless, TasConv.UnitType.typeDimensionless, TasConv.UnitType.typeThermalPower, TasConv.UnitType.typeThermalPower, True)

    ElseIf ttyp = TypeOf (_component) Is TPD.DXCoilUnit Then

      'no more code as all properties for this piece of kit are hidden
      Call setFancoilAndDXCoilUnitProperties(TryCast(_component, TPD.DXCoilUnit), _obj, lngcol, lngResultsCol, TasConv.UnitType.typeThermalPower, TasConv.UnitType.typeDimensionless, TasConv.UnitType.typeDimensionless, TasConv.UnitType.typeThermalPower, TasConv.UnitType.typeThermalPower, False)

    ElseIf ttyp = TypeOf (_component) Is TPD.ChilledBeam Then

      'Support chilled beams
      Const SENSIBLE_COOLING_SUPPLY_LOSS_GAIN_RESULT_INDEX As Integer = 1
      ' These literal indices, together with the sensible index 1 above, are passed straight to
      ' getResults for the sensible, latent and heating supply results.
      Const LATENT_COOLING_SUPPLY_LOSS_GAIN_RESULT_INDEX As Integer = 2
      Const HEATING_SUPPLY_LOSS_GAIN_INDEX As Integer = 3

      Dim component As TPD.ChilledBeam
      component = TryCast(_component, TPD.ChilledBeam)

      _obj.Name = component.GetFullName()
      _obj.ResultsSummary = True

      ' Only CHILEDBEAM_UNPOWERED gets the plain chilled-beam name; every other Flags value is
      ' named a chilled beam with heating. The heating rows and heating results below are tested
      ' against CHILEDBEAM_POWERED instead.
      If component.Flags = TPD.tpdChilledBeamFlags.CHILEDBEAM_UNPOWERED Then
        _obj.ComponentType = reportGlobals.RM.GetString("System_ChilledBeam")
      Else
        _obj.ComponentType = reportGlobals.RM.GetString("System_ChilledBeamWithHeating")
      End If

      _obj.ComponentGUID = component.GUID

      'Schedule
      getAssignedSchedule(component, _obj, lngcol)

      lngcol += 1
      ' Powered beams add a heating group row, holding the group's name or the None text. A
      ' heating efficiency row follows only when there is no group. For example, powered without a
      ' group gives group 1, efficiency 2 and cooling group 3; unpowered puts the cooling group at
      ' 1.
      If component.Flags = TPD.tpdChilledBeamFlags.CHILEDBEAM_POWERED Then
        'Heatinggroup
        _obj(lngcol) = reportGlobals.RM.GetString("System_HeatingGroup")
        If component.GetHeatingGroup IsNot Nothing Then
          _obj.ComponentPropertySet(lngcol) = component.GetHeatingGroup.name
        Else
          _obj.ComponentPropertySet(lngcol) = reportGlobals.RM.GetString("System_None")
        End If
        lngcol += 1
        If component.getheatinggroup Is Nothing Then
          _obj(lngcol) = reportGlobals.RM.GetString("System_HeatingEfficiency")
          modifierCheck(component.HeatingEfficiency, _obj, lngcol)
          lngcol += 1
        End If
      End If

      _obj(lngcol) = reportGlobals.RM.GetString("System_CoolingGroup")
      ' The cooling group name is read directly here, with the None text when no group is set,
      ' rather than through getAssignedCollection.
      If component.GetCoolingGroup IsNot Nothing Then
        _obj.ComponentPropertySet(lngcol) = component.GetCoolingGroup.name
      Else
        _obj.ComponentPropertySet(lngcol) = reportGlobals.RM.GetString("System_None")
      End If

      lngcol += 1

      _obj(lngcol) = reportGlobals.RM.GetString("System_ZonePosition")
      ' The in-zone position is reported as Passive, and every other position as Active.
      If component.ZonePosition = TPD.tpdZoneComponentPosition.tpdZoneComponentInZone Then
        _obj.ComponentPropertySet(lngcol) = reportGlobals.RM.GetString("System_Passive")
      Else
        _obj.ComponentPropertySet(lngcol) = reportGlobals.RM.GetString("System_Active")
      End If

      lngcol += 1

      _obj(lngcol) = reportGlobals.RM.GetString("System_BypassFactor")
      modifierCheck(component.BypassFactor, _obj, lngcol)

      lngcol += 1

      If component.Flags = TPD.tpdChilledBeamFlags.CHILEDBEAM_POWERED Then
        _obj(lngcol) = reportGlobals.RM.GetString("System_HeatingDuty")
        reportSizedVariablesWithModifiers(component.HeatingDuty, _obj, lngcol, TasConv.UnitType.typeThermalPower)

        lngcol += 1
      End If

      _obj(lngcol) = reportGlobals.RM.GetString("System_CoolingDuty")
      reportSizedVariablesWithModifiers(component.CoolingDuty, _obj, lngcol, TasConv.UnitType.typeThermalPower)

      lngcol += 1

      _obj(lngcol) = reportGlobals.RM.GetString("System_DesignFlowRate")
      ' Design flow here is converted as a mass flow rate, unlike the volume flow rate used for
      ' fans, dampers and economisers.
      getFlowRate(component.DesignFlowRate, _obj, lngcol, TasConv.UnitType.typeMassFlowRate)

      lngcol += 1

      ' Sensible cooling data goes in column 0 before its header is set on that column. Latent
      ' cooling follows at 1, and for powered beams heating at 2.
      getResults(component, _obj, SENSIBLE_COOLING_SUPPLY_LOSS_GAIN_RESULT_INDEX, True, TasConv.UnitType.typeThermalPower, lngResultsCol)

      _obj.ComponentResultsHeaderSet(lngResultsCol) = reportGlobals.RM.GetString("System_SensibleCoolingLoad")
      lngResultsCol += 1
      _obj.ComponentResultsHeaderSet(lngResultsCol) = reportGlobals.RM.GetString("System_LatentCoolingLoad")

      getResults(component, _obj, LATENT_COOLING_SUPPLY_LOSS_GAIN_RESULT_INDEX, True, TasConv.UnitType.typeThermalPower, lngResultsCol)
      lngResultsCol += 1

      If component.Flags = TPD.tpdChilledBeamFlags.CHILEDBEAM_POWERED Then
        _obj.ComponentResultsHeaderSet(lngResultsCol) = reportGlobals.RM.GetString("System_HeatingLoad")

        getResults(component, _obj, HEATING_SUPPLY_LOSS_GAIN_INDEX, True, TasConv.UnitType.typeThermalPower, lngResultsCol)
        lngResultsCol += 1
      End If

    ElseIf ttyp = TypeOf (_component) Is TPD.SystemZone Then

      Dim component As TPD.SystemZone
      ' Zones have no schedule. Three rows at columns 0 to 2 show the DHW, equipment and lighting
      ' group names, or the None text when a group is absent.
      component = TryCast(_component, TPD.SystemZone)

      _obj.Name = component.GetFullName()
      _obj.ComponentType = reportGlobals.RM.GetString("System_Zone")
      _obj.ComponentGUID = component.GUID
      _obj.ResultsSummary = True

      _obj(lngcol) = reportGlobals.RM.GetString("System_DHWCollection")
      If component.GetDHWGroup IsNot Nothing Then
        _obj(lngcol) = reportGlobals.RM.GetString("System_DHWCollection")
        _obj.ComponentPropertySet(lngcol) = component.GetDHWGroup.name
      Else
        _obj.ComponentPropertySet(lngcol) = reportGlobals.RM.GetString("System_None")
      End If
      lngcol += 1

      _obj(lngcol) = reportGlobals.RM.GetString("System_EquipmentCollection")
      ' ElectricalGroup1 supplies the equipment collection row and ElectricalGroup2 the lighting
      ' collection row.
      If component.GetElectricalGroup1 IsNot Nothing Then
        _obj.ComponentPropertySet(lngcol) = component.GetElectricalGroup1.name
      Else
        _obj.ComponentPropertySet(lngcol) = reportGlobals.RM.GetString("System_None")
      End If

      lngcol += 1

      _obj(lngcol) = reportGlobals.RM.GetString("System_LightingCollection")
      If component.GetElectricalGroup2 IsNot Nothing Then
        _obj.ComponentPropertySet(lngcol) = component.GetElectricalGroup2.name
      Else
        _obj.ComponentPropertySet(lngcol) = reportGlobals.RM.GetString("System_None")
      End If

      lngcol += 1

      _obj.ComponentResultsHeaderSet(lngResultsCol) = reportGlobals.RM.GetString("System_EquipGain")
      ' The results are the equipment gain at 0, read from OccupantLossGainIdx, and the lighting
      ' gain at 1, read from LightsLossGainIdx.
      getResults(component, _obj, resObjectSystemZone.OccupantLossGainIdx, True, TasConv.UnitType.typeThermalPower, lngResultsCol)
      lngResultsCol += 1

      _obj.ComponentResultsHeaderSet(lngResultsCol) = reportGlobals.RM.GetString("System_LightingGain")
      getResults(component, _obj, resObjectSystemZone.LightsLossGainIdx, True, TasConv.UnitType.typeThermalPower, lngResultsCol)
      lngResultsCol += 1

    End If
  End Sub

End Class
