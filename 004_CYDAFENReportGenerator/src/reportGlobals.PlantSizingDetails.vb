Imports CYDAFEN.ReportGenerator.Data
Imports CYDAFEN.ReportGenerator.DataSourceNames

Partial Public Module reportGlobals

#Region "General System Data Processing"

   ''' <summary>
   ''' Adds one sizing row for each sizable component in a plant room and descends into nested
   ''' component groups. Pass Nothing for group to start at the top level of the plant room. Nested
   ''' calls pass the group and keep the same plant, so every row carries the plant room name,
   ''' however deep the component sits. Rows appear in component order, and within one component in
   ''' the order of the blocks below.
   ''' </summary>
   Private Sub AddPlantSizingDetails(ByVal plant As TPD.PlantRoom, _
                                     ByVal [group] As TPD.PlantComponentGroup)

      ' Number of components to visit in this call, taken from the group when one is given and
      ' from the plant room otherwise. A For loop reads its upper bound once, at the start. If the
      ' component count changes while the loop runs, the number of indices visited stays the same.
      Dim iNoComps As Integer
      ' Loop counter that also serves as the 1-based position passed to GetComponent. Nothing
      ' reads it after the loop ends.
      Dim i As Integer

      ' Shared converter for every duty and capacity row in this call. Each block writes it with
      ' SetSIVal and reads it back before any other block runs. Its contents therefore mean
      ' nothing between blocks, and a later block or a later component simply overwrites what an
      ' earlier one left behind.
      Dim u As New TasConv.TasUnit
      Dim us As New TasConv.TasUnitClass
      ' Second shared converter, kept apart from u so that flow rates never pass through the duty
      ' unit. Cooling tower, dry cooler and pump rows all read it, each straight after setting its
      ' own value.
      Dim umc As New TasConv.TasUnit

      ' The second argument of Init selects the unit the converter works in. u serves every duty
      ' and capacity below, and umc every flow rate. Both are reused for every component, so
      ' SetSIVal must run before GetDisplayVal and GetUnitString are read. Otherwise a row would
      ' show the previous component's value.
      CType(u, TasConv.ITasUnit).Init(0.0, 54)
      CType(us, TasConv.ITasUnit).Init(0.0, 52)
      ' These converters are locals created before the loop. A recursive call for a nested group
      ' creates its own instances, so it leaves the values in this call's converters as they were.
      CType(umc, TasConv.ITasUnit).Init(0.0, 153)

      ' Nothing means the top level of the plant room. Otherwise only the members of this group
      ' are counted and listed.
      If [group] Is Nothing Then
         ' Top-level case. The count comes from the plant room itself, and the loop below also
         ' calls GetComponent on the plant room. Every index therefore stays within the container
         ' it was counted from.
         iNoComps = plant.GetComponentCount
      Else
         ' Group case. Both the count and each component fetched in the loop come from this same
         ' group, so index i stays in range for the container it is used on.
         iNoComps = [group].GetComponentCount
      End If

      ' Component indices are 1-based. A count of zero skips the loop and adds no rows.
      For i = 1 To iNoComps

         ' Declared inside the loop with an initialiser, so it is reset on every pass and never
         ' carries the previous component into the next iteration.
         Dim pc As TPD.PlantComponent = Nothing

         ' The same test on group that chose the count is repeated here for every index. The
         ' lookup container therefore always matches the container that supplied iNoComps.
         If [group] Is Nothing Then
            ' Top-level lookup by position, running from 1 up to the count read before the loop.
            pc = plant.GetComponent(i)
         Else
            ' Lookup by position within the group only. Components outside this group are not seen
            ' in this call, and plant is used only for the plant room name written on each row.
            pc = [group].GetComponent(i)
         End If

         ' Each Try block tries to view the component as one specific type. If the component is
         ' not that type, the cast throws and the empty Catch skips the block, so only matching
         ' blocks add rows. A component that matches more than one type gets rows from every
         ' matching block. Any other failure inside a block is also swallowed. That drops the
         ' block's remaining rows and nothing reports it.
         Try

            'Boilers
            Dim pcBO As TPD.BoilerPlant = CType(pc, TPD.BoilerPlant)

            ' The value is divided by 1000 before conversion. For example, a Duty.Value of 250000
            ' is passed to the converter as 250. The same scaling is used for every duty and
            ' capacity below.
            CType(u, TasConv.ITasUnit).SetSIVal(pcBO.Duty.Value / 1000)

            ' Calculated values are labelled as duty, and specified or sized values as sized duty.
            ' Unknown values add no row. Every duty and capacity block below follows this mapping.
            Select Case pcBO.Duty.Type
               ' A Duty of type Value gets the plain duty label. For example, a boiler whose
               ' Duty.Value is 150000 and whose type is Value yields one row under the plant
               ' heating heading. That row carries the SystemReport_Duty text and the converter's
               ' display value for 150.
               Case TPD.tpdSizedVariable.tpdSizedVariableValue
                  ' Arguments are, in order: report heading, plant room name, component name,
                  ' value label, display value, unit string and the component GUID. The display
                  ' value and unit string are read when the row is created.
                  AddDataSourceItem(DataItemTypes.ditSizingItem, New objTPDSizing(RM.GetString("SystemReport_PlantHeating"), _
                                                                                  plant.Name, _
                                                                                  pcBO.Name, _
                                                                                  RM.GetString("SystemReport_Duty"), _
                                                                                  CType(u, TasConv.ITasUnit).GetDisplayVal, _
                                                                                  CType(u, TasConv.ITasUnit).GetUnitString, _
                                                                                  pcBO.GUID))
               ' Size and SizeDone share one Case. A duty that is still marked for sizing and one
               ' that has already been sized produce the same row, with the SystemReport_SizedDuty
               ' text, so the report does not tell them apart.
               Case TPD.tpdSizedVariable.tpdSizedVariableSize, TPD.tpdSizedVariable.tpdSizedVariableSizeDone
                  ' The value read here is still the one this block set above, because nothing
                  ' between that SetSIVal call and this row writes to u.
                  AddDataSourceItem(DataItemTypes.ditSizingItem, New objTPDSizing(RM.GetString("SystemReport_PlantHeating"), _
                                                                                  plant.Name, _
                                                                                  pcBO.Name, _
                                                                                  RM.GetString("SystemReport_SizedDuty"), _
                                                                                  CType(u, TasConv.ITasUnit).GetDisplayVal, _
                                                                                  CType(u, TasConv.ITasUnit).GetUnitString, _
                                                                                  pcBO.GUID))
               ' None is listed explicitly. A value that no Case names would also match nothing,
               ' and with no Case Else the Select would end without adding a row, just as for
               ' None.
               Case TPD.tpdSizedVariable.tpdSizedVariableNone
                  'Do nothing
            End Select
         Catch ExceptionObject As Exception
         End Try

         ' Multi-boilers are listed under plant heating, with the same labels as single boilers.
         Try

            'MultiBoilers
            Dim pcBO As TPD.MultiBoiler = CType(pc, TPD.MultiBoiler)

            ' This overwrites whatever the boiler block left in u. Any row that block added was
            ' created earlier and is not affected. In Visual Basic, / always gives a floating
            ' result, so a Duty.Value of 180500 reaches the converter as 180.5, not 180.
            CType(u, TasConv.ITasUnit).SetSIVal(pcBO.Duty.Value / 1000)

            ' The Duty type here picks the same two labels as in the boiler block, under the same
            ' heating heading.
            Select Case pcBO.Duty.Type
               Case TPD.tpdSizedVariable.tpdSizedVariableValue
                  AddDataSourceItem(DataItemTypes.ditSizingItem, New objTPDSizing(RM.GetString("SystemReport_PlantHeating"), _
                                                                                  plant.Name, _
                                                                                  pcBO.Name, _
                                                                                  RM.GetString("SystemReport_Duty"), _
                                                                                  CType(u, TasConv.ITasUnit).GetDisplayVal, _
                                                                                  CType(u, TasConv.ITasUnit).GetUnitString, _
                                                                                  pcBO.GUID))
               Case TPD.tpdSizedVariable.tpdSizedVariableSize, TPD.tpdSizedVariable.tpdSizedVariableSizeDone
                  AddDataSourceItem(DataItemTypes.ditSizingItem, New objTPDSizing(RM.GetString("SystemReport_PlantHeating"), _
                                                                                  plant.Name, _
                                                                                  pcBO.Name, _
                                                                                  RM.GetString("SystemReport_SizedDuty"), _
                                                                                  CType(u, TasConv.ITasUnit).GetDisplayVal, _
                                                                                  CType(u, TasConv.ITasUnit).GetUnitString, _
                                                                                  pcBO.GUID))
               Case TPD.tpdSizedVariable.tpdSizedVariableNone
                  'Do nothing
            End Select

         Catch ExceptionObject As Exception
         End Try

         ' Chillers, multi-chillers, absorption chillers, water source chillers and ice storage
         ' chillers are all listed under plant cooling.
         Try

            'Chillers 
            Dim pcCH As TPD.Chiller = CType(pc, TPD.Chiller)

            ' Cooling duty uses the same converter and the same division by 1000 as heating duty.
            ' For example, a chiller Duty.Value of 45000 is passed as 45. Only the
            ' SystemReport_PlantCooling heading passed below separates these rows from heating
            ' rows.
            CType(u, TasConv.ITasUnit).SetSIVal(pcCH.Duty.Value / 1000)

            Select Case pcCH.Duty.Type
               Case TPD.tpdSizedVariable.tpdSizedVariableValue
                  AddDataSourceItem(DataItemTypes.ditSizingItem, New objTPDSizing(RM.GetString("SystemReport_PlantCooling"), _
                                                                                  plant.Name, _
                                                                                  pcCH.Name, _
                                                                                  RM.GetString("SystemReport_Duty"), _
                                                                                  CType(u, TasConv.ITasUnit).GetDisplayVal, _
                                                                                  CType(u, TasConv.ITasUnit).GetUnitString, _
                                                                                  pcCH.GUID))
               Case TPD.tpdSizedVariable.tpdSizedVariableSize, TPD.tpdSizedVariable.tpdSizedVariableSizeDone
                  AddDataSourceItem(DataItemTypes.ditSizingItem, New objTPDSizing(RM.GetString("SystemReport_PlantCooling"), _
                                                                                  plant.Name, _
                                                                                  pcCH.Name, _
                                                                                  RM.GetString("SystemReport_SizedDuty"), _
                                                                                  CType(u, TasConv.ITasUnit).GetDisplayVal, _
                                                                                  CType(u, TasConv.ITasUnit).GetUnitString, _
                                                                                  pcCH.GUID))
               Case TPD.tpdSizedVariable.tpdSizedVariableNone
                  'Do nothing
            End Select
         Catch ExceptionObject As Exception
         End Try

         ' This Try runs whatever happened in the chiller block. An exception raised there has
         ' already been caught, so it does not stop this cast from being attempted.
         Try

            'MultiChillers 
            Dim pcCH As TPD.MultiChiller = CType(pc, TPD.MultiChiller)

            ' A multi-chiller duty is scaled the same way. For example, 90000 becomes 90 before u
            ' formats it for the row.
            CType(u, TasConv.ITasUnit).SetSIVal(pcCH.Duty.Value / 1000)

            Select Case pcCH.Duty.Type
               Case TPD.tpdSizedVariable.tpdSizedVariableValue
                  AddDataSourceItem(DataItemTypes.ditSizingItem, New objTPDSizing(RM.GetString("SystemReport_PlantCooling"), _
                                                                                  plant.Name, _
                                                                                  pcCH.Name, _
                                                                                  RM.GetString("SystemReport_Duty"), _
                                                                                  CType(u, TasConv.ITasUnit).GetDisplayVal, _
                                                                                  CType(u, TasConv.ITasUnit).GetUnitString, _
                                                                                  pcCH.GUID))
               Case TPD.tpdSizedVariable.tpdSizedVariableSize, TPD.tpdSizedVariable.tpdSizedVariableSizeDone
                  AddDataSourceItem(DataItemTypes.ditSizingItem, New objTPDSizing(RM.GetString("SystemReport_PlantCooling"), _
                                                                                  plant.Name, _
                                                                                  pcCH.Name, _
                                                                                  RM.GetString("SystemReport_SizedDuty"), _
                                                                                  CType(u, TasConv.ITasUnit).GetDisplayVal, _
                                                                                  CType(u, TasConv.ITasUnit).GetUnitString, _
                                                                                  pcCH.GUID))
               Case TPD.tpdSizedVariable.tpdSizedVariableNone
                  'Do nothing
            End Select
         Catch ExceptionObject As Exception
         End Try

         ' The absorption chiller cast is tried on every component, after the chiller and
         ' multi-chiller blocks, with the same labels and cooling heading.
         Try

            'Absorption Chiller
            Dim pcABS As TPD.AbsorptionChiller = CType(pc, TPD.AbsorptionChiller)

            ' A Duty.Value of 0 is passed as 0 and still adds a row when its type is Value, Size
            ' or SizeDone. Only the type decides whether a row appears, not the size of the value.
            CType(u, TasConv.ITasUnit).SetSIVal(pcABS.Duty.Value / 1000)

            Select Case pcABS.Duty.Type
               Case TPD.tpdSizedVariable.tpdSizedVariableValue
                  AddDataSourceItem(DataItemTypes.ditSizingItem, New objTPDSizing(RM.GetString("SystemReport_PlantCooling"), _
                                                                                  plant.Name, _
                                                                                  pcABS.Name, _
                                                                                  RM.GetString("SystemReport_Duty"), _
                                                                                  CType(u, TasConv.ITasUnit).GetDisplayVal, _
                                                                                  CType(u, TasConv.ITasUnit).GetUnitString, _
                                                                                  pcABS.GUID))
               Case TPD.tpdSizedVariable.tpdSizedVariableSize, TPD.tpdSizedVariable.tpdSizedVariableSizeDone
                  AddDataSourceItem(DataItemTypes.ditSizingItem, New objTPDSizing(RM.GetString("SystemReport_PlantCooling"), _
                                                                                  plant.Name, _
                                                                                  pcABS.Name, _
                                                                                  RM.GetString("SystemReport_SizedDuty"), _
                                                                                  CType(u, TasConv.ITasUnit).GetDisplayVal, _
                                                                                  CType(u, TasConv.ITasUnit).GetUnitString, _
                                                                                  pcABS.GUID))
               Case TPD.tpdSizedVariable.tpdSizedVariableNone
                  'Do nothing
            End Select
         Catch ExceptionObject As Exception
         End Try

         ' CHP duty is listed under plant heating, alongside the boilers.
         Try

            'CHPs 
            Dim pcCHP As TPD.CHP = CType(pc, TPD.CHP)

            ' The CHP contributes exactly one row, from its Duty, under the heating heading. For
            ' example, 60000 is passed as 60.
            CType(u, TasConv.ITasUnit).SetSIVal(pcCHP.Duty.Value / 1000)

            Select Case pcCHP.Duty.Type
               Case TPD.tpdSizedVariable.tpdSizedVariableValue
                  AddDataSourceItem(DataItemTypes.ditSizingItem, New objTPDSizing(RM.GetString("SystemReport_PlantHeating"), _
                                                                                  plant.Name, _
                                                                                  pcCHP.Name, _
                                                                                  RM.GetString("SystemReport_Duty"), _
                                                                                  CType(u, TasConv.ITasUnit).GetDisplayVal, _
                                                                                  CType(u, TasConv.ITasUnit).GetUnitString, _
                                                                                  pcCHP.GUID))
               Case TPD.tpdSizedVariable.tpdSizedVariableSize, TPD.tpdSizedVariable.tpdSizedVariableSizeDone
                  AddDataSourceItem(DataItemTypes.ditSizingItem, New objTPDSizing(RM.GetString("SystemReport_PlantHeating"), _
                                                                                  plant.Name, _
                                                                                  pcCHP.Name, _
                                                                                  RM.GetString("SystemReport_SizedDuty"), _
                                                                                  CType(u, TasConv.ITasUnit).GetDisplayVal, _
                                                                                  CType(u, TasConv.ITasUnit).GetUnitString, _
                                                                                  pcCHP.GUID))
               Case TPD.tpdSizedVariable.tpdSizedVariableNone
                  'Do nothing
            End Select
         Catch ExceptionObject As Exception
         End Try

         ' The water source chiller is tried independently of the other chiller blocks and writes
         ' its row under the cooling heading.
         Try
            'Water Source Chiller
            Dim pcWSCH As TPD.WaterSourceChiller = CType(pc, TPD.WaterSourceChiller)

            ' Same scaling as the other duties. For example, a Duty.Value of 32000 reaches the
            ' converter as 32.
            CType(u, TasConv.ITasUnit).SetSIVal(pcWSCH.Duty.Value / 1000)

            Select Case pcWSCH.Duty.Type
               Case TPD.tpdSizedVariable.tpdSizedVariableValue
                  AddDataSourceItem(DataItemTypes.ditSizingItem, New objTPDSizing(RM.GetString("SystemReport_PlantCooling"), _
                                                                                  plant.Name, _
                                                                                  pcWSCH.Name, _
                                                                                  RM.GetString("SystemReport_Duty"), _
                                                                                  CType(u, TasConv.ITasUnit).GetDisplayVal, _
                                                                                  CType(u, TasConv.ITasUnit).GetUnitString, _
                                                                                  pcWSCH.GUID))
               Case TPD.tpdSizedVariable.tpdSizedVariableSize, TPD.tpdSizedVariable.tpdSizedVariableSizeDone
                  AddDataSourceItem(DataItemTypes.ditSizingItem, New objTPDSizing(RM.GetString("SystemReport_PlantCooling"), _
                                                                                  plant.Name, _
                                                                                  pcWSCH.Name, _
                                                                                  RM.GetString("SystemReport_SizedDuty"), _
                                                                                  CType(u, TasConv.ITasUnit).GetDisplayVal, _
                                                                                  CType(u, TasConv.ITasUnit).GetUnitString, _
                                                                                  pcWSCH.GUID))
               Case TPD.tpdSizedVariable.tpdSizedVariableNone
                  'Do nothing
            End Select
         Catch ExceptionObject As Exception
         End Try

         ' The ice storage chiller is handled like the other chillers. Its row sits under the
         ' cooling heading and is labelled from its Duty type.
         Try
            'Ice Storage Chiller
            Dim pcIFCH As TPD.IceStorageChiller = CType(pc, TPD.IceStorageChiller)

            ' Same division by 1000. For example, 75000 is passed as 75.
            CType(u, TasConv.ITasUnit).SetSIVal(pcIFCH.Duty.Value / 1000)

            Select Case pcIFCH.Duty.Type
               Case TPD.tpdSizedVariable.tpdSizedVariableValue
                  AddDataSourceItem(DataItemTypes.ditSizingItem, New objTPDSizing(RM.GetString("SystemReport_PlantCooling"), _
                                                                                  plant.Name, _
                                                                                  pcIFCH.Name, _
                                                                                  RM.GetString("SystemReport_Duty"), _
                                                                                  CType(u, TasConv.ITasUnit).GetDisplayVal, _
                                                                                  CType(u, TasConv.ITasUnit).GetUnitString, _
                                                                                  pcIFCH.GUID))
               Case TPD.tpdSizedVariable.tpdSizedVariableSize, TPD.tpdSizedVariable.tpdSizedVariableSizeDone
                  AddDataSourceItem(DataItemTypes.ditSizingItem, New objTPDSizing(RM.GetString("SystemReport_PlantCooling"), _
                                                                                  plant.Name, _
                                                                                  pcIFCH.Name, _
                                                                                  RM.GetString("SystemReport_SizedDuty"), _
                                                                                  CType(u, TasConv.ITasUnit).GetDisplayVal, _
                                                                                  CType(u, TasConv.ITasUnit).GetUnitString, _
                                                                                  pcIFCH.GUID))
               Case TPD.tpdSizedVariable.tpdSizedVariableNone
                  'Do nothing
            End Select
         Catch ExceptionObject As Exception
         End Try

         ' The cooling tower reports an air flow, not a duty, so this block uses the flow rate
         ' converter and flow rate labels.
         Try
            'Cooling Tower
            Dim pcCT As TPD.CoolingTower = CType(pc, TPD.CoolingTower)

            ' Cooling tower rows use umc, so they are shown in the flow rate unit rather than the
            ' duty unit.
            CType(umc, TasConv.ITasUnit).SetSIVal(pcCT.MainAirFlowRate.Value)
            ' The Type of the main air flow rate picks the label: calculated gives flow rate,
            ' specified or sized gives sized flow rate, and unknown adds no row.
            Select Case pcCT.MainAirFlowRate.Type
               ' None is listed first here but last in the other blocks. The Cases do not overlap,
               ' so their order does not change which row, if any, is added.
               Case TPD.tpdSizedVariable.tpdSizedVariableNone
                  'Do nothing
               Case TPD.tpdSizedVariable.tpdSizedVariableValue
                  ' Flow rate rows carry the SystemReport_FlowRate text and read umc. The unit
                  ' string on the row is therefore the one umc was initialised with, not the one
                  ' used for duties.
                  AddDataSourceItem(DataItemTypes.ditSizingItem, New objTPDSizing(RM.GetString("SystemReport_PlantCooling"), _
                                                                                  plant.Name, _
                                                                                  pcCT.Name, _
                                                                                  RM.GetString("SystemReport_FlowRate"), _
                                                                                  CType(umc, TasConv.ITasUnit).GetDisplayVal, _
                                                                                  CType(umc, TasConv.ITasUnit).GetUnitString, _
                                                                                  pcCT.GUID))
               ' Size and SizeDone again share one Case, here with the SystemReport_SizedFlowRate
               ' text, so the row does not show whether sizing has finished.
               Case TPD.tpdSizedVariable.tpdSizedVariableSize, TPD.tpdSizedVariable.tpdSizedVariableSizeDone
                  AddDataSourceItem(DataItemTypes.ditSizingItem, New objTPDSizing(RM.GetString("SystemReport_PlantCooling"), _
                                                                                  plant.Name, _
                                                                                  pcCT.Name, _
                                                                                  RM.GetString("SystemReport_SizedFlowRate"), _
                                                                                  CType(umc, TasConv.ITasUnit).GetDisplayVal, _
                                                                                  CType(umc, TasConv.ITasUnit).GetUnitString, _
                                                                                  pcCT.GUID))
            End Select
         Catch ExceptionObject As Exception
         End Try

         Try
            'Dry Cooler
            Dim pcDC As TPD.DryCooler = CType(pc, TPD.DryCooler)

            ' Dry coolers use umc and the same flow rate label mapping as cooling towers.
            CType(umc, TasConv.ITasUnit).SetSIVal(pcDC.MaxFlowRate.Value)

            ' The dry cooler block reads MaxFlowRate. As with cooling towers, the value goes to
            ' umc unscaled, so 2.5 stays 2.5.
            Select Case pcDC.MaxFlowRate.Type
               Case TPD.tpdSizedVariable.tpdSizedVariableValue
                  AddDataSourceItem(DataItemTypes.ditSizingItem, New objTPDSizing(RM.GetString("SystemReport_PlantCooling"), _
                                                                                  plant.Name, _
                                                                                  pcDC.Name, _
                                                                                  RM.GetString("SystemReport_FlowRate"), _
                                                                                  CType(umc, TasConv.ITasUnit).GetDisplayVal, _
                                                                                  CType(umc, TasConv.ITasUnit).GetUnitString, _
                                                                                  pcDC.GUID))
               ' SizeDone and Size are listed in the reverse order from the other blocks. Order
               ' within one Case list has no effect on matching.
               Case TPD.tpdSizedVariable.tpdSizedVariableSizeDone, TPD.tpdSizedVariable.tpdSizedVariableSize
                  AddDataSourceItem(DataItemTypes.ditSizingItem, New objTPDSizing(RM.GetString("SystemReport_PlantCooling"), _
                                                                                  plant.Name, _
                                                                                  pcDC.Name, _
                                                                                  RM.GetString("SystemReport_SizedFlowRate"), _
                                                                                  CType(umc, TasConv.ITasUnit).GetDisplayVal, _
                                                                                  CType(umc, TasConv.ITasUnit).GetUnitString, _
                                                                                  pcDC.GUID))
               Case TPD.tpdSizedVariable.tpdSizedVariableNone
                  'Do nothing
            End Select
         Catch ExceptionObject As Exception
         End Try

         ' A heat pump can add up to two rows, both carrying its name and GUID. One falls under
         ' the cooling heading and one under the heating heading.
         Try
            'Heat Pump
            Dim pcHP As TPD.HeatPump = CType(pc, TPD.HeatPump)

            ' Heat pumps add two rows: cooling capacity under plant cooling, then heating capacity
            ' under plant heating. Both go through u, so the cooling row must be added before the
            ' heating value is set into the converter.
            CType(u, TasConv.ITasUnit).SetSIVal(pcHP.CoolingCapacity.Value / 1000)

            ' Cooling capacity is scaled like a duty. A CoolingCapacity.Value of 8000 is passed as
            ' 8, and the row is labelled duty or sized duty.
            Select Case pcHP.CoolingCapacity.Type
               Case TPD.tpdSizedVariable.tpdSizedVariableValue
                  AddDataSourceItem(DataItemTypes.ditSizingItem, New objTPDSizing(RM.GetString("SystemReport_PlantCooling"), _
                                                                                  plant.Name, _
                                                                                  pcHP.Name, _
                                                                                  RM.GetString("SystemReport_Duty"), _
                                                                                  CType(u, TasConv.ITasUnit).GetDisplayVal, _
                                                                                  CType(u, TasConv.ITasUnit).GetUnitString, _
                                                                                  pcHP.GUID))
               Case TPD.tpdSizedVariable.tpdSizedVariableSize, TPD.tpdSizedVariable.tpdSizedVariableSizeDone
                  AddDataSourceItem(DataItemTypes.ditSizingItem, New objTPDSizing(RM.GetString("SystemReport_PlantCooling"), _
                                                                                  plant.Name, _
                                                                                  pcHP.Name, _
                                                                                  RM.GetString("SystemReport_SizedDuty"), _
                                                                                  CType(u, TasConv.ITasUnit).GetDisplayVal, _
                                                                                  CType(u, TasConv.ITasUnit).GetUnitString, _
                                                                                  pcHP.GUID))
               Case TPD.tpdSizedVariable.tpdSizedVariableNone
                  'Do nothing
            End Select

            ' Dividing by 1000.0 here gives the same result as dividing by 1000 in the other
            ' blocks, because / always yields a floating value. For example, a
            ' HeatingCapacity.Value of 9500 becomes 9.5.
            CType(u, TasConv.ITasUnit).SetSIVal(pcHP.HeatingCapacity.Value / 1000.0)
            Select Case pcHP.CoolingCapacity.Type
               Case TPD.tpdSizedVariable.tpdSizedVariableValue
                  ' This second row goes under the plant heating heading and shows the heating
                  ' capacity now held in u. The same heat pump can therefore appear under both
                  ' headings.
                  AddDataSourceItem(DataItemTypes.ditSizingItem, New objTPDSizing(RM.GetString("SystemReport_PlantHeating"), _
                                                                                  plant.Name, _
                                                                                  pcHP.Name, _
                                                                                  RM.GetString("SystemReport_Duty"), _
                                                                                  CType(u, TasConv.ITasUnit).GetDisplayVal, _
                                                                                  CType(u, TasConv.ITasUnit).GetUnitString, _
                                                                                  pcHP.GUID))
               Case TPD.tpdSizedVariable.tpdSizedVariableSize, TPD.tpdSizedVariable.tpdSizedVariableSizeDone
                  AddDataSourceItem(DataItemTypes.ditSizingItem, New objTPDSizing(RM.GetString("SystemReport_PlantHeating"), _
                                                                                  plant.Name, _
                                                                                  pcHP.Name, _
                                                                                  RM.GetString("SystemReport_SizedDuty"), _
                                                                                  CType(u, TasConv.ITasUnit).GetDisplayVal, _
                                                                                  CType(u, TasConv.ITasUnit).GetUnitString, _
                                                                                  pcHP.GUID))
               Case TPD.tpdSizedVariable.tpdSizedVariableNone
                  'Do nothing
            End Select
         Catch ExceptionObject As Exception
         End Try

         ' Air source heat pumps add two rows in the same order as heat pumps, cooling first and
         ' then heating, both through u.
         Try
            'Air Source Heat Pump
            Dim pcASHP As TPD.AirSourceHeatPump = CType(pc, TPD.AirSourceHeatPump)

            ' Air source heat pump cooling capacity is scaled by 1000. For example, 14000 is
            ' passed as 14 and read back for the cooling row before u is overwritten below.
            CType(u, TasConv.ITasUnit).SetSIVal(pcASHP.CoolingCapacity.Value / 1000)

            Select Case pcASHP.CoolingCapacity.Type
               Case TPD.tpdSizedVariable.tpdSizedVariableValue
                  AddDataSourceItem(DataItemTypes.ditSizingItem, New objTPDSizing(RM.GetString("SystemReport_PlantCooling"), _
                                                                                  plant.Name, _
                                                                                  pcASHP.Name, _
                                                                                  RM.GetString("SystemReport_Duty"), _
                                                                                  CType(u, TasConv.ITasUnit).GetDisplayVal, _
                                                                                  CType(u, TasConv.ITasUnit).GetUnitString, _
                                                                                  pcASHP.GUID))
               Case TPD.tpdSizedVariable.tpdSizedVariableSize, TPD.tpdSizedVariable.tpdSizedVariableSizeDone
                  AddDataSourceItem(DataItemTypes.ditSizingItem, New objTPDSizing(RM.GetString("SystemReport_PlantCooling"), _
                                                                                  plant.Name, _
                                                                                  pcASHP.Name, _
                                                                                  RM.GetString("SystemReport_SizedDuty"), _
                                                                                  CType(u, TasConv.ITasUnit).GetDisplayVal, _
                                                                                  CType(u, TasConv.ITasUnit).GetUnitString, _
                                                                                  pcASHP.GUID))
               Case TPD.tpdSizedVariable.tpdSizedVariableNone
                  'Do nothing
            End Select

            ' The heating capacity replaces the cooling value in u. For example, 16000 becomes 16
            ' for the heating row that follows.
            CType(u, TasConv.ITasUnit).SetSIVal(pcASHP.HeatingCapacity.Value / 1000.0)
            Select Case pcASHP.CoolingCapacity.Type
               Case TPD.tpdSizedVariable.tpdSizedVariableValue
                  ' The heating row shares the component name and GUID with the cooling row added
                  ' above. Only the heading and the value differ.
                  AddDataSourceItem(DataItemTypes.ditSizingItem, New objTPDSizing(RM.GetString("SystemReport_PlantHeating"), _
                                                                                  plant.Name, _
                                                                                  pcASHP.Name, _
                                                                                  RM.GetString("SystemReport_Duty"), _
                                                                                  CType(u, TasConv.ITasUnit).GetDisplayVal, _
                                                                                  CType(u, TasConv.ITasUnit).GetUnitString, _
                                                                                  pcASHP.GUID))
               Case TPD.tpdSizedVariable.tpdSizedVariableSize, TPD.tpdSizedVariable.tpdSizedVariableSizeDone
                  AddDataSourceItem(DataItemTypes.ditSizingItem, New objTPDSizing(RM.GetString("SystemReport_PlantHeating"), _
                                                                                  plant.Name, _
                                                                                  pcASHP.Name, _
                                                                                  RM.GetString("SystemReport_SizedDuty"), _
                                                                                  CType(u, TasConv.ITasUnit).GetDisplayVal, _
                                                                                  CType(u, TasConv.ITasUnit).GetUnitString, _
                                                                                  pcASHP.GUID))
               Case TPD.tpdSizedVariable.tpdSizedVariableNone
                  'Do nothing
            End Select
         Catch ExceptionObject As Exception
         End Try

         ' Pump rows go under the plant flow rates heading rather than heating or cooling.
         Try
            'Pumps
            Dim pcPU As TPD.Pump = CType(pc, TPD.Pump)

            ' A pump whose design flow rate is zero reports the design flow rate of its output
            ' pipe instead, labelled as a sized flow rate. A non-zero pump value is reported
            ' directly and labelled as a plain flow rate.
            If pcPU.DesignFlowRate = 0 Then
               ' If no pipe comes back, or the call fails, the exception is caught below and the
               ' pump adds no row.
               Dim pip As TPD.Pipe = pcPU.GetOutputPipe(1, 1)

               ' The pipe's DesignFlowRate goes to umc without scaling. For example, a pump with
               ' DesignFlowRate 0 whose pipe has 0.8 produces a row showing umc's display value
               ' for 0.8.
               CType(umc, TasConv.ITasUnit).SetSIVal(pip.DesignFlowRate)

               ' The row names the pump and carries the pump's GUID, not the pipe's, so the pipe
               ' figure appears as the pump's own flow.
               AddDataSourceItem(DataItemTypes.ditSizingItem, New objTPDSizing(RM.GetString("SystemReport_PlantFlowRates"), _
                                                                               plant.Name, _
                                                                               pcPU.Name, _
                                                                               RM.GetString("SystemReport_SizedFlowRate"), _
                                                                               CType(umc, TasConv.ITasUnit).GetDisplayVal, _
                                                                               CType(umc, TasConv.ITasUnit).GetUnitString, _
                                                                               pcPU.GUID))
            Else
               ' Any value other than exactly 0 takes this branch, a negative one included,
               ' because the test above compares only with 0. For example, 0.3 is passed unchanged
               ' and shown with the plain flow rate label.
               CType(umc, TasConv.ITasUnit).SetSIVal(pcPU.DesignFlowRate)

               ' Pump rows in both branches use the SystemReport_PlantFlowRates heading, so pumps
               ' never appear under heating or cooling.
               AddDataSourceItem(DataItemTypes.ditSizingItem, New objTPDSizing(RM.GetString("SystemReport_PlantFlowRates"), _
                                                                               plant.Name, _
                                                                               pcPU.Name, _
                                                                               RM.GetString("SystemReport_FlowRate"), _
                                                                               CType(umc, TasConv.ITasUnit).GetDisplayVal, _
                                                                               CType(umc, TasConv.ITasUnit).GetUnitString, _
                                                                               pcPU.GUID))
            End If
         Catch ExceptionObject As Exception
         End Try

         ' A component that is itself a group is walked by a recursive call, so its members are
         ' listed under the same plant room as top-level components. The recursion goes as deep as
         ' the groups are nested, and each call sets up its own converters.
         Try
            'Miniature Plant group
            Dim pmmG As TPD.PlantComponentGroup = CType(pc, TPD.PlantComponentGroup)
            ' This call runs after every type block for the same component, so any rows for the
            ' group component itself come before its members' rows. The members then fill the
            ' group's position in the sequence. For example, top-level components A, G and D, with
            ' G holding B and C, yield rows in the order A, B, C, D.
            AddPlantSizingDetails(plant, pmmG)
         Catch ExceptionObject As Exception
         End Try

      Next i

   End Sub

#End Region

End Module
