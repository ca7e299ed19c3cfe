' Holds one zone's CO2 assessment results and turns its ventilation system type into localized
' display text.
Imports TSD

Public Class objBB101_2016
    Private SystemTypeField As BB101SystemType
    Property ZoneName As String
    Property PeakDailyAverageC02 As Single
    Property PeakOverallCO2 As Single
    Property HoursOverOutsideCO2Limit As Single
    Property AbsCO2Limit As Single
    Property AbsCO2LimitExceeded As Boolean = False
    Property AverageDailyCO2Limit As Single
    Property PassOrFail As String
    Property NoOfOccupiedHours As Integer = 0
    Property MajorityHoursOverExtLevel As Boolean = False
    Property AverageCO2LevelExceeded As Boolean = False
    Property zoneOrderInteger As Integer
    Public WriteOnly Property SetSystemType() As BB101SystemType
        Set(ByVal value As BB101SystemType)
            SystemTypeField = value
        End Set
    End Property
    ''' <summary>
    ''' The type can only be set through the write-only SetSystemType; natural, mechanical and
    ''' hybrid map to resource strings, and any other value returns Nothing.
    ''' </summary>
    Public ReadOnly Property SystemTypeString() As String
        Get
            Select Case SystemTypeField
                Case BB101SystemType.NaturalVent
                    Return reportGlobals.RM.GetString("BB101_2016_NatVent")
                Case BB101SystemType.MechVent
                    Return reportGlobals.RM.GetString("BB101_2016_MechVent")
                Case BB101SystemType.Hybrid
                    Return reportGlobals.RM.GetString("BB101_2016_Hybrid")
            End Select
            Return Nothing
        End Get
    End Property
    Property Day As Integer

End Class
