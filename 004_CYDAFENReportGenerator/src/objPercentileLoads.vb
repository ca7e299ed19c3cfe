''' <summary>
''' Holds the result row for one named item and one TSD.tsdZoneArray load type: the count of
''' analysed hours, an ordering number, and ten percentile values from 100 down to 10.
''' LoadTypeToString turns the load type into a display label by looking up a resource string
''' through reportGlobals.RM.GetString.
''' </summary>
Public Class objPercentileLoads

    Public Property Name As String

    Public Property LoadType As TSD.tsdZoneArray

    Public Property AnalysedHours As Integer

    Public Property ZoneNameOrder As Integer

    ''' <summary>
    ''' Each percentile defaults to 0.0, so a value that was never set reads the same as a real
    ''' zero.
    ''' </summary>
    Public Property The100Percentile As Double = 0.0
    Public Property The90Percentile As Double = 0.0
    Public Property The80Percentile As Double = 0.0
    Public Property The70Percentile As Double = 0.0
    Public Property The60Percentile As Double = 0.0
    Public Property The50Percentile As Double = 0.0
    Public Property The40Percentile As Double = 0.0
    Public Property The30Percentile As Double = 0.0
    Public Property The20Percentile As Double = 0.0
    Public Property The10Percentile As Double = 0.0

    Public ReadOnly Property LoadTypeToString As String
        Get

            Select Case LoadType
                Case TSD.tsdZoneArray.heatingLoad
                    Return reportGlobals.RM.GetString("PercentL_HeatingLoad")
                Case TSD.tsdZoneArray.coolingLoad
                    Return reportGlobals.RM.GetString("PercentL_CoolingLoad")
                Case TSD.tsdZoneArray.solarGain
                    Return reportGlobals.RM.GetString("PercentL_SolarGain")
                Case TSD.tsdZoneArray.lightingGain
                    Return reportGlobals.RM.GetString("PercentL_LightingGain")
                Case TSD.tsdZoneArray.pollutant
                    Return reportGlobals.RM.GetString("PercentL_Pollutant")
                ' Load types other than the five listed return an empty label instead of raising
                ' an error.
                Case Else
                    Return ""
            End Select

        End Get
    End Property
End Class
