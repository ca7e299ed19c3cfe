' Walks the components of a TPD.System, or of one ComponentGroup inside it, and adds a report row
' for each design or sized value it finds: air flow rates of fans, optimisers, dampers and zone
' units, and duties of coils and zone equipment. Each component's type is found by converting it
' to every known type in turn, each attempt in its own Try, so a failed conversion skips only that
' block. Rows are objTPDSizing objects passed to AddDataSourceItem. Two TasUnit objects are shared
' by all rows, so each value is set with SetSIVal just before it is read. Groups recurse, which
' makes the walk depth-first.
Imports TasConv
Imports TPD

Partial Public Module reportGlobals

#Region "System Sizing Details"

    ''' <summary>
    ''' Pass group as Nothing to walk the system's own top-level components, or pass a group to walk
    ''' only its members. In both cases system supplies the name written into every row, so rows
    ''' found inside nested groups still carry the system's name rather than the group's. The method
    ''' returns nothing; its only effect is the rows added through AddDataSourceItem, in the order
    ''' the components are visited.
    ''' </summary>
    Private Sub AddSystemSizingDetails(system As TPD.System, group As ComponentGroup)
        ' cTBUnit carries every duty value and cFRUnit every flow rate on the way into a row. Both
        ' are created per call, so a recursive call for a nested group works on its own objects
        ' and cannot disturb the caller's values.
        Dim cTBUnit As New TasUnit, cTPValue As New TasUnitClass, cFRUnit As New TasUnit
        ' cTBUnit and cFRUnit are initialised once here and then reused for every row in this
        ' call; afterwards only their values change, through SetSIVal in the blocks below.
        cTBUnit.Init(0, 54)
        cTPValue.Init(0, 52)
        cFRUnit.Init(0, 153)

        ' The count comes from the same source the components are read from below. A group or
        ' system with zero components gives a count of 0, so the loop body never runs and no rows
        ' are added.
        Dim itemCount As Integer
        If group Is Nothing Then
            itemCount = system.GetComponentCount
        Else
            itemCount = group.GetComponentCount
        End If

        ' Components are numbered from 1, so the loop asks for indexes 1 through itemCount; a
        ' system with three components is read as 1, 2 and 3. The bound is evaluated once, when
        ' the loop starts.
        For componentNum = 1 To itemCount
            Dim component As SystemComponent = Nothing
            If group Is Nothing Then
                ' Reading from the system when group is Nothing, and from the group otherwise,
                ' keeps the index in step with the count taken above, since both come from the
                ' same list.
                component = system.GetComponent(componentNum)
            Else
                component = group.GetComponent(componentNum)
            End If

            ' Each Try below converts component to one type. When component is not a Fan, the
            ' conversion raises an exception, the empty Catch swallows it, and control goes on to
            ' the Optimiser block. An exception raised after the conversion keeps any rows already
            ' added and skips only the rest of this block.
            Try
                Dim fan As Fan = component
                ' The design rate is loaded before the flow type is checked, so the value is set
                ' even when the type is None. In that case it is simply overwritten by the next
                ' SetSIVal without ever being read.
                cFRUnit.SetSIVal(fan.DesignFlowRate.Value)

                ' The flow type picks the row label. The four per-area and per-occupant types are
                ' reported under the sized design flow label, a fixed value under the plain design
                ' flow label, and None adds nothing. The Select has no Case Else, so a type not
                ' listed here, such as tpdFlowRate_Total, also adds no row.
                Select Case fan.DesignFlowType
                    Case tpdFlowRateType.tpdFlowRate_FlowPerAreaofZone,
                         tpdFlowRateType.tpdFlowRate_FlowPerArea,
                         tpdFlowRateType.tpdFlowRate_FlowPerOccupant,
                         tpdFlowRateType.tpdFlowRate_FlowPerTotalFloorArea
                        ' Every row in this method uses the same argument order: RM.GetString of a
                        ' category key, the system name, the component's full name, RM.GetString
                        ' of a label key, the display value and unit string read from a unit
                        ' object, and the component's GUID. The first argument to
                        ' AddDataSourceItem is 1 in every call here.
                        AddDataSourceItem(1,
                                                     New objTPDSizing(RM.GetString("SystemReport_AirFlowRates"),
                                                                             system.Name,
                                                                             fan.GetFullName(),
                                                                             RM.GetString("SystemReport_SizedDesignFlowRate"),
                                                                             cFRUnit.GetDisplayVal,
                                                                             cFRUnit.GetUnitString,
                                                                             fan.GUID))
                    ' A fixed flow value is shown under the plain design flow label. Only the
                    ' label key differs from the sized branch above; the value and unit come from
                    ' cFRUnit in the same way.
                    Case tpdFlowRateType.tpdFlowRateValue
                        AddDataSourceItem(1,
                                                     New objTPDSizing(RM.GetString("SystemReport_AirFlowRates"),
                                                                             system.Name,
                                                                             fan.GetFullName(),
                                                                             RM.GetString("SystemReport_DesignFlowRate"),
                                                                             cFRUnit.GetDisplayVal,
                                                                             cFRUnit.GetUnitString,
                                                                             fan.GUID))
                    Case tpdFlowRateType.tpdFlowRateNone
                        'Do Nothing
                End Select
                ' GetDisplayVal and GetUnitString were evaluated when the design row was built, so
                ' overwriting cFRUnit here with the minimum rate does not change that row. This
                ' order must be kept: moving this SetSIVal above the design row would give that
                ' row the minimum value.
                cFRUnit.SetSIVal(fan.MinimumFlowRate.Value)

                ' Same mapping as the design rate, but with the minimum and sized minimum labels.
                ' The Case order differs from the design Select; this has no effect, because each
                ' value appears in only one Case and Select Case runs only the first match.
                Select Case fan.MinimumFlowType
                    Case tpdFlowRateType.tpdFlowRateValue
                        ' A fixed minimum flow value gets the plain minimum label. The value comes
                        ' from the minimum rate just loaded, not from the design rate.
                        AddDataSourceItem(1,
                                                     New objTPDSizing(RM.GetString("SystemReport_AirFlowRates"),
                                                                             system.Name,
                                                                             fan.GetFullName(),
                                                                             RM.GetString("SystemReport_MinimumFlowRate"),
                                                                             cFRUnit.GetDisplayVal,
                                                                             cFRUnit.GetUnitString,
                                                                             fan.GUID))
                    Case tpdFlowRateType.tpdFlowRate_FlowPerAreaofZone,
                         tpdFlowRateType.tpdFlowRate_FlowPerArea,
                         tpdFlowRateType.tpdFlowRate_FlowPerOccupant,
                         tpdFlowRateType.tpdFlowRate_FlowPerTotalFloorArea
                        ' Per-area and per-occupant minimum types get the sized minimum label. As
                        ' in the design Select, tpdFlowRate_Total matches no case and adds no row.
                        AddDataSourceItem(1,
                                                     New objTPDSizing(RM.GetString("SystemReport_AirFlowRates"),
                                                                             system.Name,
                                                                             fan.GetFullName(),
                                                                             RM.GetString("SystemReport_SizedMinimumFlowRate"),
                                                                             cFRUnit.GetDisplayVal,
                                                                             cFRUnit.GetUnitString,
                                                                             fan.GUID))
                    Case tpdFlowRateType.tpdFlowRateNone
                        'Do Nothing
                End Select
            Catch ex As Exception
            End Try

            ' This block runs for every component, whatever happened above. A component that
            ' converts to more than one of these types therefore gets rows from each block that
            ' succeeds.
            Try
                Dim optimiser As Optimiser = component

                ' The optimiser's design rate follows the same label rules as the fan's: per-area
                ' and per-occupant types are sized, a fixed value is plain, and None or unlisted
                ' types add nothing.
                cFRUnit.SetSIVal(optimiser.DesignFlowRate.Value)

                Select Case optimiser.DesignFlowType
                    Case tpdFlowRateType.tpdFlowRate_FlowPerAreaofZone,
                         tpdFlowRateType.tpdFlowRate_FlowPerArea,
                         tpdFlowRateType.tpdFlowRate_FlowPerOccupant,
                         tpdFlowRateType.tpdFlowRate_FlowPerTotalFloorArea
                        AddDataSourceItem(1,
                                                     New objTPDSizing(RM.GetString("SystemReport_AirFlowRates"),
                                                                             system.Name,
                                                                             optimiser.GetFullName(),
                                                                             RM.GetString("SystemReport_SizedDesignFlowRate"),
                                                                             cFRUnit.GetDisplayVal,
                                                                             cFRUnit.GetUnitString,
                                                                             optimiser.GUID))
                    Case tpdFlowRateType.tpdFlowRateValue
                        AddDataSourceItem(1,
                                                     New objTPDSizing(RM.GetString("SystemReport_AirFlowRates"),
                                                                             system.Name,
                                                                             optimiser.GetFullName(),
                                                                             RM.GetString("SystemReport_DesignFlowRate"),
                                                                             cFRUnit.GetDisplayVal,
                                                                             cFRUnit.GetUnitString,
                                                                             optimiser.GUID))
                    Case tpdFlowRateType.tpdFlowRateNone
                        'Do Nothing
                End Select

                ' The second optimiser row is the minimum fresh air rate rather than a minimum
                ' flow rate. It has its own pair of labels, fixed or sized, chosen by
                ' MinFreshAirType.
                cFRUnit.SetSIVal(optimiser.MinFreshAirRate.Value)

                Select Case optimiser.MinFreshAirType
                    Case tpdFlowRateType.tpdFlowRateValue
                        AddDataSourceItem(1,
                                                     New objTPDSizing(RM.GetString("SystemReport_AirFlowRates"),
                                                                             system.Name,
                                                                             optimiser.GetFullName(),
                                                                             RM.GetString("SystemReport_MinimumFreshAirRate"),
                                                                             cFRUnit.GetDisplayVal,
                                                                             cFRUnit.GetUnitString,
                                                                             optimiser.GUID))
                    Case tpdFlowRateType.tpdFlowRate_FlowPerAreaofZone,
                         tpdFlowRateType.tpdFlowRate_FlowPerArea,
                         tpdFlowRateType.tpdFlowRate_FlowPerOccupant,
                         tpdFlowRateType.tpdFlowRate_FlowPerTotalFloorArea
                        ' Per-area and per-occupant fresh air types are shown as sized. The number
                        ' displayed is the same MinFreshAirRate value; only the label changes.
                        AddDataSourceItem(1,
                                                     New objTPDSizing(RM.GetString("SystemReport_AirFlowRates"),
                                                                             system.Name,
                                                                             optimiser.GetFullName(),
                                                                             RM.GetString("SystemReport_SizedMinimumFreshAirRate"),
                                                                             cFRUnit.GetDisplayVal,
                                                                             cFRUnit.GetUnitString,
                                                                             optimiser.GUID))
                    Case tpdFlowRateType.tpdFlowRateNone
                        'Do Nothing
                End Select
            Catch ex As Exception
            End Try

            ' Dampers report the same two quantities as optimisers, design flow and minimum fresh
            ' air, under the same category and labels. In the rows, the two are told apart only by
            ' component name and GUID.
            Try
                Dim damper As Damper = component

                ' cFRUnit still holds whatever the previous block or component left in it, and it
                ' is overwritten here before anything is read.
                cFRUnit.SetSIVal(damper.DesignFlowRate.Value)

                ' The four types on this single line are the same set the fan block lists over
                ' several lines.
                Select Case damper.DesignFlowType
                    Case tpdFlowRateType.tpdFlowRate_FlowPerAreaofZone, tpdFlowRateType.tpdFlowRate_FlowPerArea, tpdFlowRateType.tpdFlowRate_FlowPerOccupant, tpdFlowRateType.tpdFlowRate_FlowPerTotalFloorArea
                        AddDataSourceItem(1,
                                                     New objTPDSizing(RM.GetString("SystemReport_AirFlowRates"),
                                                                             system.Name,
                                                                             damper.GetFullName(),
                                                                             RM.GetString("SystemReport_SizedDesignFlowRate"),
                                                                             cFRUnit.GetDisplayVal,
                                                                             cFRUnit.GetUnitString,
                                                                             damper.GUID))
                    Case tpdFlowRateType.tpdFlowRateValue
                        AddDataSourceItem(1,
                                                     New objTPDSizing(RM.GetString("SystemReport_AirFlowRates"),
                                                                             system.Name,
                                                                             damper.GetFullName(),
                                                                             RM.GetString("SystemReport_DesignFlowRate"),
                                                                             cFRUnit.GetDisplayVal,
                                                                             cFRUnit.GetUnitString,
                                                                             damper.GUID))
                    Case tpdFlowRateType.tpdFlowRateNone
                        'Do Nothing
                End Select

                ' The damper's minimum fresh air value replaces its design rate in cFRUnit only
                ' after the design row has already been built from it.
                cFRUnit.SetSIVal(damper.MinFreshAirRate.Value)

                ' None is listed first here, unlike most of the other Select blocks. The result is
                ' the same, because the cases do not overlap.
                Select Case damper.MinFreshAirType
                    Case tpdFlowRateType.tpdFlowRateNone
                        'Do Nothing
                    Case tpdFlowRateType.tpdFlowRateValue
                        AddDataSourceItem(1,
                                                     New objTPDSizing(RM.GetString("SystemReport_AirFlowRates"),
                                                                             system.Name,
                                                                             damper.GetFullName(),
                                                                             RM.GetString("SystemReport_MinimumFreshAirRate"),
                                                                             cFRUnit.GetDisplayVal,
                                                                             cFRUnit.GetUnitString,
                                                                             damper.GUID))
                    Case tpdFlowRateType.tpdFlowRate_FlowPerAreaofZone,
                         tpdFlowRateType.tpdFlowRate_FlowPerArea,
                         tpdFlowRateType.tpdFlowRate_FlowPerOccupant,
                         tpdFlowRateType.tpdFlowRate_FlowPerTotalFloorArea
                        AddDataSourceItem(1,
                                                     New objTPDSizing(RM.GetString("SystemReport_AirFlowRates"),
                                                                             system.Name,
                                                                             damper.GetFullName(),
                                                                             RM.GetString("SystemReport_SizedMinimumFreshAirRate"),
                                                                             cFRUnit.GetDisplayVal,
                                                                             cFRUnit.GetUnitString,
                                                                             damper.GUID))
                End Select
            Catch ex As Exception
            End Try

            ' A SystemZone produces no row of its own; its rows come from the equipment inside it.
            ' Each zone component is tried as a Radiator, FanCoilUnit, DXCoilUnit and ChilledBeam
            ' in separate inner Try blocks, so one failed conversion does not stop the others.
            Try
                Dim zone As SystemZone = component
                ' Zone components are also numbered from 1. An exception thrown outside the inner
                ' Try blocks, for instance by GetZoneComponent, reaches the outer Catch and ends
                ' this loop. The zone's remaining components are then skipped, while rows already
                ' added stay.
                For zoneComponentNum = 1 To zone.GetZoneComponentCount
                    Dim zoneComponent As ZoneComponent = zone.GetZoneComponent(zoneComponentNum)
                    ' When zoneComponent is not a Radiator, the conversion fails here and the
                    ' empty Catch hands control to the FanCoilUnit attempt.
                    Try
                        Dim radiator As Radiator = zoneComponent
                        ' Duty values are divided by 1000 before SetSIVal in every duty row of
                        ' this method. For example, a duty value of 4500 is stored as 4.5, and the
                        ' display value and unit string are then taken from cTBUnit.
                        cTBUnit.SetSIVal(radiator.Duty.Value / 1000)
                        ' Duties use tpdSizedVariable, not tpdFlowRateType. A fixed Value is
                        ' reported under the plain duty label, Size and SizeDone both under the
                        ' sized duty label, and None adds nothing.
                        Select Case radiator.Duty.Type
                            Case tpdSizedVariable.tpdSizedVariableValue
                                AddDataSourceItem(1,
                                                             New objTPDSizing(RM.GetString("SystemReport_SystemHeating"),
                                                                                     system.Name,
                                                                                     radiator.GetFullName(),
                                                                                     RM.GetString("SystemReport_Duty"),
                                                                                     cTBUnit.GetDisplayVal,
                                                                                     cTBUnit.GetUnitString,
                                                                                     radiator.GUID))
                            ' Size and SizeDone share one branch, so the row shows the current
                            ' duty value under the sized label whether or not sizing has finished.
                            Case tpdSizedVariable.tpdSizedVariableSize,
                                tpdSizedVariable.tpdSizedVariableSizeDone
                                AddDataSourceItem(1,
                                                             New objTPDSizing(RM.GetString("SystemReport_SystemHeating"),
                                                                                     system.Name,
                                                                                     radiator.GetFullName(),
                                                                                     RM.GetString("SystemReport_SizedDuty"),
                                                                                     cTBUnit.GetDisplayVal,
                                                                                     cTBUnit.GetUnitString,
                                                                                     radiator.GUID))
                            Case tpdSizedVariable.tpdSizedVariableNone
                                'Do Nothing
                        End Select
                    Catch ex As Exception
                    End Try

                    ' A fan coil unit can add up to three rows: heating duty and cooling duty,
                    ' both through cTBUnit, and design flow rate through cFRUnit.
                    Try
                        Dim fanCoilUnit As FanCoilUnit = zoneComponent
                        ' The heating duty goes into cTBUnit divided by 1000, the same way as the
                        ' radiator duty, and is read only by the heating rows below.
                        cTBUnit.SetSIVal(fanCoilUnit.HeatingDuty.Value / 1000)

                        ' The HeatingDuty type, not the flow type, decides the label of the
                        ' heating row. A None heating duty adds no row, but the cooling and flow
                        ' rows below are still tried.
                        Select Case fanCoilUnit.HeatingDuty.Type
                            Case tpdSizedVariable.tpdSizedVariableValue
                                AddDataSourceItem(1,
                                                             New objTPDSizing(RM.GetString("SystemReport_SystemHeating"),
                                                                                     system.Name,
                                                                                     fanCoilUnit.GetFullName(),
                                                                                     RM.GetString("SystemReport_HeatingDuty"),
                                                                                     cTBUnit.GetDisplayVal,
                                                                                     cTBUnit.GetUnitString,
                                                                                     fanCoilUnit.GUID))
                            Case tpdSizedVariable.tpdSizedVariableSize,
                                tpdSizedVariable.tpdSizedVariableSizeDone
                                AddDataSourceItem(1,
                                                             New objTPDSizing(RM.GetString("SystemReport_SystemHeating"),
                                                                                     system.Name,
                                                                                     fanCoilUnit.GetFullName(),
                                                                                     RM.GetString("SystemReport_SizedHeatingDuty"),
                                                                                     cTBUnit.GetDisplayVal,
                                                                                     cTBUnit.GetUnitString,
                                                                                     fanCoilUnit.GUID))
                            Case tpdSizedVariable.tpdSizedVariableNone
                                'Do Nothing
                        End Select

                        ' cTBUnit is reused for the cooling duty. The heating row was built before
                        ' this call, so it keeps the heating value. For example, a cooling duty of
                        ' 3000 becomes 3 here.
                        cTBUnit.SetSIVal(fanCoilUnit.CoolingDuty.Value / 1000)

                        Select Case fanCoilUnit.CoolingDuty.Type
                            Case tpdSizedVariable.tpdSizedVariableValue
                                ' Cooling duty rows go under the SystemCooling category instead of
                                ' SystemHeating, with the plain or sized cooling duty label.
                                AddDataSourceItem(1,
                                                             New objTPDSizing(RM.GetString("SystemReport_SystemCooling"),
                                                                                     system.Name,
                                                                                     fanCoilUnit.GetFullName(),
                                                                                     RM.GetString("SystemReport_CoolingDuty"),
                                                                                     cTBUnit.GetDisplayVal,
                                                                                     cTBUnit.GetUnitString,
                                                                                     fanCoilUnit.GUID))
                            Case tpdSizedVariable.tpdSizedVariableSize,
                                tpdSizedVariable.tpdSizedVariableSizeDone
                                ' Size and SizeDone cooling duties get the sized cooling duty
                                ' label. The value shown is still the current CoolingDuty value
                                ' divided by 1000.
                                AddDataSourceItem(1,
                                                             New objTPDSizing(RM.GetString("SystemReport_SystemCooling"),
                                                                                     system.Name,
                                                                                     fanCoilUnit.GetFullName(),
                                                                                     RM.GetString("SystemReport_SizedCoolingDuty"),
                                                                                     cTBUnit.GetDisplayVal,
                                                                                     cTBUnit.GetUnitString,
                                                                                     fanCoilUnit.GUID))
                            Case tpdSizedVariable.tpdSizedVariableNone
                                'Do Nothing
                        End Select

                        ' cFRUnit is set from the unit's own DesignFlowRate, overwriting whatever
                        ' a previous fan, optimiser or damper block left there.
                        cFRUnit.SetSIVal(fanCoilUnit.DesignFlowRate.Value)

                        ' Unlike the Fan, Optimiser, Damper and ChilledBeam blocks, this Select
                        ' also places tpdFlowRate_Total in the sized branch. A fan coil unit with
                        ' that type therefore gets a sized design flow row.
                        Select Case fanCoilUnit.DesignFlowType
                            Case tpdFlowRateType.tpdFlowRate_FlowPerAreaofZone,
                                 tpdFlowRateType.tpdFlowRate_FlowPerArea,
                                 tpdFlowRateType.tpdFlowRate_FlowPerOccupant,
                                 tpdFlowRateType.tpdFlowRate_FlowPerTotalFloorArea,
                                 tpdFlowRateType.tpdFlowRate_Total
                                ' Sized design flow rows of zone units use the same category key
                                ' and label key as those of fans.
                                AddDataSourceItem(1,
                                                             New objTPDSizing(RM.GetString("SystemReport_AirFlowRates"),
                                                                                     system.Name,
                                                                                     fanCoilUnit.GetFullName(),
                                                                                     RM.GetString("SystemReport_SizedDesignFlowRate"),
                                                                                     cFRUnit.GetDisplayVal,
                                                                                     cFRUnit.GetUnitString,
                                                                                     fanCoilUnit.GUID))
                            Case tpdFlowRateType.tpdFlowRateValue
                                AddDataSourceItem(1,
                                                             New objTPDSizing(RM.GetString("SystemReport_AirFlowRates"),
                                                                                     system.Name,
                                                                                     fanCoilUnit.GetFullName(),
                                                                                     RM.GetString("SystemReport_DesignFlowRate"),
                                                                                     cFRUnit.GetDisplayVal,
                                                                                     cFRUnit.GetUnitString,
                                                                                     fanCoilUnit.GUID))
                            Case tpdFlowRateType.tpdFlowRateNone
                                'Do Nothing
                        End Select
                    Catch ex As Exception
                    End Try

                    ' A DXCoilUnit yields the same three rows as a FanCoilUnit, with the same
                    ' categories and labels, read from its own HeatingDuty, CoolingDuty and
                    ' DesignFlowRate.
                    Try
                        Dim DXFanCoilUnit As DXCoilUnit = zoneComponent
                        ' This conversion fails for any zone component that is not a DXCoilUnit,
                        ' and the inner Catch passes control to the ChilledBeam attempt.
                        cTBUnit.SetSIVal(DXFanCoilUnit.HeatingDuty.Value / 1000)

                        Select Case DXFanCoilUnit.HeatingDuty.Type
                            Case tpdSizedVariable.tpdSizedVariableValue
                                AddDataSourceItem(1,
                                                             New objTPDSizing(RM.GetString("SystemReport_SystemHeating"),
                                                                                     system.Name,
                                                                                     DXFanCoilUnit.GetFullName(),
                                                                                     RM.GetString("SystemReport_HeatingDuty"),
                                                                                     cTBUnit.GetDisplayVal,
                                                                                     cTBUnit.GetUnitString,
                                                                                     DXFanCoilUnit.GUID))
                            Case tpdSizedVariable.tpdSizedVariableSize, tpdSizedVariable.tpdSizedVariableSizeDone
                                AddDataSourceItem(1,
                                                             New objTPDSizing(RM.GetString("SystemReport_SystemHeating"),
                                                                                     system.Name,
                                                                                     DXFanCoilUnit.GetFullName(),
                                                                                     RM.GetString("SystemReport_SizedHeatingDuty"),
                                                                                     cTBUnit.GetDisplayVal,
                                                                                     cTBUnit.GetUnitString,
                                                                                     DXFanCoilUnit.GUID))
                            Case tpdSizedVariable.tpdSizedVariableNone
                                'Do Nothing
                        End Select

                        ' As in the fan coil block, the cooling duty overwrites cTBUnit only after
                        ' the heating row has been built.
                        cTBUnit.SetSIVal(DXFanCoilUnit.CoolingDuty.Value / 1000)

                        Select Case DXFanCoilUnit.CoolingDuty.Type
                            Case tpdSizedVariable.tpdSizedVariableValue
                                AddDataSourceItem(1,
                                                         New objTPDSizing(RM.GetString("SystemReport_SystemCooling"),
                                                                                 system.Name,
                                                                                 DXFanCoilUnit.GetFullName(),
                                                                                 RM.GetString("SystemReport_CoolingDuty"),
                                                                                 cTBUnit.GetDisplayVal,
                                                                                 cTBUnit.GetUnitString,
                                                                                 DXFanCoilUnit.GUID))
                            Case tpdSizedVariable.tpdSizedVariableSize,
                                 tpdSizedVariable.tpdSizedVariableSizeDone
                                AddDataSourceItem(1,
                                                             New objTPDSizing(RM.GetString("SystemReport_SystemCooling"),
                                                                                     system.Name,
                                                                                     DXFanCoilUnit.GetFullName(),
                                                                                     RM.GetString("SystemReport_SizedCoolingDuty"),
                                                                                     cTBUnit.GetDisplayVal,
                                                                                     cTBUnit.GetUnitString,
                                                                                     DXFanCoilUnit.GUID))
                            Case tpdSizedVariable.tpdSizedVariableNone
                                'Do Nothing
                        End Select

                        ' The DX coil unit's design flow is loaded into cFRUnit after both duty
                        ' rows, so it cannot disturb the duty values already copied into rows.
                        cFRUnit.SetSIVal(DXFanCoilUnit.DesignFlowRate.Value)

                        Select Case DXFanCoilUnit.DesignFlowType
                            ' tpdFlowRate_Total counts as sized here as well, matching the fan
                            ' coil unit.
                            Case tpdFlowRateType.tpdFlowRate_FlowPerAreaofZone, tpdFlowRateType.tpdFlowRate_FlowPerArea, tpdFlowRateType.tpdFlowRate_FlowPerOccupant, tpdFlowRateType.tpdFlowRate_FlowPerTotalFloorArea, tpdFlowRateType.tpdFlowRate_Total
                                AddDataSourceItem(1,
                                                             New objTPDSizing(RM.GetString("SystemReport_AirFlowRates"),
                                                                                     system.Name,
                                                                                     DXFanCoilUnit.GetFullName(),
                                                                                     RM.GetString("SystemReport_SizedDesignFlowRate"),
                                                                                     cFRUnit.GetDisplayVal,
                                                                                     cFRUnit.GetUnitString,
                                                                                     DXFanCoilUnit.GUID))
                            Case tpdFlowRateType.tpdFlowRateValue
                                AddDataSourceItem(1,
                                                             New objTPDSizing(RM.GetString("SystemReport_AirFlowRates"),
                                                                                     system.Name,
                                                                                     DXFanCoilUnit.GetFullName(),
                                                                                     RM.GetString("SystemReport_DesignFlowRate"),
                                                                                     cFRUnit.GetDisplayVal,
                                                                                     cFRUnit.GetUnitString,
                                                                                     DXFanCoilUnit.GUID))
                            Case tpdFlowRateType.tpdFlowRateNone
                                'Do Nothing
                        End Select
                    Catch ex As Exception
                    End Try

                    ' A ChilledBeam has a single Duty, reported under the SystemCooling category
                    ' with the plain or sized duty label, followed by a design flow row.
                    Try
                        Dim chilledBeam As ChilledBeam = zoneComponent
                        cTBUnit.SetSIVal(chilledBeam.Duty.Value / 1000)

                        Select Case chilledBeam.Duty.Type
                            Case tpdSizedVariable.tpdSizedVariableNone
                                'Do Nothing
                            Case tpdSizedVariable.tpdSizedVariableValue
                                ' A fixed chilled beam duty is shown under the plain duty label,
                                ' but in the cooling category.
                                AddDataSourceItem(1,
                                                             New objTPDSizing(RM.GetString("SystemReport_SystemCooling"),
                                                                                     system.Name,
                                                                                     chilledBeam.GetFullName(),
                                                                                     RM.GetString("SystemReport_Duty"),
                                                                                     cTBUnit.GetDisplayVal,
                                                                                     cTBUnit.GetUnitString,
                                                                                     chilledBeam.GUID))
                            Case tpdSizedVariable.tpdSizedVariableSize, tpdSizedVariable.tpdSizedVariableSizeDone
                                AddDataSourceItem(1,
                                                             New objTPDSizing(RM.GetString("SystemReport_SystemCooling"),
                                                                                     system.Name,
                                                                                     chilledBeam.GetFullName(),
                                                                                     RM.GetString("SystemReport_SizedDuty"),
                                                                                     cTBUnit.GetDisplayVal,
                                                                                     cTBUnit.GetUnitString,
                                                                                     chilledBeam.GUID))
                        End Select

                        ' The chilled beam's design flow follows the fan rules: tpdFlowRate_Total
                        ' is not listed, so that type adds no row here.
                        cFRUnit.SetSIVal(chilledBeam.DesignFlowRate.Value)

                        Select Case chilledBeam.DesignFlowType
                            Case tpdFlowRateType.tpdFlowRate_FlowPerAreaofZone, tpdFlowRateType.tpdFlowRate_FlowPerArea, tpdFlowRateType.tpdFlowRate_FlowPerOccupant, tpdFlowRateType.tpdFlowRate_FlowPerTotalFloorArea
                                ' Per-area and per-occupant chilled beam flow types are labelled
                                ' as sized design flow rate.
                                AddDataSourceItem(1,
                                                             New objTPDSizing(RM.GetString("SystemReport_AirFlowRates"),
                                                                                     system.Name,
                                                                                     chilledBeam.GetFullName(),
                                                                                     RM.GetString("SystemReport_SizedDesignFlowRate"),
                                                                                     cFRUnit.GetDisplayVal,
                                                                                     cFRUnit.GetUnitString,
                                                                                     chilledBeam.GUID))
                            Case tpdFlowRateType.tpdFlowRateValue
                                AddDataSourceItem(1,
                                                             New objTPDSizing(RM.GetString("SystemReport_AirFlowRates"),
                                                                                     system.Name,
                                                                                     chilledBeam.GetFullName(),
                                                                                     RM.GetString("SystemReport_DesignFlowRate"),
                                                                                     cFRUnit.GetDisplayVal,
                                                                                     cFRUnit.GetUnitString,
                                                                                     chilledBeam.GUID))
                            Case tpdFlowRateType.tpdFlowRateNone
                                'Do Nothing
                        End Select

                    Catch ex As Exception
                    End Try
                Next zoneComponentNum
            Catch ex As Exception
            End Try

            ' A HeatingCoil adds one duty row under SystemHeating, divided by 1000 like every
            ' other duty.
            Try
                Dim heatingCoil As HeatingCoil = component
                cTBUnit.SetSIVal(heatingCoil.Duty.Value / 1000)

                ' A heating coil whose duty type is None adds no row. Because no other quantity is
                ' read, the component then contributes nothing from this block.
                Select Case heatingCoil.Duty.Type
                    Case tpdSizedVariable.tpdSizedVariableValue
                        AddDataSourceItem(1,
                                                     New objTPDSizing(RM.GetString("SystemReport_SystemHeating"),
                                                                             system.Name,
                                                                             heatingCoil.GetFullName(),
                                                                             RM.GetString("SystemReport_Duty"),
                                                                             cTBUnit.GetDisplayVal,
                                                                             cTBUnit.GetUnitString,
                                                                             heatingCoil.GUID))
                    Case tpdSizedVariable.tpdSizedVariableSize, tpdSizedVariable.tpdSizedVariableSizeDone
                        AddDataSourceItem(1,
                                                     New objTPDSizing(RM.GetString("SystemReport_SystemHeating"),
                                                                             system.Name,
                                                                             heatingCoil.GetFullName(),
                                                                             RM.GetString("SystemReport_SizedDuty"),
                                                                             cTBUnit.GetDisplayVal,
                                                                             cTBUnit.GetUnitString,
                                                                             heatingCoil.GUID))
                    Case tpdSizedVariable.tpdSizedVariableNone
                        'Do Nothing
                End Select
            Catch ex As Exception
            End Try

            ' A CoolingCoil adds one duty row under SystemCooling. Its labels are the plain and
            ' sized duty labels also used by heating coils and radiators, so the category is what
            ' separates heating from cooling.
            Try
                Dim coolingCoil As CoolingCoil = component
                cTBUnit.SetSIVal(coolingCoil.Duty.Value / 1000)

                Select Case coolingCoil.Duty.Type
                    Case tpdSizedVariable.tpdSizedVariableValue
                        AddDataSourceItem(1,
                                                     New objTPDSizing(RM.GetString("SystemReport_SystemCooling"),
                                                                             system.Name,
                                                                             coolingCoil.GetFullName(),
                                                                             RM.GetString("SystemReport_Duty"),
                                                                             cTBUnit.GetDisplayVal,
                                                                             cTBUnit.GetUnitString,
                                                                             coolingCoil.GUID))
                    Case tpdSizedVariable.tpdSizedVariableSize, tpdSizedVariable.tpdSizedVariableSizeDone
                        AddDataSourceItem(1,
                                                     New objTPDSizing(RM.GetString("SystemReport_SystemCooling"),
                                                                             system.Name,
                                                                             coolingCoil.GetFullName(),
                                                                             RM.GetString("SystemReport_SizedDuty"),
                                                                             cTBUnit.GetDisplayVal,
                                                                             cTBUnit.GetUnitString,
                                                                             coolingCoil.GUID))
                    Case tpdSizedVariable.tpdSizedVariableNone
                        'Do Nothing
                End Select
            Catch ex As Exception
            End Try

            ' A DXCoil adds a heating and a cooling duty row. Both use the generic duty labels
            ' rather than the heating and cooling duty labels of the zone units, so the two rows
            ' differ only in category and value.
            Try
                Dim DXCoil As DXCoil = component
                cTBUnit.SetSIVal(DXCoil.HeatingDuty.Value / 1000)

                ' The heating duty type of a DXCoil is checked independently of its cooling duty
                ' type, so a coil may add one, both or neither of the two rows.
                Select Case DXCoil.HeatingDuty.Type
                    Case tpdSizedVariable.tpdSizedVariableValue
                        AddDataSourceItem(1,
                                                     New objTPDSizing(RM.GetString("SystemReport_SystemHeating"),
                                                                             system.Name,
                                                                             DXCoil.GetFullName(),
                                                                             RM.GetString("SystemReport_Duty"),
                                                                             cTBUnit.GetDisplayVal,
                                                                             cTBUnit.GetUnitString,
                                                                             DXCoil.GUID))
                    Case tpdSizedVariable.tpdSizedVariableSize, tpdSizedVariable.tpdSizedVariableSizeDone
                        AddDataSourceItem(1,
                                                     New objTPDSizing(RM.GetString("SystemReport_SystemHeating"),
                                                                             system.Name,
                                                                             DXCoil.GetFullName(),
                                                                             RM.GetString("SystemReport_SizedDuty"),
                                                                             cTBUnit.GetDisplayVal,
                                                                             cTBUnit.GetUnitString,
                                                                             DXCoil.GUID))
                    Case tpdSizedVariable.tpdSizedVariableNone
                        'Do Nothing
                End Select

                ' The cooling duty overwrites cTBUnit after the heating row has taken its value.
                ' For example, a heating duty of 8000 and a cooling duty of 6000 produce rows
                ' built from 8 and 6.
                cTBUnit.SetSIVal(DXCoil.CoolingDuty.Value / 1000)

                Select Case DXCoil.CoolingDuty.Type
                    Case tpdSizedVariable.tpdSizedVariableValue
                        AddDataSourceItem(1,
                                                     New objTPDSizing(RM.GetString("SystemReport_SystemCooling"),
                                                                             system.Name,
                                                                             DXCoil.GetFullName(),
                                                                             RM.GetString("SystemReport_Duty"),
                                                                             cTBUnit.GetDisplayVal,
                                                                             cTBUnit.GetUnitString,
                                                                             DXCoil.GUID))
                    Case tpdSizedVariable.tpdSizedVariableSize, tpdSizedVariable.tpdSizedVariableSizeDone
                        AddDataSourceItem(1,
                                                     New objTPDSizing(RM.GetString("SystemReport_SystemCooling"),
                                                                             system.Name,
                                                                             DXCoil.GetFullName(),
                                                                             RM.GetString("SystemReport_SizedDuty"),
                                                                             cTBUnit.GetDisplayVal,
                                                                             cTBUnit.GetUnitString,
                                                                             DXCoil.GUID))
                    Case tpdSizedVariable.tpdSizedVariableNone
                        'Do Nothing
                End Select

            Catch ex As Exception
            End Try

            ' A ComponentGroup is handled by recursion: the same method runs on the group's
            ' members with the same system, so their rows carry the system's name. If component is
            ' not a group, the conversion fails and the empty Catch ends this iteration.
            Try
                Dim componentGroup As ComponentGroup = component
                ' The rows of a group's members are added before the next component at this level
                ' is visited. For components Fan A, Group G holding Coil B, then Damper C, rows
                ' appear in the order A, B, C. Each nesting level adds one call with its own unit
                ' objects.
                AddSystemSizingDetails(system, componentGroup)
            Catch ex As Exception
            End Try
        Next componentNum

    End Sub

#End Region

End Module
