''' <summary>
''' Store Story information from T3D.
''' </summary>
Public Structure Tas3DStoryInfo
    Property Name As String
    ''' <summary>
    ''' A zone's FloorLevel is compared with this value to assign its storey.
    ''' </summary>
    Property Level As Double
End Structure
