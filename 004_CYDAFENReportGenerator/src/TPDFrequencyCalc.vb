' Builds frequency (binned histogram) statistics of hourly TPD component results over a chosen
' range of days, optionally counting only hours when a schedule or gain is active.
' TPDFrequencyCalc first checks that the TBD file opens, then creates one TPDFrequencyResult per
' component or one shared result for all selected components. For each hour it decides whether to
' count the hour, then passes the component's hourly value to the matching result. After the loop,
' each result's CrunchNumbers turns the stored values into bin counts. CalculationFinished and
' TBDSchedules are set only once all of this has finished.
Imports TPD
Imports TBD

Public Class TPDFrequencyCalc

    ''' <summary>
    ''' Receives progress reports once per hour processed. It must allow ReportProgress calls,
    ''' because calculate calls it unconditionally.
    ''' </summary>
    Private worker As System.ComponentModel.BackgroundWorker
    Private docField As TPD.TPDDoc
    Private optionsField As TPDFrequencyReportOptions
    ''' <summary>
    ''' Only used inside calculate to test that the TBD file opens. It is released and set to
    ''' Nothing before any results are computed.
    ''' </summary>
    Private tbd As TBD.TBDDocument
    ''' <summary>
    ''' Set at the very end of calculate from the TBD data cache's schedules. It stays Nothing until
    ''' then, or if the cache has no schedules.
    ''' </summary>
    Public ReadOnly Property TBDSchedules As List(Of TBDSchedule)
    ''' <summary>
    ''' Becomes True only after every result has been crunched, so readers can poll it while the
    ''' task runs.
    ''' </summary>
    Public ReadOnly Property CalculationFinished As Boolean = False
    Public ReadOnly Property tbdDataCache As TBDDataCache
    ''' <summary>
    ''' Keys are List instances compared by reference, not by contents. Lookups therefore go through
    ''' Contains on each key rather than through a key built from components.
    ''' </summary>
    Private resultsField As New Dictionary(Of List(Of Data.ResultExtraction.TPDCalc.Components.IComponent), TPDFrequencyResult)
    ''' <summary>
    ''' Collects exceptions raised while finding a connected zone's schedule. The calculation
    ''' records them here and continues instead of failing.
    ''' </summary>
    Public Warnings As New List(Of Exception)

    ''' <summary>
    ''' A lookup table that lists components are connected to a given component.
    ''' </summary>
    Private connectedComponentLookupField As New Dictionary(Of Data.ResultExtraction.TPDCalc.Components.IComponent, List(Of Data.ResultExtraction.TPDCalc.Components.IComponent))

    ''' <summary>
    ''' Exposes the live dictionary. Its results hold bin counts only after calculate has called
    ''' CrunchNumbers.
    ''' </summary>
    Public ReadOnly Property Results As Dictionary(Of List(Of Data.ResultExtraction.TPDCalc.Components.IComponent), TPDFrequencyResult)
        Get
            Return resultsField
        End Get
    End Property

    Private ReadOnly Property options As TPDFrequencyReportOptions
        Get
            Return optionsField
        End Get
    End Property

    ''' <summary>
    ''' Only stores its arguments. No file is opened until CalculateAsync runs calculate.
    ''' </summary>
    Public Sub New(doc As TPD.TPDDoc, options As TPDFrequencyReportOptions, b As System.ComponentModel.BackgroundWorker)
        docField = doc
        optionsField = options
        worker = b
    End Sub

    ''' <summary>
    ''' Starts calculate on a new Task and returns it. An exception from calculate (for example an
    ''' unopenable TBD) surfaces through the returned task rather than here.
    ''' </summary>
    Public Function CalculateAsync() As System.Threading.Tasks.Task
        Dim t As New Task(
            Sub() calculate()
        )
        t.Start()
        Return t
    End Function
    Private Sub calculate()
        tbd = New TBDDocument
        Dim tbdPath As String = docField.EnergyCentre.GetTSDData(1).TBDPath
        ' OrElse skips openReadOnly when the file is missing. A return value of 0 from
        ' openReadOnly is treated as failure to open.
        If IO.File.Exists(tbdPath) = False OrElse tbd.openReadOnly(tbdPath) = 0 Then
            CYDAFEN.Controls.FileAccess.ClearCOMObject(tbd)
            tbd = Nothing
            Throw New TBDAccessException(String.Format("Couldn't open TBD at: {0}", tbdPath))
        End If
        ' The document is closed and the COM object released straight away, because this open is
        ' only an accessibility check. Hourly data is read later through TBDDataCache.
        tbd.close()
        CYDAFEN.Controls.FileAccess.ClearCOMObject(tbd)
        tbd = Nothing
        ' Results must be prepared before the hour loop, because CountResult looks up the result
        ' whose key list contains the component.
        PrepareResultsField()

        Dim ztCache As New Dictionary(Of Data.ResultExtraction.TPDCalc.Components.IComponent, Data.ResultExtraction.TPDCalc.Components.AirSide.SystemZone)
        Dim tsdCache As New TSDDataCache(reportGlobals.tpdDoc.EnergyCentre.GetTSDData(1).TSDPath)
        _tbdDataCache = New TBDDataCache(reportGlobals.tpdDoc.EnergyCentre.GetTSDData(1).TBDPath)

        ' Hours are 1-based hour-of-year numbers, for example 1 to 8760 for days 1 to 365.
        For hour As Integer = startHourInYear To endHourInYear
            For Each component As Data.ResultExtraction.TPDCalc.Components.IComponent In Me.options.SelectedComponents
                ' Group components are never counted themselves. They are only expanded when
                ' searching for connected components.
                If TypeOf component Is Data.ResultExtraction.TPDCalc.Components.AirSide.ComponentGroup Then Continue For

                If Me.options.ScheduleType = TPDFrequencyScheduleOption.ConnectedZone Then
                    Dim shouldCountResult As Boolean = True
                    ' If ShouldIncludeResult throws, shouldCountResult keeps its True value, so
                    ' the hour is still counted and the exception is kept as a warning.
                    Try
                        shouldCountResult = ShouldIncludeResult(hour, component, ztCache, tsdCache, tbdDataCache)
                    Catch ex As Exception
                        Warnings.Add(ex)
                    End Try
                    If shouldCountResult = True Then CountResult(hour, component)

                ElseIf Me.options.ScheduleType = TPDFrequencyScheduleOption.TBD Then
                    ' In TBD mode the check is a single schedule test per hour. It does not depend
                    ' on the component.
                    If tbdDataCache.ScheduleOn(hour, Me.options.Schedules) Then
                        CountResult(hour, component)
                    End If
                Else
                    Throw New NotImplementedException()
                End If
            Next
            ' Progress is measured against the full year, not the chosen range. Ending on day 31
            ' (hour 744) reports about 8 percent.
            worker.ReportProgress(hour / 8760 * 100)
        Next
        ' Values are only tallied during the loop. Binning happens here, once every hour has been
        ' stored.
        For Each v In Me.resultsField.Values
            v.CrunchNumbers()
        Next

        ''save the tbd schedule items for later use if needed.
        _TBDSchedules = tbdDataCache.schedules?.Schedules
        ' Set last, after TBDSchedules is assigned, so a True value means every output is ready.
        _CalculationFinished = True
    End Sub

    ''' <summary>
    ''' Converts a 1-based day into that day's first hour-of-year. Day 1 gives hour 1, and day 32
    ''' gives (31 × 24) + 1 = 745.
    ''' </summary>
    Private ReadOnly Property startHourInYear As Integer
        Get
            Return (optionsField.StartDay - 1) * 24 + 1
        End Get
    End Property
    ''' <summary>
    ''' Gives the last hour of EndDay. Day 365 gives 364 × 24 + 24 = 8760.
    ''' </summary>
    Private ReadOnly Property endHourInYear As Integer
        Get
            Return (optionsField.EndDay - 1) * 24 + 24
        End Get
    End Property
    ''' <summary>
    ''' With NoGrouping, each component gets its own single-item key list and its own result. Every
    ''' other grouping option shares one key list and one result across all selected components.
    ''' Each key list is added to the dictionary before it is filled; this works because the key's
    ''' identity, not its contents, is what matters.
    ''' </summary>
    Private Sub PrepareResultsField()
        If Me.options.GroupingOption = TPDFrequencyGroupingOption.NoGrouping Then
            For Each component In Me.options.SelectedComponents
                Dim lst As New List(Of Data.ResultExtraction.TPDCalc.Components.IComponent)
                ' The boolean argument is True only for a GreaterThan comparison. The last
                ' argument makes the result cumulative for any frequency type other than
                ' FrequencyHours.
                resultsField.Add(lst, New TPDFrequencyResult(Me.options.StartValue, Me.options.EndValue, Me.options.Band, IIf(Me.options.ComparisonType = TPDComparisonType.GreaterThan, True, False), Me.options.GroupingOption, Not (Me.options.FrequencyType = TPDFrequencyReportType.FrequencyHours)))
                lst.Add(component)
            Next
        Else
            Dim lst As New List(Of Data.ResultExtraction.TPDCalc.Components.IComponent)
            resultsField.Add(lst, New TPDFrequencyResult(Me.options.StartValue, Me.options.EndValue, Me.options.Band, IIf(Me.options.ComparisonType = TPDComparisonType.GreaterThan, True, False), Me.options.GroupingOption, Not (Me.options.FrequencyType = TPDFrequencyReportType.FrequencyHours)))
            For Each component In Me.options.SelectedComponents
                lst.Add(component)
            Next
        End If
    End Sub
    Private Sub CountResult(hour As Integer, component As Data.ResultExtraction.TPDCalc.Components.IComponent)
        ' Reads the hourly summed series and indexes it with hour − 1, because the series is
        ' 0-based while hours start at 1.
        Dim val = component.GetResultsData(Me.options.ResultType, tpdResultsPeriod.tpdResultsPeriodHourly, tpdCombinerType.tpdCombinerTypeSum)(hour - 1)
        ' First throws if no key list contains the component. PrepareResultsField guarantees a
        ' match for every selected component.
        Dim k = (From v In resultsField Where v.Key.Contains(component)).First
        k.Value.TallyValue(val, hour)
    End Sub
    ''' <summary>
    ''' Finds the system zone connected to the component and answers whether that zone has the
    ''' chosen gain or schedule active in the hour. Zones and connection lists are cached per
    ''' component, so the graph search runs once per component. If ScheduleType is not
    ''' ConnectedZone, no branch returns and the function yields the default False.
    ''' </summary>
    Private Function ShouldIncludeResult(hourInYear As Integer,
                                       component As Data.ResultExtraction.TPDCalc.Components.IComponent,
                                       ByRef zoneCache As Dictionary(Of Data.ResultExtraction.TPDCalc.Components.IComponent, Data.ResultExtraction.TPDCalc.Components.AirSide.SystemZone),
                                       ByRef tsd As TSDDataCache,
                                       ByRef tbdcache As TBDDataCache) As Boolean


        If Me.options.ScheduleType = TPDFrequencyScheduleOption.ConnectedZone Then
            'find the connected system zone.
            'use the tbd option to find the zone schedule
            'similar to the timebins code.
            Dim szcomp As Data.ResultExtraction.TPDCalc.Components.AirSide.SystemZone
            If zoneCache.ContainsKey(component) = False Then
                'find the connected components.
                'find the first system zone.
                'cache it for future lookups.
                Dim con As List(Of Data.ResultExtraction.TPDCalc.Components.IComponent) = Nothing
                If connectedComponentLookupField.ContainsKey(component) Then
                    con = connectedComponentLookupField(component)
                Else
                    con = New List(Of Data.ResultExtraction.TPDCalc.Components.IComponent)
                    getConnectedComponents(component, con)
                    connectedComponentLookupField.Add(component, con)
                End If

                ' Only the first system zone found in the traversal order is used, even if several
                ' are connected.
                Dim sz = DirectCast(con.Where(Function(x) TypeOf x Is Data.ResultExtraction.TPDCalc.Components.AirSide.SystemZone).FirstOrDefault, Data.ResultExtraction.TPDCalc.Components.AirSide.SystemZone)
                ' A component with no connected system zone throws here. calculate then records
                ' the exception as a warning and counts the hour anyway.
                If sz Is Nothing Then
                    Throw New InvalidConfigurationError(String.Format("Couldn't locate connected system zone for {0} component with id {1}", component.GetType.Name, component.GUID))
                End If

                zoneCache.Add(component, sz)
            End If

            szcomp = zoneCache(component)

            Dim IsTSDBasedOption As Boolean = False
            ' The four gain options are answered from TSD hourly gains. The schedule options are
            ' answered from TBD schedules. Any other option throws.
            Select Case Me.options.TBDScheduleOption
                Case ConnectedZoneOption.EquipmentLatent
                    IsTSDBasedOption = True
                Case ConnectedZoneOption.EquipmentSensible
                    IsTSDBasedOption = True
                Case ConnectedZoneOption.OccupancyLatent
                    IsTSDBasedOption = True
                Case ConnectedZoneOption.OccupancySensible
                    IsTSDBasedOption = True

                Case ConnectedZoneOption.EquipmentSensibleSchedule,
                         ConnectedZoneOption.OccupancySensibleSchedule,
                         ConnectedZoneOption.OccupancyLatentSchedule,
                         ConnectedZoneOption.EquipmentLatentSchedule,
                         ConnectedZoneOption.VentilationSchedule,
                         ConnectedZoneOption.InfiltrationSchedule,
                         ConnectedZoneOption.PollutantSchedule,
                         ConnectedZoneOption.UpperLimitSchedule,
                         ConnectedZoneOption.HumidityUpperLimitSchedule,
                         ConnectedZoneOption.HumidityLowerLimitSchedule
                    IsTSDBasedOption = False

                Case Else
                    Throw New NotImplementedException()
            End Select

            If IsTSDBasedOption Then

                ' The TSD cache decides whether the zone has the selected gain in this hour.
                Return tsd.HasGainForHour(szcomp, hourInYear, Me.options.TBDScheduleOption)
            Else
                ' The schedule is looked up by the name of the zone's first zone load.
                Return tbdcache.ScheduleOn(szcomp.GetZoneLoad(1).Name, options.TBDScheduleOption, hourInYear)
            End If

        End If



    End Function
    ''' <summary>
    ''' A depth-first walk that adds every component reachable through input ducts or pipes,
    ''' following both ends of each link. Before adding and recursing, it checks by GUID whether the
    ''' component is already in the list, which stops the walk from looping on cycles. The starting
    ''' component is added only if the walk reaches it again through a neighbour.
    ''' </summary>
    Private Sub getConnectedComponents(ByVal component As Data.ResultExtraction.TPDCalc.Components.IComponent, ByRef components As List(Of Data.ResultExtraction.TPDCalc.Components.IComponent))
        Dim wr = New SystemComponentWrapper(component)
        ' A group's members are added directly, using 1-based indices. They are not themselves
        ' walked.
        If component.GetType Is GetType(Data.ResultExtraction.TPDCalc.Components.AirSide.ComponentGroup) Then
            Dim Group As Data.ResultExtraction.TPDCalc.Components.AirSide.ComponentGroup = DirectCast(component, Data.ResultExtraction.TPDCalc.Components.AirSide.ComponentGroup)

            Dim numComps As Integer = Group.GetComponentCount
            For ii As Integer = 1 To numComps
                components.Add(Group.GetComponent(ii))
            Next ii

        End If
        ' Port and link indices run from 0 up to and including the reported counts. Any link that
        ' comes back as Nothing is skipped.
        For inputPort As Integer = 0 To wr.getInputPortCount()

            For DuctPipeIndex As Integer = 0 To wr.getInputPipeOrDuctCount(inputPort)
                Dim wrPip = wr.GetInputDuctOrPipe(inputPort, DuctPipeIndex)
                If Not wrPip Is Nothing Then


                    Dim upstreamComponent = New wrPipeOrDuct(wrPip).GetUpstreamComponent
                    Dim downstreamComponent = New wrPipeOrDuct(wrPip).GetDownstreamComponent

                    ' Membership is tested by GUID rather than by reference, so two objects for
                    ' the same component count as one.
                    If components.Find(Function(x) x.GUID = upstreamComponent.GUID) Is Nothing Then
                        components.Add(upstreamComponent)
                        getConnectedComponents(upstreamComponent, components)
                    End If
                    If components.Find(Function(x) x.GUID = downstreamComponent.GUID) Is Nothing Then
                        components.Add(downstreamComponent)
                        getConnectedComponents(downstreamComponent, components)
                    End If
                End If

            Next
        Next
    End Sub

    ''' <summary>
    ''' Lets the walk treat air-side system components and plant components the same way, using
    ''' ducts for the first and pipes for the second. For any other component type, the counts come
    ''' back as 0 and the link as Nothing.
    ''' </summary>
    Private Class SystemComponentWrapper
        Private o As Data.ResultExtraction.TPDCalc.Components.IComponent
        Sub New(obj As Data.ResultExtraction.TPDCalc.Components.IComponent)
            Me.o = obj
        End Sub

        Public Function getInputPipeOrDuctCount(index As Integer) As Short

            If TypeOf Me.o Is Data.ResultExtraction.TPDCalc.Components.AirSide.SystemComponent Then
                Return DirectCast(Me.o, Data.ResultExtraction.TPDCalc.Components.AirSide.SystemComponent).GetInputDuctCount(index)
            ElseIf TypeOf Me.o Is Data.ResultExtraction.TPDCalc.Components.Plant.PlantComponent Then
                Return DirectCast(Me.o, Data.ResultExtraction.TPDCalc.Components.Plant.PlantComponent).GetInputPipeCount(index)
            End If

        End Function

        Public Function getInputPortCount() As Integer

            If TypeOf Me.o Is Data.ResultExtraction.TPDCalc.Components.AirSide.SystemComponent Then
                Return DirectCast(Me.o, Data.ResultExtraction.TPDCalc.Components.AirSide.SystemComponent).GetInputPortCount
            ElseIf TypeOf Me.o Is Data.ResultExtraction.TPDCalc.Components.Plant.PlantComponent Then
                Return DirectCast(Me.o, Data.ResultExtraction.TPDCalc.Components.Plant.PlantComponent).GetInputPortCount
            End If

        End Function

        ''' <summary>
        ''' Has no declared return type, so it returns Object. wrPipeOrDuct inspects that Object at
        ''' run time.
        ''' </summary>
        Public Function GetInputDuctOrPipe(ByVal ipIndex As Integer, ByVal ductIndex As Integer)
            If TypeOf Me.o Is Data.ResultExtraction.TPDCalc.Components.AirSide.SystemComponent Then
                Return DirectCast(Me.o, Data.ResultExtraction.TPDCalc.Components.AirSide.SystemComponent).GetInputDuct(ipIndex, ductIndex)
            ElseIf TypeOf Me.o Is Data.ResultExtraction.TPDCalc.Components.Plant.PlantComponent Then
                Return DirectCast(Me.o, Data.ResultExtraction.TPDCalc.Components.Plant.PlantComponent).GetInputPipe(ipIndex, ductIndex)
            End If

        End Function

    End Class

    ''' <summary>
    ''' Gives uniform access to the two ends of a Duct or Pipe. Any other object yields Nothing from
    ''' both methods.
    ''' </summary>
    Public Class wrPipeOrDuct
        Private _comp As Object
        Public Sub New(ByVal component As Object)
            Me._comp = component
        End Sub
        Public Function GetUpstreamComponent() As Data.ResultExtraction.TPDCalc.Components.IComponent

            If TypeOf _comp Is Data.ResultExtraction.TPDCalc.Duct Then
                Return DirectCast(_comp, Data.ResultExtraction.TPDCalc.Duct).GetUpstreamComponent
            ElseIf TypeOf Me._comp Is Data.ResultExtraction.TPDCalc.Pipe Then
                Return DirectCast(_comp, Data.ResultExtraction.TPDCalc.Pipe).GetUpstreamComponent
            End If

        End Function
        Public Function GetDownstreamComponent() As Data.ResultExtraction.TPDCalc.Components.IComponent

            If TypeOf _comp Is Data.ResultExtraction.TPDCalc.Duct Then
                Return DirectCast(_comp, Data.ResultExtraction.TPDCalc.Duct).GetDownstreamComponent
            ElseIf TypeOf Me._comp Is Data.ResultExtraction.TPDCalc.Pipe Then
                Return DirectCast(_comp, Data.ResultExtraction.TPDCalc.Pipe).GetDownstreamComponent
            End If

        End Function
    End Class

    ''' <summary>
    ''' Raised by calculate when the TBD file is missing or cannot be opened read-only.
    ''' </summary>
    <Serializable()> _
    Private Class TBDAccessException
        Inherits Exception

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(message As String, innerException As Exception)
            MyBase.New(message, innerException)
        End Sub

        Protected Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

    End Class
    ''' <summary>
    ''' Raised when no system zone is connected to a component in connected-zone mode.
    ''' </summary>
    <Serializable()> _
    Private Class InvalidConfigurationError
        Inherits Exception

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(message As String, innerException As Exception)
            MyBase.New(message, innerException)
        End Sub

        Protected Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

    End Class
End Class

''' <summary>
''' Stores the values tallied for each hour of the year, then sorts them into fixed-width bins
''' starting at startValue. It tracks an underflow count, a cumulative option, and the peak value
''' with the hour it occurred.
''' </summary>
Public Class TPDFrequencyResult
    Private ReadOnly startValue As Double
    Private ReadOnly endValue As Double
    Private ReadOnly band As Double
    Private ReadOnly greaterThanNotEqualTo As Boolean
    ''' <summary>
    ''' Starts at the smallest Double, so the first value seen always becomes the peak.
    ''' </summary>
    Public Property PeakValue As Double = [Double].MinValue
    Public Property PeakHour As Integer
    ''' <summary>
    ''' Counts every value that gets binned, including underflow. With per-component grouping that
    ''' can be several values per hour.
    ''' </summary>
    Public Property TotalHoursInReport As Integer = 0 'used in the calculation of percentage present at each bin.
    Public Property IsCumulative As Boolean = False
    ''' <summary>
    ''' Holds BinCount + 1 elements once CrunchNumbers runs. The extra last element also collects
    ''' every value at or above endValue.
    ''' </summary>
    Private ReadOnly Property ResultsField As Integer()
    ''' <summary>
    ''' Counts values that fall below startValue. These are never added to any bin, even in
    ''' cumulative mode.
    ''' </summary>
    Public ReadOnly Property ResultsUnderflow As Integer
    Public ReadOnly Property gpOption As TPDFrequencyGroupingOption


    'holds results to be processed in the 2nd method.
    Private _resultsCache As New List(Of List(Of Double))

    Public Sub New(StartValue As Double, EndValue As Double, Band As Double, GreaterThanNotEqualTo As Boolean, opt As TPDFrequencyGroupingOption, IsCumulative As Boolean)
        Me.startValue = StartValue
        Me.endValue = EndValue
        Me.band = Band
        Me.greaterThanNotEqualTo = GreaterThanNotEqualTo
        _gpOption = opt
        Me.IsCumulative = IsCumulative
        ' Creates one empty list for each of the 8760 hours. TallyValue indexes these lists with
        ' hour − 1.
        For i As Integer = 0 To 8760 - 1
            _resultsCache.Add(New List(Of Double))
        Next
    End Sub


    ''' <summary>
    ''' For start 0, end 100 and band 10, this gives 10. A range that is not a whole number of bands
    ''' rounds up: 0 to 95 with band 10 also gives 10.
    ''' </summary>
    Public ReadOnly Property BinCount As Integer
        Get
            Return Math.Ceiling((endValue - startValue) / band)
        End Get
    End Property

    Public Sub TallyValue(value As Double, hour As Integer)
        _resultsCache(hour - 1).Add(value)
    End Sub

    ''' <summary>
    ''' For start 0 and band 10, bin 3 starts at 30.
    ''' </summary>
    Friend Function GetBinLowerBound(i As Integer) As Double
        Return startValue + (i * band)
    End Function

    Public Sub CrunchNumbers()

        ' ReDim sets the upper bound, so the array has BinCount + 1 elements (indices 0 to 10 for
        ' BinCount 10). The bins and underflow are reset on each call.
        ReDim _ResultsField(Me.BinCount)
        _ResultsUnderflow = 0

        For i As Integer = 1 To 8760
            Dim setOfValues(0) As Double

            ' Grouped options use the hour's stored values as they are. Average, Minimum and
            ' Maximum reduce them to one value, or to −1 when the hour has none.
            Select Case gpOption
                Case TPDFrequencyGroupingOption.PerComponent, TPDFrequencyGroupingOption.NoGrouping
                    setOfValues = _resultsCache(i - 1).ToArray

                Case TPDFrequencyGroupingOption.Average
                    SetValueSpecial(setOfValues, _resultsCache(i - 1), AverageMinMaxOption.Average)
                Case TPDFrequencyGroupingOption.Minimum
                    SetValueSpecial(setOfValues, _resultsCache(i - 1), AverageMinMaxOption.Min)
                Case TPDFrequencyGroupingOption.Maximum
                    SetValueSpecial(setOfValues, _resultsCache(i - 1), AverageMinMaxOption.Max)

            End Select

            ' An hour is skipped when its first value is −1, which is the marker SetValueSpecial
            ' writes for an hour with no values.
            If setOfValues.Length > 0 AndAlso setOfValues(0) <> -1 Then 'account for "no value" caches. 

                For Each value In setOfValues
                    TotalHoursInReport += 1
                    ' For start 0 and band 10, a value of 25 gives n = 2, the bin covering 20 up
                    ' to 30.
                    Dim n As Double = Math.Floor((value - startValue) / band)
                    Dim delimiter = startValue + (n * band)

                    'correct the bin when the value lies exactly on the bin's start value.
                    If greaterThanNotEqualTo AndAlso delimiter = value Then
                        ' For GreaterThan comparisons, a value exactly on a bin's start moves down
                        ' one bin, so bins include their upper edge. With band 10, a value of 20
                        ' lands in bin 1 instead of bin 2, and a value of exactly startValue
                        ' becomes underflow.
                        n -= 1
                    End If


                    If n < 0 Then
                        'underflow.
                        _ResultsUnderflow += 1
                    ElseIf n > ResultsField.Count - 1 Then
                        ' Values past the last bin are clamped into it. With start 0, band 10 and
                        ' 11 bins, a value of 250 gives n = 25, which is clamped to 10.
                        n = ResultsField.Count - 1
                        ResultsField(n) += 1
                    Else
                        ResultsField(n) += 1
                    End If

                    ' In cumulative mode, every lower bin is also incremented. A value in bin 3
                    ' adds one to bins 0 through 3, so each bin counts the values at or above it.
                    If IsCumulative AndAlso n > 0 Then
                        For j As Integer = n - 1 To 0 Step -1
                            ResultsField(j) += 1
                        Next
                    End If
                    ' The strict comparison keeps the earliest hour when the peak value repeats.
                    If value > PeakValue Then PeakValue = value : PeakHour = i
                Next

            End If
        Next

    End Sub
    ''' <summary>
    ''' Writes into element 0 of the one-element array passed by reference. An empty hour becomes
    ''' the −1 marker that CrunchNumbers skips.
    ''' </summary>
    Private Sub SetValueSpecial(ByRef values() As Double, results As List(Of Double), avminmax As AverageMinMaxOption)
        If results.Count = 0 Then
            values(0) = -1
            Exit Sub
        End If
        Select Case avminmax
            Case AverageMinMaxOption.Average
                values(0) = results.Average
            Case AverageMinMaxOption.Min
                values(0) = results.Min
            Case AverageMinMaxOption.Max
                values(0) = results.Max
            Case Else
                Throw New NotImplementedException
        End Select

    End Sub

    ''' <summary>
    ''' Returns Nothing until CrunchNumbers has run.
    ''' </summary>
    Public ReadOnly Property Results As Integer()
        Get
            Return ResultsField
        End Get
    End Property
End Class
