' Writes report rows for one numbered unit inside a multi-chiller or multi-boiler plant component
' into an objTPDComponentData. SetMultiComponents picks the branch by runtime type and fills
' property rows by index i and result rows by index j. The private helpers below each write one
' row slot, formatting values through a TasUnit converter, showing a modifier notice when the
' source data has modifiers and substituting localized placeholder text when data is absent. Most
' helpers take the component as Object and call its members late-bound, so a wrong member name
' fails only at run time.
Imports CYDAFEN.ReportGenerator.Data

Partial Friend Class SystemsComponentMethods

    ''' <summary>
    ''' Fills _obj for unit number multiInt of the component; multiInt must be 1 or more for the
    ''' fuel-source and results indexes below to land on that unit's own slots. A component that is
    ''' neither type leaves _obj untouched.
    ''' </summary>
    Public Shared Sub SetMultiComponents(ByRef _component As TPD.PlantComponent, ByRef _obj As objTPDComponentData, ByVal multiInt As Integer)
        Dim i As Integer = 0
        Dim j As Integer = 0
        ' Comparing True with the TypeOf result is the same as testing the type alone.
        Dim bIsSystems = True
        If bIsSystems = TypeOf _component Is TPD.MultiChiller Then
            Dim chiller As TPD.MultiChiller = TryCast(_component, TPD.MultiChiller)

            _obj.Name = chiller.GetFullName + " :: " + multiInt.ToString
            _obj.ComponentType = reportGlobals.RM.GetString("System_MultiChiller") 'A977
            _obj.ComponentGUID = chiller.GUID + " - " + multiInt.ToString
            _obj.ResultsSummary = True

            ' Uses slot 0 and writes both the schedule label and its value, so the first increment
            ' below starts at 1.
            getAssignedSchedule(chiller, _obj, i)

            i += 1
            _obj(i) = reportGlobals.RM.GetString("System_DesignPressureDrop") 'AA0
            getDesignPressureDrop(chiller.DesignPressureDrop, _obj, i, Nothing, chiller.Capacity)

            i += 1
            _obj(i) = reportGlobals.RM.GetString("System_DesignFlowDeltaT") 'A95
            getDesignFlowDeltaT(chiller.DesignDeltaT, _obj, i)

            i += 1
            _obj(i) = reportGlobals.RM.GetString("System_Setpoint") 'A94
            checkForSetpointAndController(chiller, _obj, i, 1, TasConv.UnitType.typeTemperature)

            i += 1
            ' No label is set here, unlike the neighbouring rows, so this slot's label is whatever
            ' getMultiComponentSequence leaves.
            getMultiComponentSequence(chiller.Sequence, _obj, i)

            i += 1
            _obj(i) = reportGlobals.RM.GetString("System_TotalMultiChillerDuty") 'A999
            ' With notDuty left False, the duty value is divided by 1000 before conversion.
            reportSizedVariablesWithModifiers(chiller.Duty, _obj, i, CType(54, TasConv.UnitType), False)

            i += 1
            _obj(i) = reportGlobals.RM.GetString("System_PercentMultiChiller")
            setDoubleValue(chiller.GetChillerPercentage(multiInt), _obj, i, TasConv.UnitType.typePercentage)


            i += 1
            _obj(i) = reportGlobals.RM.GetString("System_FuelSource") 'A97
            ' Each unit owns two consecutive fuel-source slots: main at 2·(n−1)+1 and fan at 2·n,
            ' e.g. unit 1 gives 1 and 2, unit 3 gives 5 and 6.
            getFuelSource(chiller, _obj, i, (2 * (multiInt - 1)) + 1)

            i += 1
            _obj(i) = reportGlobals.RM.GetString("System_FanFuelSource") 'A988 ' *
            getFuelSource(chiller, _obj, i, 2 * (multiInt))


            i += 1
            _obj(i) = reportGlobals.RM.GetString("System_Efficiency") 'A98
            modifierCheck(chiller.GetChillerEfficiency(multiInt), _obj, i, TasConv.UnitType.typeDimensionless)

            i += 1
            _obj(i) = reportGlobals.RM.GetString("System_ExtraFanLoad") 'A990
            modifierCheck(chiller.GetChillerCondenserFanLoad(multiInt), _obj, i, TasConv.UnitType.typeThermalPower)

            i += 1
            ' Result rows use their own index j; each unit owns four results series starting at
            ' 4·multiInt, e.g. unit 2 reads series 8, 9, 10 and 11, so series 0–3 are never read
            ' for multiInt of 1 or more.
            _obj.ComponentResultsHeaderSet(j) = reportGlobals.RM.GetString("System_Demand") 'A728/A743
            getResults(chiller, _obj, (4 * multiInt), True, TasConv.UnitType.typeThermalEnergy, j)

            j += 1
            _obj.ComponentResultsHeaderSet(j) = reportGlobals.RM.GetString("System_Consumption") 'A721/A743
            getResults(chiller, _obj, (4 * multiInt) + 1, True, TasConv.UnitType.typeThermalEnergy, j)

            j += 1
            _obj.ComponentResultsHeaderSet(j) = reportGlobals.RM.GetString("System_Compressor") 'A925/A743
            getResults(chiller, _obj, (4 * multiInt) + 2, True, TasConv.UnitType.typeThermalEnergy, j)

            j += 1
            _obj.ComponentResultsHeaderSet(j) = reportGlobals.RM.GetString("System_FanLoad") 'A729/A743
            ' Fan load is the only series here formatted as thermal power rather than energy,
            ' though it still gets the Wh-to-kWh division.
            getResults(chiller, _obj, (4 * multiInt) + 3, True, TasConv.UnitType.typeThermalPower, j)

            j += 1

        ElseIf bIsSystems = TypeOf _component Is TPD.MultiBoiler Then
            Dim boiler As TPD.MultiBoiler = TryCast(_component, TPD.MultiBoiler)

            _obj.Name = boiler.GetFullName + " :: " + multiInt.ToString
            _obj.ComponentType = reportGlobals.RM.GetString("System_MultiBoiler") 'APR
            _obj.ComponentGUID = boiler.GUID + " - " + multiInt.ToString
            _obj.ResultsSummary = True

            getAssignedSchedule(boiler, _obj, i)

            i += 1
            _obj(i) = reportGlobals.RM.GetString("System_DesignPressureDrop") 'AA4
            getDesignPressureDrop(boiler.DesignPressureDrop, _obj, i, Nothing, boiler.Capacity)

            i += 1
            _obj(i) = reportGlobals.RM.GetString("System_DesignFlowDeltaT") 'AA3
            getDesignFlowDeltaT(boiler.DesignDeltaT, _obj, i)

            i += 1
            _obj(i) = reportGlobals.RM.GetString("System_Setpoint") 'AA2
            checkForSetpointAndController(boiler, _obj, i, 1, TasConv.UnitType.typeTemperature)

            i += 1
            getMultiComponentSequence(boiler.Sequence, _obj, i)

            i += 1
            _obj(i) = reportGlobals.RM.GetString("System_TotalMultiBoilerDuty") 'A988+E982
            reportSizedVariablesWithModifiers(boiler.Duty, _obj, i, CType(54, TasConv.UnitType), False)

            i += 1
            _obj(i) = reportGlobals.RM.GetString("System_PercentTotalDutyMetByBoiler") 'A988
            setDoubleValue(boiler.GetBoilerPercentage(multiInt), _obj, i, TasConv.UnitType.typePercentage)

            i += 1
            _obj(i) = reportGlobals.RM.GetString("System_FuelSource") 'A97
            ' Same two-slot fuel-source layout as the chiller branch, the second slot being the
            ' ancillary fuel source.
            getFuelSource(boiler, _obj, i, (2 * (multiInt - 1)) + 1)

            i += 1
            _obj(i) = reportGlobals.RM.GetString("System_AncillaryFuelSource") 'A988 ' *
            getFuelSource(boiler, _obj, i, 2 * (multiInt))

            i += 1
            _obj(i) = reportGlobals.RM.GetString("System_Efficiency") 'AA7
            modifierCheck(boiler.GetBoilerEfficiency(multiInt), _obj, i, TasConv.UnitType.typeDimensionless)

            i += 1
            _obj(i) = reportGlobals.RM.GetString("System_AncillaryLoad") 'AA9
            modifierCheck(boiler.GetBoilerAncillaryLoad(multiInt), _obj, i, TasConv.UnitType.typeThermalPower)

            i += 1
            _obj.ComponentResultsHeaderSet(j) = reportGlobals.RM.GetString("System_Demand") 'A728/A743
            ' Same four-series-per-unit layout as the chiller, e.g. unit 1 reads series 4 to 7.
            getResults(boiler, _obj, (4 * multiInt), True, TasConv.UnitType.typeThermalEnergy, j)

            j += 1
            _obj.ComponentResultsHeaderSet(j) = reportGlobals.RM.GetString("System_TotalConsumption") 'A721/A743
            getResults(boiler, _obj, (4 * multiInt) + 1, True, TasConv.UnitType.typeThermalEnergy, j)

            j += 1
            _obj.ComponentResultsHeaderSet(j) = reportGlobals.RM.GetString("System_PrimaryConsumption") 'A723/A743
            getResults(boiler, _obj, (4 * multiInt) + 2, True, TasConv.UnitType.typeThermalEnergy, j)

            j += 1
            _obj.ComponentResultsHeaderSet(j) = reportGlobals.RM.GetString("System_AncillaryLoad") 'A723/A743
            getResults(boiler, _obj, (4 * multiInt) + 3, True, TasConv.UnitType.typeThermalPower, j)

            j += 1
        End If
    End Sub

    ''' <summary>
    ''' Writes a profile value into property slot i and returns True only when modifiers replace it;
    ''' callers in this file discard the return value.
    ''' </summary>
    Private Shared Function modifierCheck(ByVal profileData As TPD.ProfileData, ByRef _obj As objTPDComponentData, ByVal i As Integer, Optional ByRef tuType As TasConv.UnitType = TasConv.UnitType.typeDimensionless) As Boolean
        Dim unitConverter As TasConv.TasUnit
        unitConverter = New TasConv.TasUnit
        unitConverter.Init(0.0, tuType)

        ' Any modifier hides the base value entirely, whatever the unit type.
        If profileData.GetModifierCount > 0 Then    'If the profiledata has modifiers replace the value with a' Using Modifiers'
            _obj.ComponentPropertySet(i) = reportGlobals.RM.GetString("System_UsingModifier")
            modifierCheck = True
        ElseIf tuType <> TasConv.UnitType.typeDimensionless Then
            unitConverter.SetSIVal(profileData.Value)
            _obj.ComponentPropertySet(i) = String.Format("{0} {1}", Math.Round(unitConverter.GetDisplayVal, 2).ToString, unitConverter.GetUnitString)
            modifierCheck = False
        Else
            ' Dimensionless values skip the converter and are written unrounded and without a
            ' unit.
            _obj.ComponentPropertySet(i) = profileData.Value
            modifierCheck = False
        End If
    End Function

    ''' <summary>
    ''' Sized-variable variant; the prefix says whether the figure was sized or entered, and notDuty
    ''' decides whether the value is scaled down first.
    ''' </summary>
    Private Shared Function modifierCheck(ByVal profileData As TPD.SizedVariable, ByRef _obj As objTPDComponentData, ByVal i As Integer, ByRef tuType As TasConv.UnitType, ByVal isSized As Boolean, Optional ByVal notDuty As Boolean = False) As Boolean
        Dim unitConverter As TasConv.TasUnit
        unitConverter = New TasConv.TasUnit
        unitConverter.Init(0.0, tuType)
        Dim valueString As String
        If isSized Then valueString = reportGlobals.RM.GetString("System_Sized") Else valueString = reportGlobals.RM.GetString("System_Value")

        If profileData.GetModifierCount > 0 Then    'If the profiledata has modifiers replace the value with a' Using Modifiers'
            _obj.ComponentPropertySet(i) = valueString & " " & reportGlobals.RM.GetString("System_UsingModifier")
            modifierCheck = True
        Else
            If notDuty Then
                unitConverter.SetSIVal(profileData.Value)
            Else
                ' Duty values are divided by 1000 before being set as SI, e.g. 150000 becomes 150
                ' before display conversion.
                unitConverter.SetSIVal(profileData.Value / 1000)
            End If

            ' Placeholder order puts the Sized/Value prefix first, giving text like prefix,
            ' rounded number, unit.
            _obj.ComponentPropertySet(i) = String.Format("{2} {0} {1}", Math.Round(unitConverter.GetDisplayVal, 2).ToString, unitConverter.GetUnitString, valueString)
            modifierCheck = False
        End If
    End Function

    ''' <summary>
    ''' Unlike the other helpers, the raw value is passed to Init directly instead of through
    ''' SetSIVal after a zero init.
    ''' </summary>
    Private Shared Sub getFlowRate(ByVal profileData As TPD.SizedFlowVariable,
                              ByRef _obj As objTPDComponentData,
                              ByVal i As Integer,
                              ByRef tuType As TasConv.UnitType)
        Dim unitConverter As TasConv.TasUnit
        unitConverter = New TasConv.TasUnit
        unitConverter.Init(profileData.Value, tuType)
        _obj.ComponentPropertySet(i) = String.Format("{0} {1}", Math.Round(unitConverter.GetDisplayVal, 2).ToString, unitConverter.GetUnitString)
    End Sub


    ''' <summary>
    ''' Maps the sized-variable type to a row: 0 shows Unlimited, 1 an entered value, 2 or 3 a sized
    ''' value; any other type writes nothing, leaving slot i as it was.
    ''' </summary>
    Private Shared Sub reportSizedVariablesWithModifiers(ByVal sizedVariable As TPD.SizedVariable, ByRef _obj As objTPDComponentData,
                                            ByVal i As Integer, ByRef tuType As TasConv.UnitType, Optional ByVal notDuty As Boolean = False)
        'TPDphase TPD.SizedVariable.Type = SizedVariableType
        Select Case sizedVariable.Type
            Case 0 'SizedVariableType.sizedVariableUnlimited
                _obj.ComponentPropertySet(i) = reportGlobals.RM.GetString("System_Unlimited") 'A551
            Case 1 'SizedVariableType.sizedVariableValue
                modifierCheck(sizedVariable, _obj, i, tuType, False, notDuty)
            Case 2, 3 'SizedVariableType.sizedVariableSized
                modifierCheck(sizedVariable, _obj, i, tuType, True, notDuty)
        End Select
    End Sub

    ''' <summary>
    ''' Reports the first non-null group, checked in the order heating, electrical, fuel, cooling,
    ''' refrigerant, so a component in several groups shows only the earliest; with none it shows
    ''' None.
    ''' </summary>
    Private Shared Sub getAssignedCollection(ByVal genericSystemsComponent As Object, ByRef _obj As objTPDComponentData, ByVal i As Integer)
        If genericSystemsComponent.getHeatingGroup IsNot Nothing Then
            _obj.ComponentPropertySet(i) = genericSystemsComponent.getHeatingGroup.name
        ElseIf genericSystemsComponent.getElectricalGroup1 IsNot Nothing Then
            _obj.ComponentPropertySet(i) = genericSystemsComponent.getElectricalGroup1.name
        ElseIf genericSystemsComponent.getFuelGroup IsNot Nothing Then
            _obj.ComponentPropertySet(i) = genericSystemsComponent.getFuelGroup.name
        ElseIf genericSystemsComponent.getCoolingGroup IsNot Nothing Then
            _obj.ComponentPropertySet(i) = genericSystemsComponent.getCoolingGroup.name
        ElseIf genericSystemsComponent.getRefrigerantGroup IsNot Nothing Then
            _obj.ComponentPropertySet(i) = genericSystemsComponent.getRefrigerantGroup.name
        Else
            _obj.ComponentPropertySet(i) = reportGlobals.RM.GetString("System_None")
        End If

    End Sub

    ''' <summary>
    ''' Writes its own label as well as the value, so callers must not set the label for slot i
    ''' first.
    ''' </summary>
    Private Shared Sub getAssignedSchedule(ByVal genericSystemsComponent As Object,
                                               ByRef _obj As objTPDComponentData,
                                               ByVal i As Integer)
        _obj(i) = reportGlobals.RM.GetString("System_Schedule") 'A11
        ' A missing schedule is reported as always on rather than left blank.
        If genericSystemsComponent.getSchedule IsNot Nothing Then
            Dim tpdSchedule As TPD.PlantSchedule = genericSystemsComponent.getSchedule
            _obj.ComponentPropertySet(i) = tpdSchedule.Name
        Else
            _obj.ComponentPropertySet(i) = reportGlobals.RM.GetString("System_AlwaysOn")
        End If
    End Sub
    ''' <summary>
    ''' Reads the annual summed results for one series and writes the rounded display value and unit
    ''' into result slot j.
    ''' </summary>
    Private Shared Sub getResults(ByVal genericSystemsComponent As Object,
                                  ByRef _obj As objTPDComponentData,
                                  ByVal seriesIndex As Integer,
                                  ByVal turnIntoKWH As Boolean,
                                  ByRef tuType As TasConv.UnitType,
                                  ByVal j As Integer)
        Dim unitConverter As TasConv.TasUnit
        unitConverter = New TasConv.TasUnit
        unitConverter.Init(0.0, tuType)
        Try
            ' Asks for annual period and sum combiner; only element 1 of the returned array is
            ' used.
            Dim dataFromTPD As Array = genericSystemsComponent.getResultsData(TPD.tpdResultsPeriod.tpdResultsPeriodAnnual,
                                                                               TPD.tpdCombinerType.tpdCombinerTypeSum, seriesIndex, 1, 1)
            If turnIntoKWH Then
                ' When turnIntoKWH is True the value is divided by 1000 before conversion, e.g.
                ' 2500000 Wh is set as 2500.
                unitConverter.SetSIVal(dataFromTPD(1) / 1000) 'Wh to kWh
            Else
                unitConverter.SetSIVal(dataFromTPD(1))
            End If
            _obj.ComponentResultValueSet(j) = Math.Round(unitConverter.GetDisplayVal, 2)
            _obj.ComponentResultsUnitStringSet(j) = unitConverter.GetUnitString
        Catch ex As System.Runtime.InteropServices.COMException
            ' The match is on the exact message text; on a match only the unit string is set to
            ' the no-data text and the value slot stays unset, while any other COM error leaves
            ' both slots unchanged.
            If ex.Message = "Failed to get the results series" Then
                _obj.ComponentResultsUnitStringSet(j) = reportGlobals.RM.GetString("System_NoSimulationData") 'A990
            End If
        End Try
    End Sub
    Private Shared Sub checkForSetpointAndController(ByVal genericSystemsComponent As Object,
                                                     ByRef _obj As objTPDComponentData,
                                                     ByVal i As Integer,
                                                     ByVal controllerPort As Integer,
                                                     ByRef tuType As TasConv.UnitType)

        ' Any control arc on the given port makes the row show controller text instead of a value.
        If genericSystemsComponent.GetControlArcCount(controllerPort) > 0 Then 'If the setpoint is set via a controller it is not reported.
            _obj.ComponentPropertySet(i) = reportGlobals.RM.GetString("System_ControllerTemp") 'A-238
        Else
            ' Setpoint is late-bound, so the overload is chosen at run time; with four arguments
            ' only the ProfileData overload fits.
            modifierCheck(genericSystemsComponent.Setpoint, _obj, i, tuType)
        End If
    End Sub
    ''' <summary>
    ''' Writes its own label, then None for an exact zero drop or the converted, two-decimal value
    ''' with unit otherwise.
    ''' </summary>
    Private Shared Sub designPressureDrop(ByVal designPressureDrop As Double, ByRef _obj As objTPDComponentData, ByVal i As Integer, Optional ByRef tuType As TasConv.UnitType = TasConv.UnitType.typePressure)
        Dim unitConverter As TasConv.TasUnit
        unitConverter = New TasConv.TasUnit
        unitConverter.Init(0.0, tuType)

        _obj(i) = reportGlobals.RM.GetString("System_DesignPressureDrop") 'AA4
        If designPressureDrop = 0 Then
            _obj.ComponentPropertySet(i) = reportGlobals.RM.GetString("System_None") 'AA4
        Else
            unitConverter.SetSIVal(designPressureDrop)
            _obj.ComponentPropertySet(i) = String.Format("{0} {1}", Math.Round(unitConverter.GetDisplayVal, 2).ToString, unitConverter.GetUnitString) 'AA4
        End If
    End Sub
End Class
