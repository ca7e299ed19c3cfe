' Holds the peak heating and cooling loads of one zone, together with the duct and zone conditions
' at each peak hour, and flattens them into report values. A caller sets the PeakLoad properties
' first and then calls ExtractOtherSystemsData, which reads the day and hour of each peak that is
' present and fills the matching UpstreamInfo through GetUpstreamInfo. The simultaneous cooling
' peak is rebuilt on each read by summing the sensible and latent series. Reading it when there is
' no latent load stores an all-zero latent series in PeakCoolingLatent. The DuringSimultaneous
' properties read each series at that combined peak hour.
Imports CYDAFEN.ReportGenerator.Data
Imports CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide

Public Class objZoneLoadResult

    Public Property ZoneName As String
    Public Property Volume As Double
    Public Property Area As Double
    Public Property FloorLevel As Double

    'Current values
    Public Property PeakHeating As PeakLoad
    Public Property PeakCoolingSensible As PeakLoad
    Public Property PeakCoolingLatent As PeakLoad

    Public Property ContainsMultipleZoneComponents As Boolean = False

    ''' <summary>
    ''' These stay at the structure's default, with all fields zero, until ExtractOtherSystemsData
    ''' fills them, and it fills only the peaks that are set when it runs.
    ''' </summary>
    Private _PeakHeatingUpstreamData As UpstreamInfo
    Private _PeakSensibleCoolingUpstreamData As UpstreamInfo
    Private _PeakLatentCoolingUpstreamData As UpstreamInfo
    Private _PeakSimultaneousCoolingUpstreamData As UpstreamInfo

    Public ReadOnly Property PeakHeatingUpstreamData As UpstreamInfo
        Get
            Return _PeakHeatingUpstreamData
        End Get
    End Property
    Public ReadOnly Property PeakSensibleCoolingUpstreamData As UpstreamInfo
        Get
            Return _PeakSensibleCoolingUpstreamData
        End Get
    End Property
    Public ReadOnly Property PeakLatentCoolingUpstreamData As UpstreamInfo
        Get
            Return _PeakLatentCoolingUpstreamData
        End Get
    End Property
    Public ReadOnly Property PeakSimultaneousCoolingUpstreamData As UpstreamInfo 'The conditions at the peak time
        Get
            Return _PeakSimultaneousCoolingUpstreamData
        End Get
    End Property


    Private _AirsideSystemName As String

    Public ReadOnly Property AirsideSystemName As String
        Get
            Return _AirsideSystemName
        End Get
    End Property

    ''' <summary>
    ''' Captures the conditions at the peak hours as they stand at call time; changing a PeakLoad
    ''' property afterwards does not refresh the stored UpstreamInfo.
    ''' </summary>
    Public Sub ExtractOtherSystemsData(zone As SystemZone)

        'If the zone serves this mechanical system (does not just exist inside it and accept overflow from another system)
        'Then store the upstream flow data 
        If zone.GetInputDuctCount(TPD.tpdDuctType.tpdDuctTypeHeatingCooling) >= 1 Then 'GEM-1058

            'Find the conditions upstream of the zone for the time of the peak
            If Me.PeakHeating IsNot Nothing Then
                _PeakHeatingUpstreamData = GetUpstreamInfo(zone, Me.PeakHeating.Day, Me.PeakHeating.Hour)
            End If
            If Me.PeakCoolingSensible IsNot Nothing Then
                _PeakSensibleCoolingUpstreamData = GetUpstreamInfo(zone, Me.PeakCoolingSensible.Day, Me.PeakCoolingSensible.Hour)
            End If
            If PeakCoolingLatent IsNot Nothing Then
                _PeakLatentCoolingUpstreamData = GetUpstreamInfo(zone, Me.PeakCoolingLatent.Day, Me.PeakCoolingLatent.Hour)
            End If
            ' Reading this property can also fill PeakCoolingLatent with a zero series, as its
            ' getter does whenever only the sensible load is set.
            If Me.SimultaneousTotalCoolingPeak IsNot Nothing Then
                _PeakSimultaneousCoolingUpstreamData = GetUpstreamInfo(zone, Me.SimultaneousTotalCoolingPeak.Day, Me.SimultaneousTotalCoolingPeak.Hour)
            End If

        End If
        ' The system name is recorded even when the duct test above fails and no upstream data is
        ' stored.
        _AirsideSystemName = zone.GetSystem().Name

    End Sub

    ''' <summary>
    ''' Reads the flow rate and supply temperature from heating/cooling input duct number 1, and the
    ''' hourly zone temperature, all at one hour of the year.
    ''' </summary>
    Private Function GetUpstreamInfo(zone As SystemZone, day As Integer, hour As Integer) As UpstreamInfo

        Dim hourInYear = DayHourToHourInYear(day, hour)

        Dim inductDuct = zone.GetInputDuct(TPD.tpdDuctType.tpdDuctTypeHeatingCooling, 1)
        ' The one-based hour goes straight to the duct calls, while the zone temperature array
        ' below is indexed with hourInYear - 1.
        Dim flowRate = inductDuct.GetFlowRate(hourInYear)
        Dim supplyTemp = inductDuct.GetTemp(hourInYear)

        Dim zoneTemp = zone.GetResultsData(Enums.SystemsResultType.ZoneTemperature, TPD.tpdResultsPeriod.tpdResultsPeriodHourly, TPD.tpdCombinerType.tpdCombinerTypeSum)(hourInYear - 1)

        Return New UpstreamInfo With {.FlowRate = flowRate, .SupplyTemperature = supplyTemp, .ZoneTemperature = zoneTemp}

    End Function

    ''' <summary>
    ''' Day 3 hour 5 gives (3 - 1) * 24 + 5 = 53; the result is one-based, so array reads subtract
    ''' one.
    ''' </summary>
    Private Function DayHourToHourInYear(day As Integer, hour As Integer)
        Return (day - 1) * 24 + hour
    End Function

    ''' <summary>
    ''' When only sensible cooling is set, a latent series of 8761 zeros is created and kept in
    ''' PeakCoolingLatent, so the total equals the sensible series and peaks at the same hour. With
    ''' no sensible load, Nothing is returned even if a latent load exists. A new PeakLoad is built
    ''' on each read.
    ''' </summary>
    Public ReadOnly Property SimultaneousTotalCoolingPeak As PeakLoad
        Get
            If PeakCoolingSensible IsNot Nothing AndAlso PeakCoolingLatent Is Nothing Then
                PeakCoolingLatent = New PeakLoad(HeatingOrCooling.Cooling, PeakLoadType.Latent, New Double(8760) {})
            End If
            If PeakCoolingSensible IsNot Nothing Then
                'We have to assume that the sensible peak was established coincidently to the latent peak
                Return New PeakLoad(HeatingOrCooling.Cooling, PeakLoadType.Total, SumArrays(PeakCoolingSensible.HourlyValues, PeakCoolingLatent.HourlyValues))

            End If

            Return Nothing

        End Get
    End Property

    ''' <summary>
    ''' Sums element by element over the first array's length, so the second array must be at least
    ''' that long.
    ''' </summary>
    Public Function SumArrays(array1() As Double, array2() As Double) As Double()
        Dim array3() As Double
        ReDim Preserve array3(array1.Length)
        For i = 0 To array1.Length - 1
            array3(i) = array1(i) + array2(i)
        Next
        Return array3
    End Function

    ''' <summary>
    ''' These heating getters read PeakHeating with no -1 fallback, so PeakHeating must be set
    ''' before a report reads them.
    ''' </summary>
    Public ReadOnly Property rptPeakHeatingValue As Double
        Get
            Return PeakHeating.Value
        End Get
    End Property
    Public ReadOnly Property rptPeakHeatingDay As Integer
        Get
            Return PeakHeating.Day
        End Get
    End Property
    Public ReadOnly Property rptPeakHeatingHour As Integer
        Get
            Return PeakHeating.Hour
        End Get
    End Property

    Public ReadOnly Property rptPeakSimultaneousCoolingTotalValue As Double
        Get
            If Me.SimultaneousTotalCoolingPeak Is Nothing Then Return -1
            Return SimultaneousTotalCoolingPeak.Value
        End Get
    End Property
    ''' <summary>
    ''' A non-Nothing total implies that PeakCoolingSensible is set, so the index below has a series
    ''' to read.
    ''' </summary>
    Public ReadOnly Property rptPeakSensibleDuringSimultaneousCoolingValue As Double
        Get
            If Me.SimultaneousTotalCoolingPeak Is Nothing Then Return -1

            Dim hourInYear As Integer = DayHourToHourInYear(SimultaneousTotalCoolingPeak.Day, SimultaneousTotalCoolingPeak.Hour)
            Return PeakCoolingSensible.HourlyValues(hourInYear - 1)

        End Get
    End Property
    Public ReadOnly Property rptPeakLatentDuringSimultaneousCoolingValue As Double
        Get
            ' This check must run first: calling the getter fills PeakCoolingLatent with zeros
            ' when it was missing, and the next lines then read that series.
            If Me.SimultaneousTotalCoolingPeak Is Nothing Then Return -1
            Dim hourInYear As Integer = DayHourToHourInYear(SimultaneousTotalCoolingPeak.Day, SimultaneousTotalCoolingPeak.Hour)
            Return PeakCoolingLatent.HourlyValues(hourInYear - 1)
        End Get
    End Property
    Public ReadOnly Property rptPeakSimultaneousCoolingDay As Integer
        Get
            If Me.SimultaneousTotalCoolingPeak Is Nothing Then Return -1
            Return SimultaneousTotalCoolingPeak.Day
        End Get
    End Property
    Public ReadOnly Property rptPeakSimultaneousCoolingHour As Integer
        Get
            If Me.SimultaneousTotalCoolingPeak Is Nothing Then Return -1
            Return SimultaneousTotalCoolingPeak.Hour
        End Get
    End Property

    ''' <summary>
    ''' If ExtractOtherSystemsData never filled the cooling record, this reads the structure default
    ''' and returns 0.
    ''' </summary>
    Public ReadOnly Property rptPeakFlowRateDuringCooling As Double
        Get
            Return PeakSimultaneousCoolingUpstreamData.FlowRate
        End Get
    End Property
    Public ReadOnly Property rptZoneTemperatureDuringCooling As Double
        Get
            Return PeakSimultaneousCoolingUpstreamData.ZoneTemperature
        End Get
    End Property
    Public ReadOnly Property rptSupplyTemperatureDuringCooling As Double
        Get
            Return PeakSimultaneousCoolingUpstreamData.SupplyTemperature
        End Get
    End Property
    ''' <summary>
    ''' Returns 0 when no heating peak was set, or when the zone had no heating/cooling input duct
    ''' at extraction time.
    ''' </summary>
    Public ReadOnly Property rptPeakFlowRateDuringHeating As Double
        Get
            Return PeakHeatingUpstreamData.FlowRate
        End Get
    End Property
    Public ReadOnly Property rptZoneTemperatureDuringHeating As Double
        Get
            Return PeakHeatingUpstreamData.ZoneTemperature
        End Get
    End Property
    Public ReadOnly Property rptSupplyTemperatureDuringHeating As Double
        Get
            Return PeakHeatingUpstreamData.SupplyTemperature
        End Get
    End Property
    Public Property Storey As String

End Class

Public Structure UpstreamInfo
    Public Property FlowRate As Double
    Public Property SupplyTemperature As Double
    Public Property ZoneTemperature As Double
End Structure
