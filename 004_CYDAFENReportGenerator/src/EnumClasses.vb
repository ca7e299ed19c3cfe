''' <summary>
''' Declares named choices for space categories, ventilation system types, an average, minimum or
''' maximum selection, and building element kinds.
''' </summary>
Public Enum BB101SpaceType
    TeachingSpaces
    Offices
    SportsHall
    SportsHallUsedForExams
    AtriaAndCorridors
    Other
End Enum

Public Enum BB101SystemType
    NaturalVent
    MechVent
    Hybrid
End Enum

Enum AverageMinMaxOption
    Average
    Min
    Max
End Enum

Public Enum BETypes
    ''' <summary>
    ''' Values are set explicitly from 0 to 21, so a stored integer keeps mapping to the same member
    ''' even if members are reordered.
    ''' </summary>
    NOBETYPE = 0
    INTERNALWALL = 1
    EXTERNALWALL = 2
    ROOFELEMENT = 3
    INTERNALFLOOR = 4
    SHADEELEMENT = 5
    UNDERGROUNDWALL = 6
    UNDERGROUNDSLAB = 7
    CEILING = 8
    UNDERGROUNDCEILING = 9
    RAISEDFLOOR = 10
    SLABONGRADE = 11
    GLAZING = 12
    ROOFLIGHT = 13
    DOORELEMENT = 14
    FRAMEELEMENT = 15
    CURTAINWALL = 16
    NULLELEMENT = 17
    SOLARPANEL = 18
    EXPOSEDFLOOR = 19
    VEHICLEDOOR = 20
    tAirflowPath = 21
End Enum
