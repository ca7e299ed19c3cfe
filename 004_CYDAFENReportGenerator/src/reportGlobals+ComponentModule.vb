' Builds the data sources and parameters for a TPD frequency report from a frequency calculation,
' and holds NPO comparison figures for one building as twelve monthly values for each of ten
' parameters. The report routine runs the calculation to completion and clears the shared report
' data sources and parameters. It then adds frequency rows for each component set, followed by
' schedule assignment and schedule info rows and the report parameters, and finally writes the
' options to XML. It reads module state (args, tpdDoc, FilePath, RM) that must be set before it
' runs. objNPOAnnualCompare accumulates monthly arrays per parameter and derives annual sums and
' thermal plus electrical totals from them.
Imports CYDAFEN.ReportGenerator.Reports
Imports CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc
Imports CYDAFEN.ReportGenerator.Data
Imports CYDAFEN.ReportGenerator.Data.HelperMethods

Partial Public Module reportGlobals
    ''' <summary>
    ''' Tu is changed as a side effect: its SI value is set to SIVal and the display value is read
    ''' back, so the unit object keeps the last value passed.
    ''' </summary>
    Public Function unitsConversion(ByRef Tu As TasConv.TasUnit, ByVal SIVal As Double) As Double
        Tu.SetSIVal(SIVal)
        Return Tu.GetDisplayVal
    End Function

    'NOTE IMPORTANT: Methods that execute alone to create reports should also be added to the form reports createTPDReportAsync method to clear datasources!!!
    Private Async Sub createTPDFrequencyReport(ByVal genThread As System.ComponentModel.BackgroundWorker)

        ' args must hold a TPDFrequencyReportOptions, or DirectCast throws an
        ' InvalidCastException.
        Dim ops = DirectCast(args, TPDFrequencyReportOptions)
        Dim frequencyCalc As New TPDFrequencyCalc(tpdDoc, DirectCast(args, TPDFrequencyReportOptions), genThread)

        Try
            ' Blocks until the calculation finishes. Wait wraps a failure in an
            ' AggregateException, so the handler reports the inner exception when there is one.
            frequencyCalc.CalculateAsync.Wait()
        Catch ex As Exception
            Dim realException = If(ex.InnerException IsNot Nothing, ex.InnerException, ex)
            MessageBox.Show(String.Format("Error running report: {0}", realException.Message), "Unexpected Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' On failure nothing is cleared or added, so data sources and parameters from any
            ' earlier report remain as they were.
            Exit Sub
        End Try

        'Clear datasources
        clearDataSources()
        clearParameters()

        ' The indexes 1, 2 and 3 passed to AddDataSourceItem below follow the order in which
        ' FrequencyRow, FrequencyDayTypeScheduleAssignment and FrequencyScheduleInfo are added.
        reportGlobals.AddDataSource("FrequencyRow")

        Dim Results = frequencyCalc.Results
        ' Only sets with more than one component advance this counter. Single-component sets don't
        ' use it.
        Dim i = 1
        For Each set1 In Results

            Dim componentHeading = String.Empty
            ' A set with one component is headed by that component's full name, and the other sets
            ' are numbered in turn. For example, sets of 1, 3 and 2 components give the
            ' component's name, "Component Set 1" and "Component Set 2".
            If set1.Key.Count = 1 Then
                componentHeading = set1.Key.First.GetFullName()
            Else
                componentHeading = String.Format("Component Set {0}", i)
                i += 1
            End If

            If ops.FrequencyType = TPDFrequencyReportType.CumulativeFrequencyHours Then
                ' For cumulative hours an underflow row is added first. Its header comes from the
                ' lower bound of bin -1, and it takes order value 1, the same value the first bin
                ' gets below.
                Dim frequencyRowResults = New objTPDFrequencyResult(DetermineHeader(set1.Value.GetBinLowerBound(-1), ops), set1.Value.ResultsUnderflow, componentHeading, 1)
                reportGlobals.AddDataSourceItem(1, frequencyRowResults)
            End If
            For x = 0 To set1.Value.Results.Count - 1

                Dim result = set1.Value.Results(x)
                ' Each bin's header is its lower bound formatted by DetermineHeader for the chosen
                ' options. Its order value is x + 1, so bins count from 1.
                Dim resultHeader = DetermineHeader(set1.Value.GetBinLowerBound(x), ops)

                Dim frequencyRowResults = New objTPDFrequencyResult(resultHeader, result, componentHeading, x + 1)
                reportGlobals.AddDataSourceItem(1, frequencyRowResults)

            Next

            ' Double.MinValue marks a set with no peak, and such a set gets no Peak, Day or Hour
            ' rows.
            If ops.OutputPeakData AndAlso set1.Value.PeakValue <> Double.MinValue Then
                ' PeakHour counts from one across the year. For example, 51 gives hour 2 of day
                ' 3, with hours 0 to 23 and days from 1.
                Dim hour = (set1.Value.PeakHour - 1) Mod 24
                ' The / here is floating-point division, so Floor is needed to get a whole day
                ' number.
                Dim day = CInt(Math.Floor(((set1.Value.PeakHour - 1) / 24) + 1))
                ' The Peak, Day and Hour rows take order values -3, -2 and -1, which keeps them
                ' apart from the bin rows that start at 1.
                Dim peakResults = New objTPDFrequencyResult("Peak", set1.Value.PeakValue, componentHeading, -3)
                Dim dayResults = New objTPDFrequencyResult("Day", day, componentHeading, -2)
                Dim hourResults = New objTPDFrequencyResult("Hour", hour, componentHeading, -1)
                reportGlobals.AddDataSourceItem(1, peakResults)
                reportGlobals.AddDataSourceItem(1, dayResults)
                reportGlobals.AddDataSourceItem(1, hourResults)
            End If

        Next

        If ops.ScheduleType = TPDFrequencyScheduleOption.TBD Then

            reportGlobals.AddDataSource("FrequencyDayTypeScheduleAssignment")
            ' Each schedule name is collected once, however many day types share it, so the info
            ' rows below appear once per schedule.
            Dim TBDSchedulesToExport As New List(Of String)

            For Each ass In ops.Schedules
                Dim dayType = ass.Key
                Dim scheduleName = ass.Value
                Dim assignmentResults = New objTPDFrequencyDayTypeScheduleAssignment(dayType, scheduleName)
                reportGlobals.AddDataSourceItem(2, assignmentResults)
                If TBDSchedulesToExport.Contains(scheduleName) = False Then TBDSchedulesToExport.Add(scheduleName)
            Next

            reportGlobals.AddDataSource("FrequencyScheduleInfo")

            ' Only schedules in the calculation's TBD cache whose names were assigned to a day
            ' type get an info row, and they follow the cache's order.
            For Each sch In frequencyCalc.tbdDataCache.schedules.Schedules
                If TBDSchedulesToExport.Contains(sch.Name) Then
                    Dim schInfo = New objTPDFrequencyScheduleInfo(sch)
                    reportGlobals.AddDataSourceItem(3, schInfo)
                End If
            Next

        Else 'Add datasource anyway as it is linked to the subreports 
            reportGlobals.AddDataSource("FrequencyDayTypeScheduleAssignment")
            reportGlobals.AddDataSourceItem(2, New objTPDFrequencyDayTypeScheduleAssignment(Nothing, Nothing))
            reportGlobals.AddDataSource("FrequencyScheduleInfo")
            reportGlobals.AddDataSourceItem(3, New objTPDFrequencyScheduleInfo)
        End If

        reportGlobals.AddParameter("ReportName", RM.GetString("F_ReportName"))
        reportGlobals.AddParameter("FrequencyParameter", ops.ResultType.ToFullString)
        ' This routine always passes TotalHours as -1.
        reportGlobals.AddParameter("TotalHours", -1)
        reportGlobals.AddParameter("StartDay", ops.StartDay)
        reportGlobals.AddParameter("EndDay", ops.EndDay)
        reportGlobals.AddParameter("TasVersion", String.Format("Tas v{0}", Controls.TasVersion.TasVersionString))
        reportGlobals.AddParameter("FilePath", FilePath)

        reportGlobals.AddParameter("FrequencyParameterLabel", RM.GetString("F_ReportParameter"))
        reportGlobals.AddParameter("StartDayLabel", RM.GetString("PercentL_StartDay"))
        reportGlobals.AddParameter("EndDayLabel", RM.GetString("PercentL_EndDay"))
        reportGlobals.AddParameter("DayTypeLabel", RM.GetString("F_ReportDayType"))
        reportGlobals.AddParameter("ScheduleAppliedLabel", "Applied Schedule")
        ' True only when the TBD schedule option is chosen, the same case in which the schedule
        ' sources above get real rows.
        reportGlobals.AddParameter("UsesTBDSchedules", IIf(ops.ScheduleType = TPDFrequencyScheduleOption.TBD, True, False))

        reportGlobals.AddParameter("ScheduleNameLabel", RM.GetString("F_ScheduleName"))
        reportGlobals.AddParameter("ZoneScheduleLabel", RM.GetString("tpdFreq_ZoneSchedule"))
        reportGlobals.AddParameter("ZoneScheduleValue", ops.TBDScheduleOption.ToTranslatedString)

        ' As the last step, the options are converted to their serialisable XML class and passed
        ' to CreateXML with FilePath and the file name and extension. Every data source and
        ' parameter is already in place at this point.
        reportGlobals.CreateXML(ops.ToSerialisableXMLClass, GetType(TPDFrequencyReportXML), "TPDFrequencyReportXML", FilePath, "TPDFreq.xml", ".tpd")

    End Sub

    ''' <summary>
    ''' Maps a month number from 1 to 12 to its localised short name from the resource manager. Any
    ''' other value, including 0, throws.
    ''' </summary>
    Public Function ShortMonthString(ByVal month As Integer)

        Select Case month
            Case 1
                Return RM.GetString("ShortMonth_Jan")
            Case 2
                Return RM.GetString("ShortMonth_Feb")
            Case 3
                Return RM.GetString("ShortMonth_Mar")
            Case 4
                Return RM.GetString("ShortMonth_Apr")
            Case 5
                Return RM.GetString("ShortMonth_May")
            Case 6
                Return RM.GetString("ShortMonth_Jun")
            Case 7
                Return RM.GetString("ShortMonth_Jul")
            Case 8
                Return RM.GetString("ShortMonth_Aug")
            Case 9
                Return RM.GetString("ShortMonth_Sep")
            Case 10
                Return RM.GetString("ShortMonth_Oct")
            Case 11
                Return RM.GetString("ShortMonth_Nov")
            Case 12
                Return RM.GetString("ShortMonth_Dec")
            Case Else
                Throw New Exception("Unexpected Month index passed to ShortMonthString method.")
        End Select

    End Function

End Module

''' <summary>
''' Holds one building's monthly results for each comparison parameter and derives annual figures
''' from them. ComClass exposes it to COM.
''' </summary>
<ComClass()>
Public Class objNPOAnnualCompare

    ''' <summary>
    ''' Each key maps to a twelve-element monthly array or to Nothing. The constructor seeds keys 0
    ''' to 9 with Nothing, so lookups of those keys don't throw.
    ''' </summary>
    Private _storedMonthlyResults As Dictionary(Of NPOCompParam, Double())

    Public Property Name As String

    ''' <summary>
    ''' Each combined figure adds the thermal and electrical sums for the same end use. AnnualTotal
    ''' adds the two category totals, which equals the sum of all ten parameters.
    ''' </summary>
    Public ReadOnly Property AnnualHeating As Double
        Get
            Return Me.AnnualThermalHeating + Me.AnnualElectricalHeating
        End Get
    End Property
    Public ReadOnly Property AnnualCooling As Double
        Get
            Return Me.AnnualThermalCooling + Me.AnnualElectricalCooling
        End Get
    End Property
    Public ReadOnly Property AnnualAuxiliary As Double
        Get
            Return Me.AnnualThermalAuxiliary + Me.AnnualElectricalAuxiliary
        End Get
    End Property
    Public ReadOnly Property AnnualEquipment As Double
        Get
            Return Me.AnnualThermalEquipment + Me.AnnualElectricalEquipment
        End Get
    End Property
    Public ReadOnly Property AnnualLighting As Double
        Get
            Return Me.AnnualThermalLighting + Me.AnnualElectricalLighting
        End Get
    End Property
    Public ReadOnly Property AnnualTotal As Double
        Get
            Return Me.AnnualThermalTotal + Me.AnnualElectricalTotal
        End Get
    End Property

    Public ReadOnly Property AnnualThermalHeating As Double
        Get
            Return SumMonthlyResults(NPOCompParam.ThermalHeating)
        End Get
    End Property
    Public ReadOnly Property AnnualThermalCooling As Double
        Get
            Return SumMonthlyResults(NPOCompParam.ThermalCooling)
        End Get
    End Property
    Public ReadOnly Property AnnualThermalAuxiliary As Double
        Get
            Return SumMonthlyResults(NPOCompParam.ThermalAuxiliary)
        End Get
    End Property
    Public ReadOnly Property AnnualThermalEquipment As Double
        Get
            Return SumMonthlyResults(NPOCompParam.ThermalEquipment)
        End Get
    End Property
    Public ReadOnly Property AnnualThermalLighting As Double
        Get
            Return SumMonthlyResults(NPOCompParam.ThermalLighting)
        End Get
    End Property
    Public ReadOnly Property AnnualThermalTotal As Double
        Get
            ' Sums the five thermal parameters, and any parameter with no data adds 0.
            Return Me.AnnualThermalHeating + Me.AnnualThermalCooling + Me.AnnualThermalAuxiliary + Me.AnnualThermalLighting + Me.AnnualThermalEquipment
        End Get
    End Property

    Public ReadOnly Property AnnualElectricalHeating As Double
        Get
            Return SumMonthlyResults(NPOCompParam.ElectricalHeating)
        End Get
    End Property
    Public ReadOnly Property AnnualElectricalCooling As Double
        Get
            Return SumMonthlyResults(NPOCompParam.ElectricalCooling)
        End Get
    End Property
    Public ReadOnly Property AnnualElectricalAuxiliary As Double
        Get
            Return SumMonthlyResults(NPOCompParam.ElectricalAuxiliary)
        End Get
    End Property
    Public ReadOnly Property AnnualElectricalEquipment As Double
        Get
            Return SumMonthlyResults(NPOCompParam.ElectricalEquipment)
        End Get
    End Property
    Public ReadOnly Property AnnualElectricalLighting As Double
        Get
            Return SumMonthlyResults(NPOCompParam.ElectricalLighting)
        End Get
    End Property
    Public ReadOnly Property AnnualElectricalTotal As Double
        Get
            Return Me.AnnualElectricalHeating + Me.AnnualElectricalCooling + Me.AnnualElectricalAuxiliary + Me.AnnualElectricalLighting + Me.AnnualElectricalEquipment
        End Get
    End Property

    ''' <summary>
    ''' Adds months 0 to 11. A parameter with no data gives 0, while a key not in the dictionary
    ''' throws a KeyNotFoundException.
    ''' </summary>
    Private Function SumMonthlyResults(ByVal type As NPOCompParam) As Double
        Dim value As Double = 0
        Dim monthlyValues = Me._storedMonthlyResults(type)
        If monthlyValues Is Nothing Then Return 0
        For x = 0 To 11
            value += monthlyValues(x)
        Next

        Return value

    End Function

    Public Sub AddMonthlyResults(ByVal type As NPOCompParam, ByVal results As Double())
        ' Results accumulate rather than replace. When an array is already stored, its values are
        ' added element by element into the passed array, which is then stored, so a stored
        ' January of 5 and a new January of 3 leave 8. The passed array is modified and kept as
        ' the stored array, and it must be at least as long as the one already stored.
        If Me._storedMonthlyResults.ContainsKey(type) AndAlso Me._storedMonthlyResults(type) IsNot Nothing Then
            Dim previousResults = Me._storedMonthlyResults(type)
            For x = 0 To previousResults.GetUpperBound(0)
                results(x) = previousResults(x) + results(x)
            Next
        End If
        Me._storedMonthlyResults(type) = results
    End Sub

    Public Function GetMonthlyResults(ByVal type As NPOCompParam) As Double()
        ' Returns the stored array itself, or Nothing when the parameter has no data. Changing the
        ' returned array changes this object's results.
        Return Me._storedMonthlyResults(type)
    End Function

    ''' <summary>
    ''' month counts from 1, so month 1 reads index 0. Returns 0 when the parameter has no data.
    ''' </summary>
    Public Function GetMonthResult(ByVal type As NPOCompParam, ByVal month As Integer)
        Dim result = Me._storedMonthlyResults(type)
        If result Is Nothing Then Return 0
        Return result(month - 1)
    End Function

    Public Sub AverageBaselineMonthlyResults(resultsDict As Dictionary(Of String, objNPOAnnualCompare))

        ' Requires exactly five entries. The entry whose name matches the localised NPO_Proposed
        ' string is left out, and the other four are averaged.
        If resultsDict.Count <> 5 Then Throw New Exception("The wrong number of buildings have been passed to the avg Baseline Results Method!")

        ' Loops over parameter keys 0 to 9, which are converted to NPOCompParam.
        For i = 0 To 9
            Dim averageResults(11) As Double
            For Each res In resultsDict
                If res.Value.Name <> RM.GetString("NPO_Proposed") AndAlso res.Value.GetMonthlyResults(i) IsNot Nothing Then
                    For n = 0 To 11
                        averageResults(n) += res.Value.GetMonthlyResults(i).ElementAt(n)
                    Next
                End If
            Next
            For n = 0 To 11
                ' The divisor is fixed at 4, so an entry with no data for a parameter counts as
                ' zero. For example, January values of 10, 20, 30 and 40 average to 25.
                averageResults(n) /= 4
            Next
            ' The averages go through AddMonthlyResults, so they are added to anything this object
            ' already stores for that parameter.
            Me.AddMonthlyResults(i, averageResults)
        Next

    End Sub

    Public Sub New()
        ' Seeds keys 0 to 9 with Nothing, so every parameter reads as 0 until results are added.
        Me._storedMonthlyResults = New Dictionary(Of NPOCompParam, Double())
        For x = 0 To 9
            Me._storedMonthlyResults.Add(x, Nothing)
        Next
    End Sub

End Class
