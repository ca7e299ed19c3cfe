' Turns the components of a TPD system, or of a component group inside it, into label/value rows
' for the report data source. AddComponentDetails walks the components by 1-based index and finds
' each one's concrete type by trying conversions in a fixed order inside a retry loop. For each
' reported property it adds one objTPDSystem row through AddDataSourceItem, always to data source
' 1, with labels and fallback texts taken from the RM resource lookup. Component groups are
' handled by a recursive call, so nested components end up in the same data source under the same
' system, in the order they are visited.
Imports TPD
Imports TBD
Imports TAS3D
Imports CYDAFEN.ReportGenerator.Data
Imports TSD
Imports Microsoft.Reporting.WinForms
Imports CYDAFEN.Controls
Imports Microsoft.Reporting.WinForms.ServerReport
Imports TasConv
Imports CYDAFEN.ReportGenerator.AppEnums

Partial Public Module reportGlobals

#Region "'Data Generation' Functions"

    ''' <summary>
    ''' Adds report rows for every component held directly by sys when isSys is True, or by grp when
    ''' it is False; only the selected one is used to count and fetch components, though sys is
    ''' still passed into every row. imgPath is handed unchanged to each row. Nothing is returned:
    ''' the only effects are the rows added and a console message for each conversion that fails.
    ''' </summary>
    Private Sub AddComponentDetails(sys As TPD.System, grp As TPD.ComponentGroup, imgPath As String, isSys As Boolean)

        ' A count of zero means the For loop below makes no pass, so an empty system or group adds
        ' no rows.
        Dim count As Integer = 0
        ' The same isSys choice is made again inside the loop, so counting and fetching always use
        ' the same source.
        If isSys Then
            count = sys.GetComponentCount()
        Else
            count = grp.GetComponentCount()
        End If

        ' Component indices here are 1-based and run from 1 up to the count inclusive.
        For i As Integer = 1 To count
            ' gotComp ends the retry loop once a case has reported the component; it is reset for
            ' every component.
            Dim gotComp As Boolean = False
            Dim comp As Object
            ' comp is held as Object so that each case below can try converting it to a different
            ' component type.
            If isSys Then
                comp = sys.GetComponent(i)
            Else
                comp = grp.GetComponent(i)
            End If

            ' vCode selects the type conversion to try next. A failed conversion throws, is caught
            ' below, and moves vCode on by one, so the cases work as an ordered type test. For
            ' example, a cooling coil fails cases 0, 1 and 2, printing three messages, succeeds at
            ' case 3, and the loop ends with vCode at 4.
            Dim vCode As Integer = 0
            ' The loop ends when a case sets gotComp or when vCode reaches 9 and Case Else exits.
            ' An object that matches none of the nine cases therefore prints nine messages and
            ' adds no rows.
            Do Until gotComp = True
                Try
                    Select Case vCode
                        Case 0
                            'Cast to sub type of TPDComponent
                            Dim ex As Exchanger = (comp)
                            'Exchanger

                            Dim schedule As String = RM.GetString("SystemReport_FromSystem")
                            ' These default texts stay in place when the component has no schedule
                            ' of its own, or when its setpoint is left to a controller.
                            Dim settings As String = RM.GetString("SystemReport_FromController")
                            'Schedule
                            If ex.GetSchedule IsNot Nothing Then
                                schedule = ex.GetSchedule.Name
                            End If
                            'Duty
                            If ex.GetControlArcCount(1) = 0 Then
                                ' The fixed Setpoint is shown only when GetControlArcCount(1)
                                ' returns zero; any other count keeps the 'from controller' text.
                                settings = ex.Setpoint.ToString
                            End If

                            'Add to datasource so displays in report
                            AddDataSourceItem(1, New objTPDSystem(sys, imgPath, ex, RM.GetString("SystemReport_Schedule"), schedule))
                            ' Each row carries sys, imgPath and the component object, plus a label
                            ' from the resource lookup and the value as text. Numbers use their
                            ' default ToString formatting. Rows appear in the report in the order
                            ' they are added here.
                            AddDataSourceItem(1, New objTPDSystem(sys, imgPath, ex, RM.GetString("SystemReport_SensibleEfficiency"), ex.SensibleEfficiency.ToString))
                            AddDataSourceItem(1, New objTPDSystem(sys, imgPath, ex, RM.GetString("SystemReport_LatentEfficiency"), ex.LatentEfficiency.ToString))
                            AddDataSourceItem(1, New objTPDSystem(sys, imgPath, ex, RM.GetString("SystemReport_Setpoint"), settings))

                            ' Marking success stops the retry loop once vCode is incremented
                            ' below. Without it the next case would attempt its own conversion on
                            ' the same component, fail, and print a message.
                            gotComp = True

                        ' This case is reached only after the Exchanger conversion has failed.
                        Case 1
                            'Cast to sub type of TPDComponent
                            Dim fanComp As Fan = (comp)
                            'Fan

                            Dim schedule As String = RM.GetString("SystemReport_FromSystem")
                            ' The fan's electrical group is read through GetElectricalGroup(1),
                            ' and the 'None' text stays when that returns Nothing.
                            Dim electricalGrp As String = RM.GetString("SystemReport_None")

                            'Schedule
                            If fanComp.GetSchedule IsNot Nothing Then
                                ' The schedule name replaces the 'from system' default only when
                                ' the fan has its own schedule.
                                schedule = fanComp.GetSchedule.Name
                            End If
                            'Electrical Group
                            If fanComp.GetElectricalGroup(1) IsNot Nothing Then
                                electricalGrp = fanComp.GetElectricalGroup(1).Name
                            End If

                            AddDataSourceItem(1, New objTPDSystem(sys, imgPath, fanComp, RM.GetString("SystemReport_Schedule"), schedule))
                            AddDataSourceItem(1, New objTPDSystem(sys, imgPath, fanComp, RM.GetString("SystemReport_ElectricalCol"), electricalGrp))

                            'Design Flow
                            Select Case fanComp.DesignFlowType
                                ' When no flow-rate type is set, the fan's Capacity is reported
                                ' instead of a flow rate.
                                Case TPD.tpdFlowRateType.tpdFlowRateNone
                                    AddDataSourceItem(1, New objTPDSystem(sys, imgPath, fanComp, RM.GetString("SystemReport_DesignFlowSource"), RM.GetString("SystemReport_None")))
                                    AddDataSourceItem(1, New objTPDSystem(sys, imgPath, fanComp, RM.GetString("SystemReport_Capacity"), fanComp.Capacity.ToString))

                                ' The Value type adds four rows: the source, the numeric design
                                ' flow rate, and two more source rows carrying the all-zones fresh
                                ' air and all-zones flow rate texts.
                                Case TPD.tpdFlowRateType.tpdFlowRateValue
                                    AddDataSourceItem(1, New objTPDSystem(sys, imgPath, fanComp, RM.GetString("SystemReport_DesignFlowSource"), RM.GetString("SystemReport_Value")))
                                    AddDataSourceItem(1, New objTPDSystem(sys, imgPath, fanComp, RM.GetString("SystemReport_DesignFlowRate"), fanComp.DesignFlowRate.ToString))
                                    AddDataSourceItem(1, New objTPDSystem(sys, imgPath, fanComp, RM.GetString("SystemReport_DesignFlowSource"), RM.GetString("SystemReport_AllZonesFreshAir")))
                                    AddDataSourceItem(1, New objTPDSystem(sys, imgPath, fanComp, RM.GetString("SystemReport_DesignFlowSource"), RM.GetString("SystemReport_AllZonesFlowRate")))

                                ' Nearest-zone types report only the source text, with no numeric
                                ' rate. A flow type outside the four listed cases adds no
                                ' design-flow row.
                                Case TPD.tpdFlowRateType.tpdFlowRateNearestZoneFreshAir
                                    AddDataSourceItem(1, New objTPDSystem(sys, imgPath, fanComp, RM.GetString("SystemReport_DesignFlowSource"), RM.GetString("SystemReport_NearestZoneFreshAir")))

                                Case TPD.tpdFlowRateType.tpdFlowRateNearestZoneFlowRate
                                    AddDataSourceItem(1, New objTPDSystem(sys, imgPath, fanComp, RM.GetString("SystemReport_DesignFlowSource"), RM.GetString("SystemReport_NearestZoneFlowRate")))
                            End Select

                            'Minimum Flow
                            Select Case fanComp.MinimumFlowType
                                ' Minimum-flow rows reuse the design-flow labels, so in the report
                                ' they can be told apart from the design-flow rows only by coming
                                ' after them. Here the None case adds no capacity row.
                                Case TPD.tpdFlowRateType.tpdFlowRateNone
                                    AddDataSourceItem(1, New objTPDSystem(sys, imgPath, fanComp, RM.GetString("SystemReport_DesignFlowSource"), RM.GetString("SystemReport_None")))

                                Case TPD.tpdFlowRateType.tpdFlowRateValue
                                    AddDataSourceItem(1, New objTPDSystem(sys, imgPath, fanComp, RM.GetString("SystemReport_DesignFlowSource"), RM.GetString("SystemReport_Value")))
                                    ' MinimumFlowRate is shown under the DesignFlowRate label.
                                    AddDataSourceItem(1, New objTPDSystem(sys, imgPath, fanComp, RM.GetString("SystemReport_DesignFlowRate"), fanComp.MinimumFlowRate.ToString))
                                    AddDataSourceItem(1, New objTPDSystem(sys, imgPath, fanComp, RM.GetString("SystemReport_DesignFlowSource"), RM.GetString("SystemReport_AllZonesFreshAir")))
                                    AddDataSourceItem(1, New objTPDSystem(sys, imgPath, fanComp, RM.GetString("SystemReport_DesignFlowSource"), RM.GetString("SystemReport_AllZonesFlowRate")))

                                Case TPD.tpdFlowRateType.tpdFlowRateNearestZoneFreshAir
                                    AddDataSourceItem(1, New objTPDSystem(sys, imgPath, fanComp, RM.GetString("SystemReport_DesignFlowSource"), RM.GetString("SystemReport_NearestZoneFreshAir")))

                                Case TPD.tpdFlowRateType.tpdFlowRateNearestZoneFlowRate
                                    AddDataSourceItem(1, New objTPDSystem(sys, imgPath, fanComp, RM.GetString("SystemReport_DesignFlowSource"), RM.GetString("SystemReport_NearestZoneFlowRate")))
                            End Select


                            ' Unlike the other numeric fields, the efficiency is read through its
                            ' Value member before it is formatted.
                            AddDataSourceItem(1, New objTPDSystem(sys, imgPath, fanComp, RM.GetString("SystemReport_OverallEfficiency"), fanComp.OverallEfficiency.Value.ToString))

                            AddDataSourceItem(1, New objTPDSystem(sys, imgPath, fanComp, RM.GetString("SystemReport_HeatGainFactor"), fanComp.HeatGainFactor.ToString))

                            ' The fan ends with three fixed rows: overall efficiency, heat gain
                            ' factor and pressure, in that order.
                            AddDataSourceItem(1, New objTPDSystem(sys, imgPath, fanComp, RM.GetString("SystemReport_Pressure"), fanComp.Pressure.ToString))

                            gotComp = True
                        ' Heating coils add schedule, heating group and setpoint rows, then the
                        ' duty rows.
                        Case 2
                            'Cast to sub type of TPDComponent
                            Dim heat As HeatingCoil = (comp)
                            'Heating Coil

                            Dim schedule As String = RM.GetString("SystemReport_FromSystem")
                            Dim heatingGrp As String = RM.GetString("SystemReport_None")
                            Dim settings As String = RM.GetString("SystemReport_FromController")

                            'Schedule
                            If heat.GetSchedule IsNot Nothing Then
                                schedule = heat.GetSchedule.Name
                            End If
                            'Heating Group
                            If heat.GetHeatingGroup IsNot Nothing Then
                                ' The heating group name replaces the 'None' text only when
                                ' GetHeatingGroup returns an object.
                                heatingGrp = heat.GetHeatingGroup.Name
                            End If
                            'Settings
                            If heat.GetControlArcCount(1) = 0 Then
                                ' As with the exchanger, the fixed setpoint is used only when
                                ' GetControlArcCount(1) is zero.
                                settings = heat.Setpoint.ToString
                            End If

                            AddDataSourceItem(1, New objTPDSystem(sys, imgPath, heat, RM.GetString("SystemReport_Schedule"), schedule))
                            AddDataSourceItem(1, New objTPDSystem(sys, imgPath, heat, RM.GetString("SystemReport_HeatingCol"), heatingGrp))
                            AddDataSourceItem(1, New objTPDSystem(sys, imgPath, heat, RM.GetString("SystemReport_Setpoint"), settings))

                            'Sized variable "duty"
                            Select Case heat.DutyType
                                ' Duty type None adds a single 'not used' row and no numeric
                                ' value. A duty type outside the listed cases adds no duty row.
                                Case tpdSizedVariable.tpdSizedVariableNone
                                    AddDataSourceItem(1, New objTPDSystem(sys, imgPath, heat, RM.GetString("SystemReport_Duty"), RM.GetString("SystemReport_NotUsed")))


                                Case tpdSizedVariable.tpdSizedVariableValue
                                    ' A fixed duty is shown as its number.
                                    AddDataSourceItem(1, New objTPDSystem(sys, imgPath, heat, RM.GetString("SystemReport_Duty"), heat.Duty.ToString))

                                ' Both sizing states are reported the same way: a 'sized' marker,
                                ' the duty fraction, and one row for each design condition.
                                Case tpdSizedVariable.tpdSizedVariableSize,
                                     tpdSizedVariable.tpdSizedVariableSizeDone
                                    AddDataSourceItem(1, New objTPDSystem(sys, imgPath, heat, RM.GetString("SystemReport_Duty"), RM.GetString("SystemReport_Sized")))
                                    AddDataSourceItem(1, New objTPDSystem(sys, imgPath, heat, RM.GetString("SystemReport_SizeFraction"), heat.DutyFraction.ToString))
                                    'Output Design Conditions
                                    For c As Integer = 1 To heat.GetDesignConditionCount
                                        ' Condition labels are numbered from 1. For example, the
                                        ' second condition gets the design-condition text followed
                                        ' by '(2)' and shows that condition's Name. A count of
                                        ' zero adds no condition rows.
                                        AddDataSourceItem(1, New objTPDSystem(sys, imgPath, heat, RM.GetString("SystemReport_DesignCondition") & "(" & c.ToString & ")", heat.GetDesignCondition(c).Name))
                                    Next

                            End Select

                            gotComp = True

                        ' Cooling coils report the same rows as heating coils, but with the
                        ' cooling group in place of the heating group and an extra bypass factor
                        ' row before the duty rows.
                        Case 3
                            'Cast to sub type of TPDComponent
                            Dim cool As CoolingCoil = (comp)

                            'Cooling Coil
                            Dim schedule As String = RM.GetString("SystemReport_FromSystem")
                            Dim coolingGrp As String = RM.GetString("SystemReport_None")
                            Dim settings As String = RM.GetString("SystemReport_FromController")

                            'Schedule
                            If cool.GetSchedule IsNot Nothing Then
                                schedule = cool.GetSchedule.Name
                            End If
                            'Cooling Group
                            If cool.GetCoolingGroup IsNot Nothing Then
                                coolingGrp = cool.GetCoolingGroup.Name
                            End If
                            'Settings
                            If cool.GetControlArcCount(1) = 0 Then
                                ' The setpoint follows the same zero-control-arc rule as the
                                ' heating coil.
                                settings = cool.Setpoint.ToString
                            End If

                            AddDataSourceItem(1, New objTPDSystem(sys, imgPath, cool, RM.GetString("SystemReport_Schedule"), schedule))
                            AddDataSourceItem(1, New objTPDSystem(sys, imgPath, cool, RM.GetString("SystemReport_CoolingCol"), coolingGrp))
                            AddDataSourceItem(1, New objTPDSystem(sys, imgPath, cool, RM.GetString("SystemReport_Setpoint"), settings))
                            AddDataSourceItem(1, New objTPDSystem(sys, imgPath, cool, RM.GetString("SystemReport_BypassFactor"), cool.BypassFactor.ToString))

                            Select Case cool.DutyType
                                Case tpdSizedVariable.tpdSizedVariableNone
                                    AddDataSourceItem(1, New objTPDSystem(sys, imgPath, cool, RM.GetString("SystemReport_Duty"), RM.GetString("SystemReport_NotUsed")))


                                Case tpdSizedVariable.tpdSizedVariableValue
                                    ' A fixed cooling duty is shown as its number.
                                    AddDataSourceItem(1, New objTPDSystem(sys, imgPath, cool, RM.GetString("SystemReport_Duty"), cool.Duty.ToString))

                                Case tpdSizedVariable.tpdSizedVariableSize,
                                     tpdSizedVariable.tpdSizedVariableSizeDone
                                    AddDataSourceItem(1, New objTPDSystem(sys, imgPath, cool, RM.GetString("SystemReport_Duty"), RM.GetString("SystemReport_Sized")))
                                    AddDataSourceItem(1, New objTPDSystem(sys, imgPath, cool, RM.GetString("SystemReport_SizedFraction"), cool.DutyFraction.ToString))
                                    'Output Design Conditions
                                    For c As Integer = 1 To cool.GetDesignConditionCount
                                        ' Condition rows are numbered from 1, as for the heating
                                        ' coil.
                                        AddDataSourceItem(1, New objTPDSystem(sys, imgPath, cool, RM.GetString("SystemReport_DesignCondition") & "(" & c.ToString & ")", cool.GetDesignCondition(c).Name))
                                    Next
                            End Select

                            gotComp = True

                        ' Spray humidifiers have no controller default: Setpoint is always
                        ' reported directly under the RH setpoint label, and the control arc count
                        ' is not checked.
                        Case 4
                            'Cast to sub type of TPDComponent
                            Dim sprayhum As SprayHumidifier = (comp)

                            'Spray Humidifier

                            Dim schedule As String = RM.GetString("SystemReport_FromSystem")

                            If sprayhum.GetSchedule IsNot Nothing Then
                                schedule = sprayhum.GetSchedule.Name
                            End If


                            AddDataSourceItem(1, New objTPDSystem(sys, imgPath, sprayhum, RM.GetString("SystemReport_Schedule"), schedule))
                            AddDataSourceItem(1, New objTPDSystem(sys, imgPath, sprayhum, RM.GetString("SystemReport_RHSetpoint"), sprayhum.Setpoint.ToString))
                            AddDataSourceItem(1, New objTPDSystem(sys, imgPath, sprayhum, RM.GetString("SystemReport_Effectiveness"), sprayhum.Effectiveness.ToString))


                            ' Water flow capacity follows the same sized-variable pattern as duty,
                            ' but its sized branch adds no fraction row, only the marker and the
                            ' design conditions.
                            Select Case sprayhum.WaterFlowCapacityType
                                Case tpdSizedVariable.tpdSizedVariableNone
                                    AddDataSourceItem(1, New objTPDSystem(sys, imgPath, sprayhum, RM.GetString("SystemReport_WaterFlowCapacity"), RM.GetString("SystemReport_NotUsed")))


                                Case tpdSizedVariable.tpdSizedVariableValue
                                    AddDataSourceItem(1, New objTPDSystem(sys, imgPath, sprayhum, RM.GetString("SystemReport_WaterFlowCapacity"), sprayhum.WaterFlowCapacity.ToString))

                                Case tpdSizedVariable.tpdSizedVariableSize,
                                     tpdSizedVariable.tpdSizedVariableSizeDone
                                    AddDataSourceItem(1, New objTPDSystem(sys, imgPath, sprayhum, RM.GetString("SystemReport_WaterFlowCapacity"), RM.GetString("SystemReport_Sized")))

                                    'Output Design Conditions
                                    For c As Integer = 1 To sprayhum.GetDesignConditionCount
                                        ' A design-condition count of zero adds only the 'sized'
                                        ' marker row.
                                        AddDataSourceItem(1, New objTPDSystem(sys, imgPath, sprayhum, RM.GetString("SystemReport_DesignCondition") & "(" & c.ToString & ")", sprayhum.GetDesignCondition(c).Name))
                                    Next
                            End Select

                            gotComp = True

                        ' Steam humidifiers read their electrical group with no index argument,
                        ' unlike fans. They also report water supply temperature and the RH
                        ' setpoint directly, without a control arc check.
                        Case 5
                            'Cast to sub type of TPDComponent
                            Dim steam As SteamHumidifier = (comp)

                            'Steam Humidifier
                            Dim schedule As String = RM.GetString("SystemReport_FromSystem")
                            Dim electricalGrp As String = RM.GetString("SystemReport_None")

                            'Schedule
                            If steam.GetSchedule IsNot Nothing Then
                                schedule = steam.GetSchedule.Name
                            End If
                            'Electrical Group
                            If steam.GetElectricalGroup IsNot Nothing Then
                                electricalGrp = steam.GetElectricalGroup.Name
                            End If

                            AddDataSourceItem(1, New objTPDSystem(sys, imgPath, steam, RM.GetString("SystemReport_Schedule"), schedule))
                            AddDataSourceItem(1, New objTPDSystem(sys, imgPath, steam, RM.GetString("SystemReport_ElectricCol"), electricalGrp))
                            AddDataSourceItem(1, New objTPDSystem(sys, imgPath, steam, RM.GetString("SystemReport_WaterSupplyTemp"), steam.WaterSupplyTemp.ToString))
                            AddDataSourceItem(1, New objTPDSystem(sys, imgPath, steam, RM.GetString("SystemReport_RHSetpoint"), steam.Setpoint.ToString))

                            Select Case steam.DutyType
                                Case tpdSizedVariable.tpdSizedVariableNone
                                    AddDataSourceItem(1, New objTPDSystem(sys, imgPath, steam, RM.GetString("SystemReport_Duty"), RM.GetString("SystemReport_NotUsed")))

                                Case tpdSizedVariable.tpdSizedVariableValue
                                    AddDataSourceItem(1, New objTPDSystem(sys, imgPath, steam, RM.GetString("SystemReport_Duty"), steam.Duty.ToString))

                                Case tpdSizedVariable.tpdSizedVariableSize,
                                     tpdSizedVariable.tpdSizedVariableSizeDone
                                    AddDataSourceItem(1, New objTPDSystem(sys, imgPath, steam, RM.GetString("SystemReport_Duty"), RM.GetString("SystemReport_Sized")))
                                    ' In the sized branch, the duty fraction is converted with
                                    ' CStr instead of ToString.
                                    AddDataSourceItem(1, New objTPDSystem(sys, imgPath, steam, RM.GetString("SystemReport_SizedFraction"), CStr(steam.DutyFraction)))

                                    'Output Design Conditions
                                    For c As Integer = 1 To steam.GetDesignConditionCount
                                        ' Condition rows are numbered from 1; none are added when
                                        ' the count is zero.
                                        AddDataSourceItem(1, New objTPDSystem(sys, imgPath, steam, RM.GetString("SystemReport_DesignCondition") & "(" & c.ToString & ")", steam.GetDesignCondition(c).Name))
                                    Next

                            End Select

                            gotComp = True

                        ' Dampers report only their schedule and design flow, with no
                        ' minimum-flow, efficiency or setpoint rows.
                        Case 6
                            'Cast to sub type of TPDComponent
                            Dim damperComp As Damper = (comp)

                            'Constant Volume Damper
                            Dim schedule As String = RM.GetString("SystemReport_FromSystem")

                            'Schedule
                            If damperComp.GetSchedule IsNot Nothing Then
                                schedule = damperComp.GetSchedule.Name
                            End If

                            AddDataSourceItem(1, New objTPDSystem(sys, imgPath, damperComp, RM.GetString("SystemReport_Schedule"), schedule))

                            'Fan Design Flow - Damper (combined with fan for isFan)
                            Select Case damperComp.DesignFlowType
                                Case TPD.tpdFlowRateType.tpdFlowRateNone
                                    AddDataSourceItem(1, New objTPDSystem(sys, imgPath, damperComp, RM.GetString("SystemReport_DesignFlowSource"), RM.GetString("SystemReport_None")))
                                    ' With no flow type set, the damper's Capacity takes the place
                                    ' of a flow rate, as it does for fans.
                                    AddDataSourceItem(1, New objTPDSystem(sys, imgPath, damperComp, RM.GetString("SystemReport_Capacity"), damperComp.Capacity.ToString))

                                Case TPD.tpdFlowRateType.tpdFlowRateValue
                                    AddDataSourceItem(1, New objTPDSystem(sys, imgPath, damperComp, RM.GetString("SystemReport_DesignFlowSource"), RM.GetString("SystemReport_Value")))
                                    ' The Value case adds the same four rows as the fan's
                                    ' design-flow section.
                                    AddDataSourceItem(1, New objTPDSystem(sys, imgPath, damperComp, RM.GetString("SystemReport_DesignFlowRate"), damperComp.DesignFlowRate.ToString))
                                    AddDataSourceItem(1, New objTPDSystem(sys, imgPath, damperComp, RM.GetString("SystemReport_DesignFlowSource"), RM.GetString("SystemReport_AllZonesFreshAir")))
                                    AddDataSourceItem(1, New objTPDSystem(sys, imgPath, damperComp, RM.GetString("SystemReport_DesignFlowSource"), RM.GetString("SystemReport_AllZonesFlowRate")))

                                Case TPD.tpdFlowRateType.tpdFlowRateNearestZoneFreshAir
                                    AddDataSourceItem(1, New objTPDSystem(sys, imgPath, damperComp, RM.GetString("SystemReport_DesignFlowSource"), RM.GetString("SystemReport_NearestZoneFreshAir")))

                                Case TPD.tpdFlowRateType.tpdFlowRateNearestZoneFlowRate
                                    AddDataSourceItem(1, New objTPDSystem(sys, imgPath, damperComp, RM.GetString("SystemReport_DesignFlowSource"), RM.GetString("SystemReport_NearestZoneFlowRate")))
                            End Select
                            gotComp = True

                        ' Optimisers combine the fan's design-flow and minimum-flow rows with the
                        ' controller-style setpoint default used by the exchanger and coils.
                        Case 7
                            'Cast to sub type of TPDComponent
                            Dim opt As Optimiser = (comp)
                            'Controller Setpoint
                            Dim schedule As String = RM.GetString("SystemReport_FromSystem")
                            Dim settings As String = RM.GetString("SystemReport_FromController")
                            If opt.GetSchedule IsNot Nothing Then
                                schedule = opt.GetSchedule.Name
                            End If
                            ' The setpoint text is decided here, but its row is added only after
                            ' both flow sections.
                            If opt.GetControlArcCount(1) = 0 Then
                                settings = opt.Setpoint.ToString
                            End If

                            AddDataSourceItem(1, New objTPDSystem(sys, imgPath, opt, RM.GetString("SystemReport_Schedule"), schedule))

                            Select Case opt.DesignFlowType
                                Case TPD.tpdFlowRateType.tpdFlowRateNone
                                    AddDataSourceItem(1, New objTPDSystem(sys, imgPath, opt, RM.GetString("SystemReport_DesignFlowSource"), RM.GetString("SystemReport_None")))
                                    ' Capacity is reported only when no design-flow type is set.
                                    AddDataSourceItem(1, New objTPDSystem(sys, imgPath, opt, RM.GetString("SystemReport_Capacity"), opt.Capacity.ToString))

                                Case TPD.tpdFlowRateType.tpdFlowRateValue
                                    AddDataSourceItem(1, New objTPDSystem(sys, imgPath, opt, RM.GetString("SystemReport_DesignFlowSource"), RM.GetString("SystemReport_Value")))
                                    AddDataSourceItem(1, New objTPDSystem(sys, imgPath, opt, RM.GetString("SystemReport_DesignFlowRate"), opt.DesignFlowRate.ToString))
                                    AddDataSourceItem(1, New objTPDSystem(sys, imgPath, opt, RM.GetString("SystemReport_DesignFlowSource"), RM.GetString("SystemReport_AllZonesFreshAir")))
                                    AddDataSourceItem(1, New objTPDSystem(sys, imgPath, opt, RM.GetString("SystemReport_DesignFlowSource"), RM.GetString("SystemReport_AllZonesFlowRate")))

                                Case TPD.tpdFlowRateType.tpdFlowRateNearestZoneFreshAir
                                    AddDataSourceItem(1, New objTPDSystem(sys, imgPath, opt, RM.GetString("SystemReport_DesignFlowSource"), RM.GetString("SystemReport_NearestZoneFreshAir")))

                                Case TPD.tpdFlowRateType.tpdFlowRateNearestZoneFlowRate
                                    AddDataSourceItem(1, New objTPDSystem(sys, imgPath, opt, RM.GetString("SystemReport_DesignFlowSource"), RM.GetString("SystemReport_NearestZoneFlowRate")))
                            End Select

                            Select Case opt.MinimumFlowType
                                Case TPD.tpdFlowRateType.tpdFlowRateNone
                                    AddDataSourceItem(1, New objTPDSystem(sys, imgPath, opt, RM.GetString("SystemReport_DesignFlowSource"), RM.GetString("SystemReport_None")))

                                Case TPD.tpdFlowRateType.tpdFlowRateValue
                                    AddDataSourceItem(1, New objTPDSystem(sys, imgPath, opt, RM.GetString("SystemReport_DesignFlowSource"), RM.GetString("SystemReport_Value")))
                                    ' As with the fan, MinimumFlowRate is shown under the
                                    ' DesignFlowRate label.
                                    AddDataSourceItem(1, New objTPDSystem(sys, imgPath, opt, RM.GetString("SystemReport_DesignFlowRate"), opt.MinimumFlowRate.ToString))
                                    AddDataSourceItem(1, New objTPDSystem(sys, imgPath, opt, RM.GetString("SystemReport_DesignFlowSource"), RM.GetString("SystemReport_AllZonesFreshAir")))
                                    AddDataSourceItem(1, New objTPDSystem(sys, imgPath, opt, RM.GetString("SystemReport_DesignFlowSource"), RM.GetString("SystemReport_AllZonesFlowRate")))

                                Case TPD.tpdFlowRateType.tpdFlowRateNearestZoneFreshAir
                                    AddDataSourceItem(1, New objTPDSystem(sys, imgPath, opt, RM.GetString("SystemReport_DesignFlowSource"), RM.GetString("SystemReport_NearestZoneFreshAir")))

                                Case TPD.tpdFlowRateType.tpdFlowRateNearestZoneFlowRate
                                    AddDataSourceItem(1, New objTPDSystem(sys, imgPath, opt, RM.GetString("SystemReport_DesignFlowSource"), RM.GetString("SystemReport_NearestZoneFlowRate")))

                            End Select

                            ' The setpoint row comes after the flow rows, whereas the coils place
                            ' it before their duty rows.
                            AddDataSourceItem(1, New objTPDSystem(sys, imgPath, opt, RM.GetString("SystemReport_Setpoint"), settings))

                            gotComp = True


                        ' Groups are tried last, so a group is recognised only after all eight
                        ' single-component conversions have failed and printed their messages.
                        Case 8
                            'Cast to sub type of TPDComponent
                            Dim grpComp As ComponentGroup = comp
                            'Recursive call for each of the components in the group
                            Dim compNum As Integer = grpComp.GetComponentCount

                            ' Recursing with isSys False makes the nested call count and fetch
                            ' from grpComp while still tagging rows with the outer sys, so nested
                            ' groups are flattened into the same rows. gotComp is not set here:
                            ' after the call, vCode becomes 9 and Case Else leaves the loop.
                            AddComponentDetails(sys, grpComp, imgPath, False)

                        ' Case Else ends the attempts once all nine cases have been tried, so the
                        ' retry loop cannot run without end.
                        Case Else
                            Exit Do
                    End Select

                Catch ex As Exception
                    ' Any exception inside a case ends up here, not only a failed conversion. If
                    ' an error occurs partway through a case, the rows that case has already added
                    ' remain, and the next type is then tried on the same component.
                    Console.WriteLine(RM.GetString("Error15_CastFailed"))
                End Try

                ' Advancing vCode after both success and failure is what moves the type test
                ' forward. After a success it has no effect, because gotComp already ends the
                ' loop.
                vCode += 1
            Loop
        Next
    End Sub
#End Region
End Module
