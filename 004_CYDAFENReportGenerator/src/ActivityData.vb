''' <summary>
''' Carries plain data records with no behaviour beyond construction. SolarLimitData keeps three
''' aggregate benchmark values, each beside a normalised value that is either passed in or derived
''' by fixed divisors in the three-argument constructor. ActivityData and ActivityData2021 copy
''' constructor arguments straight into public fields and convert integer codes to enum types on
''' assignment. The 2021 record also carries a reference building type, a name, a hot water
''' fraction, a lux range and an upper-cased checksum. All fields stay public and writable after
''' construction.
''' </summary>
Public Class SolarLimitData
    Public Bnchmrk1Agg As Double
    Public Bnchmrk1SolarPerFacadeWidth As Double
    Public Bnchmrk2Agg As Double
    Public Bnchmrk2SolarPerArea As Double
    Public Bnchmrk3Agg As Double
    Public Bnchmrk3SolarPerArea As Double

    Public Sub New(B1Agg As Double, B1SolarPerFacade As Double,
                   B2Agg As Double, B2SolarPerArea As Double,
                   B3Agg As Double, B3SolarPerArea As Double)
        Bnchmrk1Agg = B1Agg
        Bnchmrk1SolarPerFacadeWidth = B1SolarPerFacade

        Bnchmrk2Agg = B2Agg
        Bnchmrk2SolarPerArea = B2SolarPerArea

        Bnchmrk3Agg = B3Agg
        Bnchmrk3SolarPerArea = B3SolarPerArea
    End Sub

    ''' <summary>
    ''' Derives each normalised value from its aggregate instead of taking it as an argument. For
    ''' example, B1Agg 18000 gives 18000 / 9000 = 2, and B2Agg 800000 gives 800000 / 400000 = 2.
    ''' Zero aggregates give zero, and because the divisors are constants no division by zero can
    ''' occur.
    ''' </summary>
    Public Sub New(B1Agg As Double,
                   B2Agg As Double,
                   B3Agg As Double)
        Bnchmrk1Agg = B1Agg
        Bnchmrk1SolarPerFacadeWidth = B1Agg / 9000 '9kills

        Bnchmrk2Agg = B2Agg
        Bnchmrk2SolarPerArea = B2Agg / 400000 '400kills

        Bnchmrk3Agg = B3Agg
        ' Benchmark 3 shares the benchmark 2 divisor, so equal aggregates give equal per-area
        ' values.
        Bnchmrk3SolarPerArea = B3Agg / 400000
    End Sub

End Class

Public Class ActivityData
    Public isOfficeStorageSpace As Boolean
    Public isCorridororCirculation As Boolean
    Public PeopleDensity As Single
    Public DisplayLighting As Single
    Public isNotinNCM As Boolean
    Public isHEPADef As Boolean
    Public TopLitSideLit As LitType
    Public bDimming As Boolean
    Public intSolarGainCheck As Integer

    Public Sub New(bOff As Boolean, bCorr As Boolean, sPeo As Single, sDis As Single, bNCM As Boolean, bHEP As Boolean, iTop As Integer, bDim As Boolean, iSolarCheck As Integer)
        isOfficeStorageSpace = bOff
        isCorridororCirculation = bCorr
        PeopleDensity = sPeo
        DisplayLighting = sDis
        isNotinNCM = bNCM
        isHEPADef = bHEP
        ' iTop is an Integer assigned to an enum field, so it is converted implicitly and any
        ' integer is kept, even one that matches no named LitType member.
        TopLitSideLit = iTop
        bDimming = bDim
        intSolarGainCheck = iSolarCheck

    End Sub

End Class


Public Class ActivityData2021
    Public isOfficeStorageSpace As Boolean
    Public isCorridororCirculation As Boolean
    Public refBuildingType As RefBuildType
    Public PeopleDensity As Double
    Public DisplayLighting As Double
    Public isNotinNCM As Boolean
    Public isHEPADef As Boolean
    Public TopLitSideLit As LitType
    Public bDimming As Boolean
    Public intSolarGainCheck As Integer
    ''' <summary>
    ''' This inline default and the one on Name are always overwritten, because the single declared
    ''' constructor sets every field.
    ''' </summary>
    Public isMetalClad As Boolean = False
    Public Name As String = "" '2021
    Public HWShowerFraction As Double
    Public LightingLuxMin As Double
    Public LightingLuxMax As Double
    Public DataChecksum As String

    Public Sub New(bOff As Boolean,
                   bCorr As Boolean,
                   refType As Integer,
                   sPeo As Double,
                   sDis As Double,
                   bNCM As Boolean,
                   bHEP As Boolean,
                   iTop As Integer,
                   bDim As Boolean,
                   iSolarCheck As Integer,
                   bMetal As Boolean,
                   strName As String,
                   HWSF As Double,
                   LLMin As Double,
                   LLMax As Double,
                   checksum As String)
        isOfficeStorageSpace = bOff
        isCorridororCirculation = bCorr
        ' The integer is converted to RefBuildType: 1 to 4 map to the named members, and any other
        ' value is stored as an unnamed enum value.
        refBuildingType = refType
        PeopleDensity = sPeo
        DisplayLighting = sDis
        isNotinNCM = bNCM
        isHEPADef = bHEP
        TopLitSideLit = iTop
        bDimming = bDim
        intSolarGainCheck = iSolarCheck
        isMetalClad = bMetal
        Name = strName
        HWShowerFraction = HWSF
        LightingLuxMin = LLMin
        LightingLuxMax = LLMax
        ' A Nothing checksum makes ToUpper throw, so the constructor needs a non-null string.
        ' Upper-casing means checksums that differ only in letter case end up equal.
        DataChecksum = checksum.ToUpper() 'NOT Included as property - but when data load performed will use Asbbreviated checksum as Key

    End Sub

    ''' <summary>
    ''' Numbering starts at 1, so the default value 0 matches no member.
    ''' </summary>
    Enum RefBuildType
        Residential = 1
        PlacesOfAssembly = 2
        Industrial = 3
        Other = 4
    End Enum

End Class
