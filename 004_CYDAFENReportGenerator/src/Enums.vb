''' <summary>
''' Declares the shared enumerations used across the report generator, plus one small result
''' structure for peak-load merging. Most are option or category lists. The resObject enums give
''' column numbers into component results, and TPDsysID names plant circuit kinds. Every enum gives
''' each member an explicit integer, so a stored or passed number keeps its meaning if members are
''' reordered, and a number is only changed by editing that member's value.
''' </summary>
Public Enum ConnectedZoneOption As Integer
    OccupancySensible = 0
    OccupancyLatent = 1
    EquipmentSensible = 2
    EquipmentLatent = 3
    OccupancySensibleSchedule = 4
    OccupancyLatentSchedule = 5
    EquipmentSensibleSchedule = 6
    EquipmentLatentSchedule = 7
    VentilationSchedule = 8
    InfiltrationSchedule = 9
    PollutantSchedule = 10
    UpperLimitSchedule = 11
    LowerLimitSchedule = 12
    HumidityUpperLimitSchedule = 13
    HumidityLowerLimitSchedule = 14
End Enum

Public Enum DisplayUnit As Integer
    Imerpial = 0
    Metric = 1
End Enum

Public Enum HeatingOrCooling As Integer
    Heating = 0
    Cooling = 1
End Enum

Public Enum LitType As Integer
    No_Lit = 0
    Side_Lit = 1
    Roof_Lit = 2
End Enum

''' <summary>
''' Pairs a merged PeakLoad with a flag for whether a merge was needed; being a Structure, the pair
''' is copied on assignment, so changing a copy's fields leaves the original alone.
''' </summary>
Public Structure MergePeakLoadResult
    Public result As PeakLoad
    Public MergeRequired As Boolean
End Structure

Public Enum ModelItemType As Integer
    T3D = 0
    Calculation = 1
    Group = 2
    Zone = 3
End Enum

Public Enum NPOCompParam As Integer
    ThermalHeating = 0
    ThermalCooling = 1
    ThermalAuxiliary = 2
    ThermalLighting = 3
    ThermalEquipment = 4
    ElectricalHeating = 5
    ElectricalCooling = 6
    ElectricalAuxiliary = 7
    ElectricalLighting = 8
    ElectricalEquipment = 9
End Enum

Public Enum PDFReportLayoutType As Integer
    Portrait = 0
    Landscape = 1
    LandscapeNarrow = 2
End Enum

''' <summary>
''' Sensible and Latent are separate members, with Total as a third choice alongside them.
''' </summary>
Public Enum PeakLoadType As Integer
    Sensible = 0
    Latent = 1
    Total = 2
End Enum

Public Enum RegsCountry As Integer
    England = 0
    Scotland = 1
    Wales = 2
End Enum

''' <summary>
''' None is 0, so a default-initialised ScheduleLoaderError reads as no error until a cause is
''' assigned.
''' </summary>
Public Enum ScheduleLoaderError As Integer
    None = 0
    NoTSDData = 1
    TBDNotFound = 2
    CantOpenTBD = 3
End Enum

''' <summary>
''' Decides whether a value exactly equal to the threshold counts, for example 25 against a limit of
''' 25 passes only with GreaterThanEqualTo.
''' </summary>
Public Enum TPDComparisonType As Integer
    GreaterThan = 0
    GreaterThanEqualTo = 1
End Enum

Public Enum TPDFrequencyGroupingOption As Integer
    NoGrouping = 0
    PerComponent = 1
    Average = 2
    Minimum = 3
    Maximum = 4
End Enum

''' <summary>
''' CumulativeFrequencyHours is a separate report type from plain FrequencyHours.
''' </summary>
Public Enum TPDFrequencyReportType As Integer
    FrequencyHours = 0
    CumulativeFrequencyHours = 1
End Enum

Public Enum TPDFrequencyScheduleOption As Integer
    TBD = 0
    ConnectedZone = 1
End Enum

''' <summary>
''' Unknown is 0, so a default-initialised weather value is Unknown rather than a city.
''' </summary>
Public Enum WeatherFileEnum As Integer
    Unknown = 0
    Belfast = 1
    Birmingham = 2
    Cardiff = 3
    Edinburgh = 4
    Glasgow = 5
    Leeds = 6
    London = 7
    Manchester = 8
    Newcastle = 9
    Norwich = 10
    Nottingham = 11
    Plymouth = 12
    Southampton = 13
    Swindon = 14
End Enum

Public Enum openMode As Integer
    tReadWrite = 0
    tReadOnly = 1
End Enum

Public Enum sideFacingZone As Integer
    inner = 0
    outer = 1
End Enum

''' <summary>
''' Data source numbers for AddDataSourceItem: the sizing rows go to the report's first source.
''' </summary>
Public Enum DataItemTypes As Integer
    ditSizingItem = 1
End Enum

''' <summary>
''' Results columns of the systems components read by SystemsComponentMethods.getResults; columns 1
''' to 8 of an air-side component hold the air state, its own results follow from 9.
''' </summary>
Public Enum resObjectIHeatingCoil As Integer
    LossGainIdx = 9
End Enum

Public Enum resObjectICoolingCoil As Integer
    LossGainIdx = 9
    LakeHeatGainIdx = 10
End Enum

Public Enum resObjectIDXCoil As Integer
    LossGain1Idx = 9
    LossGain2Idx = 10
    LakeHeatGainIdx = 11
End Enum

Public Enum resObjectIFan As Integer
    FanLoadIdx = 9
End Enum

Public Enum resObjectISteamHumidifier As Integer
    HumidifierMoistureIdx = 9
    ElectricTrackingIdx = 10
End Enum

Public Enum resObjectISprayhumidifier As Integer
    sprayHumidifierFreshwaterUse = 9
    sprayHumidifierLakeHeatGain = 10
    sprayHumidifierElecLoad = 11
End Enum

Public Enum resObjectILoad As Integer
    LoadLoadIdx = 9
End Enum

Public Enum resObjectIRadiator As Integer
    ''' <summary>
    ''' Unlike the air-side entries, the radiator's loss/gain is read from column 1.
    ''' </summary>
    LossGainIdx = 1
End Enum

Public Enum resObjectSystemZone As Integer
    ''' <summary>
    ''' System zone results start at column 10 rather than 9.
    ''' </summary>
    OccupantLossGainIdx = 10
    LightsLossGainIdx = 11
End Enum

''' <summary>
''' Kinds of plant circuit of a plant data row, for its picture and label.
''' </summary>
Public Enum TPDsysID As Integer
    HcOneboiler = 0
    HcOneChiller = 1
    DHWBoilerNoTank = 2
    HDCircuitBoilerTank = 3
    HDCircuitBoilerTankShwTank = 4
    HDCircuitBoilerTankSHW = 5
    HDCircuitCHP = 6
    TriGeneration = 7
End Enum
