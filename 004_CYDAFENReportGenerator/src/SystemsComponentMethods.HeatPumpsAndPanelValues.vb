' Fills rows of a component report for heat pumps, panels, collections and multi-unit sequences.
' Each row gets a localized label through _obj(i) and its value through
' _obj.ComponentPropertySet(i). Most routines take the row index ByRef and leave it one past the
' last row they wrote, so calls can be chained. reportSizedVariablesWithModifiersHeatPump,
' modifierCheckHP and getMultiComponentSequence take it ByVal and leave the caller's counter
' alone. Component properties are read late-bound, and the sizing state of the cooling capacity
' decides whether the heat pump ratio rows appear.
Imports CYDAFEN.ApplicationCOMInterfaces
Imports TasConv

Partial Friend Class SystemsComponentMethods

#Region "Reporting Sub Routines"

	''' <summary>
	''' Writes a Duty header, then capacity and power rows. Ratio rows follow only when the cooling
	''' capacity is sized, and condenser fan rows only when airSource is True. On return, i points
	''' one past the last row written.
	''' </summary>
	Private Shared Sub getRefrigeHeatPumpDuty(ByVal genericComponent As Object, ByRef _obj As objTPDComponentData, ByRef i As Integer, ByVal airSource As Boolean)
		Dim _isSized As Boolean = False

		' The header's value cell is filled in only after the cooling capacity row shows whether
		' it is sized.
		_obj(i) = RM.GetString("System_Duty")

		'cooling Capacity
		i += 1
		_obj(i) = RM.GetString("System_CoolingDuty")
		' _isSized is set here. It stays False if the variable's type is neither a plain value nor
		' a size type.
		reportSizedVariablesWithModifiersHeatPump(genericComponent.CoolingCapacity, _obj, i, UnitType.typeThermalPower, _isSized)

		If _isSized Then
			' i - 1 is the Duty header row written before the increment. Hyphens are stripped from
			' the resource text.
			_obj.ComponentPropertySet(i - 1) = RM.GetString("System_Sized").Replace("-", "")
		Else
			_obj.ComponentPropertySet(i - 1) = RM.GetString("System_Values")
		End If

		' heating Capacity
		i += 1
		_obj(i) = RM.GetString("System_HeatingDuty")
		modifierCheck(genericComponent.HeatingCapacity, _obj, i, UnitType.typeThermalPower)

		' cooling power
		i += 1
		_obj(i) = RM.GetString("System_CoolingPower")
		modifierCheck(genericComponent.CoolingPower, _obj, i, UnitType.typeThermalEnergy)

		' heating power
		i += 1
		_obj(i) = RM.GetString("System_HeatingPower")
		modifierCheck(genericComponent.HeatingPower, _obj, i, UnitType.typeThermalEnergy)

		'extra condenser fan load if there is an aircooled condenser

		i += 1

		' i has already moved to a fresh row. When airSource is False, that row is left free for
		' the next item.
		If airSource Then
			_obj(i) = RM.GetString("System_ExtraFanLoad")
			modifierCheck(genericComponent.CondenserFanLoad, _obj, i, UnitType.typeThermalEnergy)
			i += 1
		End If

		If _isSized Then

			_obj(i) = RM.GetString("System_HeatingCoolingDutyRatio")
			' These are sentinel values: -2000 means none, -1000 heating only and 0 cooling only.
			' Any other ratio, such as 1.5, is printed as a number.
			If genericComponent.HeatCoolDutyRatio = -2000 Then
				_obj.ComponentPropertySet(i) = RM.GetString("System_None")
			ElseIf genericComponent.HeatCoolDutyRatio = -1000 Then
				_obj.ComponentPropertySet(i) = RM.GetString("System_HeatingOnly")
			ElseIf genericComponent.HeatCoolDutyRatio = 0 Then
				_obj.ComponentPropertySet(i) = RM.GetString("System_CoolingOnly")
			Else
				setDoubleValue(genericComponent.HeatCoolDutyRatio, _obj, i)
			End If

			' Each ratio row advances i before writing its label. The final increment leaves i
			' past the last ratio row.
			i += 1
			_obj(i) = RM.GetString("System_CoolingEnergyInputRatio")
			setDoubleValue(genericComponent.CoolCapPowRatio, _obj, i)

			i += 1
			_obj(i) = RM.GetString("System_HeatingEnergyInputRatio")
			setDoubleValue(genericComponent.HeatCapPowRatio, _obj, i)

			i += 1

			If airSource Then
				_obj(i) = RM.GetString("System_FanLoadDutyRatio")
				setDoubleValue(genericComponent.MaxDemFanRatio, _obj, i)
				i += 1
			End If

		End If

	End Sub

	''' <summary>
	''' i is ByVal, so the caller's counter does not move. The Boolean returned by modifierCheckHP
	''' is discarded.
	''' </summary>
	Private Shared Sub reportSizedVariablesWithModifiersHeatPump(sizedVariable As TPD.SizedVariable, ByRef _obj As objTPDComponentData, i As Integer, ByRef tuType As UnitType, ByRef isSized As Boolean)
		Select Case DirectCast(sizedVariable, TPD.ISizedVariable).Type
			Case TPD.tpdSizedVariable.tpdSizedVariableValue
				modifierCheckHP(sizedVariable, _obj, i, tuType)
				isSized = False
			Case TPD.tpdSizedVariable.tpdSizedVariableSize, TPD.tpdSizedVariable.tpdSizedVariableSizeDone
				modifierCheckHP(sizedVariable, _obj, i, tuType)
				isSized = True
		End Select
	End Sub


	''' <summary>
	''' Returns True when the variable has modifiers. In that case the value cell holds only a
	''' using-modifier note, not a number.
	''' </summary>
	Private Shared Function modifierCheckHP(ByVal profileData As TPD.SizedVariable, ByRef _obj As objTPDComponentData, ByVal i As Integer, ByRef tuType As UnitType) As Boolean
		Dim mcontrol As ITasUnit = New TasUnit
		mcontrol.Init(0, tuType)

		If CObj(profileData).GetModifierCount > 0 Then
			_obj.ComponentPropertySet(i) = RM.GetString("System_UsingModifier")
			return True
		Else

			' A tuType of 0 skips unit conversion. Otherwise the SI value is converted to display
			' units and rounded to two places, so a display value of 12.346 gives "12.35" followed
			' by the unit string.
			If Not tuType = 0 Then
				mcontrol.SetSIVal(CObj(profileData).Value)
				_obj.ComponentPropertySet(i) = $"{Math.Round(mcontrol.GetDisplayVal, 2).ToString} {mcontrol.GetUnitString}"
			Else
				_obj.ComponentPropertySet(i) = CObj(profileData).Value
			End If

			return False
		End If
	End Function

	''' <summary>
	''' Multiplicity and calculation method rows are always written. The four geometry rows appear
	''' only when UseZoneSurface is 0. i ends one past the last row.
	''' </summary>
	Private Shared Sub getGlobalPanelProperties(ByVal panel As Object, ByRef _obj As objTPDComponentData, ByRef i As Integer)

		_obj(i) = RM.GetString("System_Multiplicity")
		setDoubleValue(panel.Multiplicity, _obj, i)

		i += 1
		_obj(i) = RM.GetString("System_CalcMethod")


		If panel.UseZoneSurface = 0 Then

			_obj.ComponentPropertySet(i) = RM.GetString("System_SpecifyValues")
			i += 1
			_obj(i) = RM.GetString("System_Area")
			setDoubleValue(panel.Area, _obj, i)
			i += 1
			_obj(i) = RM.GetString("System_Inclination")
			modifierCheck(panel.Inclination, _obj, i)
			i += 1
			_obj(i) = RM.GetString("System_Orientation")
			modifierCheck(panel.Orientation, _obj, i)
			i += 1
			_obj(i) = RM.GetString("System_SolarReflectance")
			setDoubleValue(panel.Reflectance, _obj, i)


			i += 1
		Else
			' This zone surface branch writes no geometry rows, only advancing i.
			_obj.ComponentPropertySet(i) = RM.GetString("System_UseZoneSurface")
			i += 1

		End If

	End Sub

	Private Shared Sub getCollectionProperties(ByVal coll As Object, ByRef _obj As objTPDComponentData, ByRef i As Integer)

		_obj(i) = RM.GetString("System_DesignPressureDrop")
		' The empty argument keeps that optional parameter's default while still passing the
		' capacity.
		getDesignPressureDrop(coll.DesignPressureDrop, _obj, i, , coll.Capacity)

		i += 1
		_obj(i) = RM.GetString("System_DistributionEfficiency")
		modifierCheck(coll.DistributionEfficiency, _obj, i, UnitType.typePercentage)

		i += 1
		_obj(i) = RM.GetString("System_DesignFlowDeltaT")
		getDesignFlowDeltaT(coll.DesignDeltaT, _obj, i)

		i += 1

	End Sub


	''' <summary>
	''' i is ByVal, so the caller must advance its own counter. A sequence value outside the three
	''' cases leaves the value cell unset.
	''' </summary>
	Private Shared Sub getMultiComponentSequence(ByVal seq As TPD.tpdBoilerSequence, ByRef _obj As objTPDComponentData, i As Integer)

		_obj(i) = RM.GetString("System_Sequence")
		Select Case seq
			Case TPD.tpdBoilerSequence.tpdBoilerSequenceParallel
				_obj.ComponentPropertySet(i) = RM.GetString("System_Parallel")
			Case TPD.tpdBoilerSequence.tpdBoilerSequenceSerial
				_obj.ComponentPropertySet(i) = RM.GetString("System_Serial")
			Case TPD.tpdBoilerSequence.tpdBoilerSequenceStaging
				_obj.ComponentPropertySet(i) = RM.GetString("System_Staged")
		End Select


	End Sub


#End Region

End Class
