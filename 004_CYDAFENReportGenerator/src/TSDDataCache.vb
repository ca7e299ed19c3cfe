' Reads hourly annual zone gain results from a TSD simulation file and answers whether a system
' zone has a gain above 0.0001 in a given 1-based hour. HasGainForHour takes a lock shared by all
' instances. On the first request for a zone it calls ReadZoneData, which opens the document once,
' builds a zone name to index map once, and stores an 8760-hour array for that zone. The cache is
' keyed by zone alone, so later requests for the same zone reuse the array for whichever gain was
' asked for first.
Imports CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components

Friend Class TSDDataCache

    Private tSDPath As String
    Private dataLookup As New Concurrent.ConcurrentDictionary(Of AirSide.SystemZone, Double())
    Dim tsddoc As TSD.TSDDocument
    Dim zoneLookup As New Dictionary(Of String, Integer)
    Private Shared lockObj As New Object
    Public Sub New(tSDPath As String)
        Me.tSDPath = tSDPath
    End Sub

    Public Function HasGainForHour(zone As AirSide.SystemZone, HourInYear As Integer, Gain As ConnectedZoneOption)
        SyncLock lockObj
            If Not dataLookup.ContainsKey(zone) Then
                ReadZoneData(zone, Gain)
            End If
            ' HourInYear is 1-based, so hour 1 reads element 0; a value of 0.00005 counts as no
            ' gain.
            Return dataLookup(zone)(HourInYear - 1) > 0.0001
        End SyncLock

    End Function

    Private Sub ReadZoneData(zone As AirSide.SystemZone, gain As ConnectedZoneOption)
        If tsddoc Is Nothing Then
            Dim doc = New TSD.TSDDocument
            If Not doc.openReadOnly(tSDPath) Then
                CYDAFEN.Controls.FileAccess.ClearCOMObject(doc)
                Throw New Exception("Couldnt open TSD file")
            End If
            tsddoc = doc
        End If
        Dim base1 = 1
        Dim buildData = tsddoc.SimulationData.GetBuildingData

        ' Map of zone name to 1-based TSD index, built once per cache. GetZoneData returns
        ' Nothing past the last zone. A duplicate zone name keeps the first zone's index.
        If zoneLookup.Count = 0 Then
            Dim built As New Dictionary(Of String, Integer)
            Do
                Dim zoneData = buildData.GetZoneData(base1)
                If zoneData Is Nothing Then
                    Exit Do
                End If
                If Not built.ContainsKey(zoneData.name) Then built.Add(zoneData.name, base1)
                base1 += 1
            Loop
            zoneLookup = built
        End If
        Dim tsdZoneType = getZoneArrInt(gain)
        ' The TSD zone is found by the name of the system zone's load at index 1; a name missing
        ' from zoneLookup throws KeyNotFoundException.
        Dim zoneName = CType(zone, AirSide.SystemComponent).GetZoneLoad(1).Name
        Dim dat As Array = tsddoc.SimulationData.GetBuildingData.GetZoneData(zoneLookup(zoneName)).GetAnnualZoneResult(tsdZoneType)
        ' The array is added to the dictionary before it is filled, and the loop writes through
        ' that dictionary entry. TSD results are 1-based, so result i goes to element i - 1.
        Dim dt(8760) As Double
        Do Until dataLookup.TryAdd(zone, dt)
            Threading.Thread.Sleep(50)
        Loop

        For i = 1 To 8760 'base 1!
            dataLookup(zone)(i - 1) = dat.GetValue(i)
        Next
    End Sub

    ''' <summary>
    ''' Only the four occupancy and equipment sensible and latent gain options map to a TSD result
    ''' array; any other option throws NotImplementedException.
    ''' </summary>
    Private Function getZoneArrInt(gain As ConnectedZoneOption) As TSD.tsdZoneArray
        Select Case gain
            Case ConnectedZoneOption.OccupancySensible
                Return TSD.tsdZoneArray.tsdZoneArrayOccupSensGain
            Case ConnectedZoneOption.OccupancyLatent
                Return TSD.tsdZoneArray.tsdZoneArrayOccupLatGain
            Case ConnectedZoneOption.EquipmentSensible
                Return TSD.tsdZoneArray.tsdZoneArrayEquipSensGain
            Case ConnectedZoneOption.EquipmentLatent
                Return TSD.tsdZoneArray.tsdZoneArrayEquipLatGain
            Case Else
                Throw New NotImplementedException
        End Select
    End Function

    ''' <summary>
    ''' Returns 1 for OccupancySensible, 0 for the other three listed gain options, and throws for
    ''' any other option.
    ''' </summary>
    Private Function getProfile(opt As ConnectedZoneOption) As Integer
        Dim profint As Integer
        Select Case opt
            Case ConnectedZoneOption.OccupancySensible
                profint = 1
            Case ConnectedZoneOption.OccupancyLatent, ConnectedZoneOption.EquipmentSensible, ConnectedZoneOption.EquipmentLatent
            Case Else
                Throw New NotImplementedException
        End Select
        Return profint
    End Function
End Class
