' Sorts one result vector's items into monthly figures on an annual comparison object and picks up
' a unit string. Each item's category number selects heating, cooling, lighting, auxiliary or
' equipment. The vector type decides whether the figures are stored under the thermal or the
' electrical parameters.
Imports TPD

Public Class NPOMethods
    Public Shared Sub ExtractMonthlyResults(ByVal resultsSet As WrResultSet, ByVal resultVectorType As tpdResultVectorType, ByRef _objNPOAnnComp As objNPOAnnualCompare, ByRef unitString As String)
        Dim resultItem As WrResultItem = Nothing
        ' Result items are fetched with 1-based indices up to the vector size.
        For loop1 As Integer = 1 To resultsSet.GetVectorSize(resultVectorType)
            resultItem = resultsSet.GetResultItem(resultVectorType, loop1)
            Dim MonthlyResults() As Double = resultItem.GetValues
            ' The building therm component vector feeds the Electrical parameters; every other
            ' vector type feeds the Thermal ones.
            If resultVectorType <> tpdResultVectorType.tpdWRHourly_BuildingThermComponent Then
                ' Categories not listed are ignored, and two categories each map to heating and to
                ' cooling.
                Select Case resultItem.CategoryType
                    Case 1, 22 'WRRES_CONV_GAIN_OF_HEATING, WRRES_GROUND_CONV_HEATING
                        _objNPOAnnComp.AddMonthlyResults(NPOCompParam.ThermalHeating, MonthlyResults)
                    Case 4, 17 'WRRES_CONV_GAIN_OF_COOLING, 'WRRES_GROUND_CONV_COOLING
                        _objNPOAnnComp.AddMonthlyResults(NPOCompParam.ThermalCooling, MonthlyResults)
                    Case 21 'WRRES_CONV_GAIN_OF_LIGHT
                        _objNPOAnnComp.AddMonthlyResults(NPOCompParam.ThermalLighting, MonthlyResults)
                    Case 7 'WRRES_CONV_GAIN_OF_PUMP_ELEC	
                        _objNPOAnnComp.AddMonthlyResults(NPOCompParam.ThermalAuxiliary, MonthlyResults)
                    Case 20 'WRRES_CONV_GAIN_OF_OTHER_EQUIP
                        _objNPOAnnComp.AddMonthlyResults(NPOCompParam.ThermalEquipment, MonthlyResults)
                End Select
            Else
                Select Case resultItem.CategoryType
                    Case 1, 22 'WRRES_CONV_GAIN_OF_HEATING, WRRES_GROUND_CONV_HEATING
                        _objNPOAnnComp.AddMonthlyResults(NPOCompParam.ElectricalHeating, MonthlyResults)
                    Case 4, 17 'WRRES_CONV_GAIN_OF_COOLING, 'WRRES_GROUND_CONV_COOLING
                        _objNPOAnnComp.AddMonthlyResults(NPOCompParam.ElectricalCooling, MonthlyResults)
                    Case 21 'WRRES_CONV_GAIN_OF_LIGHT
                        _objNPOAnnComp.AddMonthlyResults(NPOCompParam.ElectricalLighting, MonthlyResults)
                    Case 7 'WRRES_CONV_GAIN_OF_PUMP_ELEC	
                        _objNPOAnnComp.AddMonthlyResults(NPOCompParam.ElectricalAuxiliary, MonthlyResults)
                    Case 20 'WRRES_CONV_GAIN_OF_OTHER_EQUIP
                        _objNPOAnnComp.AddMonthlyResults(NPOCompParam.ElectricalEquipment, MonthlyResults)
                End Select
            End If
        Next
        ' unitString is filled only when the caller passes Nothing, either from the last item read
        ' or as an empty string when the vector had no items. An existing value is kept, so across
        ' several calls the first one sets it.
        If unitString Is Nothing Then
            If Not resultItem Is Nothing Then
                unitString = resultItem.GetUnitString
            Else
                unitString = ""
            End If
        End If

    End Sub
End Class
