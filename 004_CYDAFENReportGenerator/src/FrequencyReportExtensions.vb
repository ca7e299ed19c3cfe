''' <summary>
''' Turns ConnectedZoneOption values into display text drawn from the project's resource strings, as
''' an extension method so callers can write option.ToTranslatedString(); the module holds no state
''' and needs no particular call order.
''' </summary>
Module FrequencyReportExtensions

    ''' <summary>
    ''' Maps each option to its localized resource string. Any option without a case here throws, so
    ''' each new enum member needs its own case.
    ''' </summary>
    <Runtime.CompilerServices.Extension()>
    Public Function ToTranslatedString(o As ConnectedZoneOption) As String
        ' Each case compares for equality against one member, so the order of cases doesn't change
        ' the result; for example, OccupancyLatent fails the first two cases and returns the third
        ' resource string.
        Select Case o
            ' Generated My.Resources properties look the text up when they are read, so the
            ' returned string follows the UI culture in effect at that moment.
            Case ConnectedZoneOption.EquipmentLatent : Return My.Resources.tpdFreq_EquipmentLatent
            Case ConnectedZoneOption.OccupancySensible : Return My.Resources.tpdFreq_OccupancySensible
            Case ConnectedZoneOption.OccupancyLatent : Return My.Resources.tpdFreq_OccupancyLatent
            Case ConnectedZoneOption.EquipmentSensible : Return My.Resources.tpdFreq_EquipmentSensible
            Case ConnectedZoneOption.OccupancySensibleSchedule : Return My.Resources.tpdFreq_OccupancySensibleSchedule
            Case ConnectedZoneOption.OccupancyLatentSchedule : Return My.Resources.tpdFreq_OccupancyLatentSchedule
            Case ConnectedZoneOption.EquipmentSensibleSchedule : Return My.Resources.tpdFreq_EquipmentSensibleSchedule
            Case ConnectedZoneOption.EquipmentLatentSchedule : Return My.Resources.tpdFreq_EquipmentLatentSchedule
            Case ConnectedZoneOption.VentilationSchedule : Return My.Resources.tpdFreq_VentilationSchedule
            Case ConnectedZoneOption.InfiltrationSchedule : Return My.Resources.tpdFreq_InfiltrationSchedule
            Case ConnectedZoneOption.PollutantSchedule : Return My.Resources.tpdFreq_PollutantSchedule
            Case ConnectedZoneOption.UpperLimitSchedule : Return My.Resources.tpdFreq_UpperLimitSchedule
            Case ConnectedZoneOption.LowerLimitSchedule : Return My.Resources.tpdFreq_LowerLimitSchedule
            Case ConnectedZoneOption.HumidityUpperLimitSchedule : Return My.Resources.tpdFreq_HumidityUpperLimitSchedule
            Case ConnectedZoneOption.HumidityLowerLimitSchedule : Return My.Resources.tpdFreq_HumidityLowerLimitSchedule
            ' This also catches an integer cast to the enum that names no member.
            Case Else : Throw New NotImplementedException()
        End Select
    End Function

End Module
