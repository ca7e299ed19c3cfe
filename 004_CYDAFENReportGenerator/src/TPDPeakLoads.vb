' Collects peak heating and cooling loads from a TPD document's air-side plant and turns them into
' report rows and system diagrams. Every walk goes energy centre, then plant rooms, then systems,
' then components, and recurses into component groups so nested parts are included. Each system
' zone gathers loads from its zone components; within each category (heating, sensible cooling,
' latent cooling) they are summed when more than one component contributes. TBD and T3D data then
' add area, volume, floor level and storey to the converted rows. AddTBDInfo has to run before
' AddT3DInfo, because storey matching reads the FloorLevel that AddTBDInfo sets.
Imports System.Drawing
Imports TBD
Imports TAS3D
Imports CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc
Imports CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide

Public Module TPDPeakLoads

    ''' <summary>
    ''' Merges the loads of one category. With two or more loads, the values are summed into a
    ''' ShallowCopy of the first load and MergeRequired is set. A single load is returned as it is,
    ''' and an empty sequence gives Nothing. Example: loads of 3.0 and 4.5 become one result with
    ''' Value 7.5, whose other fields come from the 3.0 load.
    ''' </summary>
    Private Function CollapsePeakLoad(ByVal enumerable As IEnumerable(Of PeakLoad)) As MergePeakLoadResult
        If enumerable.Count > 1 Then
            'overlapping plant

            'In a vertical duct, the Z coincidences can cause loads to double up in a given TMY hour, while in a horizontal duct, the X and Y coincidence should cause loads to be merged for the given TMY hour.

            'only want loads for the CURRENT results timestep!!!
            'Code is assuming only 1 load per Heating Or Cooling/ Sen / Lat combination

            Dim cumulativeLoad As Double = Nothing
            ' Assigning Nothing to a Double gives 0, so the sum starts from zero.
            For Each zoneLoad As PeakLoad In enumerable
                cumulativeLoad += zoneLoad.Value
            Next
            Dim mergeResult As PeakLoad = enumerable.First.ShallowCopy
            mergeResult.Value = cumulativeLoad
            Return New MergePeakLoadResult With {.MergeRequired = True, .result = mergeResult}
        ElseIf enumerable.Count = 1 Then
            Return New MergePeakLoadResult With {.result = enumerable.First, .MergeRequired = False}
        Else
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' For each zone, the row is named after the zone's first zone load. The zone's load list is
    ''' then split into heating, sensible cooling and latent cooling, and each part is collapsed to
    ''' a single value.
    ''' </summary>
    Public Function ConvertPeakLoadToReportObjects(ByRef peakloads As Dictionary(Of SystemZone, List(Of PeakLoad))) As List(Of objZoneLoadResult)
        Dim converted As New List(Of objZoneLoadResult)
        For Each kvp As KeyValuePair(Of SystemZone, List(Of PeakLoad)) In peakloads
            Dim zone As SystemZone = kvp.Key
            Dim sysZoneResult As New objZoneLoadResult
            sysZoneResult.ZoneName = zone.GetZoneLoad(1).Name

            Dim heating As MergePeakLoadResult = CollapsePeakLoad(kvp.Value.Where(Function(x) x.HeatingOrCooling = HeatingOrCooling.Heating))
            Dim coolingS As MergePeakLoadResult = CollapsePeakLoad(kvp.Value.Where(Function(x) x.HeatingOrCooling = HeatingOrCooling.Cooling AndAlso x.Type = PeakLoadType.Sensible))
            Dim coolingL As MergePeakLoadResult = CollapsePeakLoad(kvp.Value.Where(Function(x) x.HeatingOrCooling = HeatingOrCooling.Cooling AndAlso x.Type = PeakLoadType.Latent))

            sysZoneResult.PeakHeating = heating.result
            sysZoneResult.PeakCoolingSensible = coolingS.result
            sysZoneResult.PeakCoolingLatent = coolingL.result

            ' This is true when any of the three categories needed summing, meaning more than one
            ' zone component contributed a load of that kind.
            sysZoneResult.ContainsMultipleZoneComponents = heating.MergeRequired Or coolingS.MergeRequired Or coolingL.MergeRequired

            sysZoneResult.ExtractOtherSystemsData(zone)
            converted.Add(sysZoneResult)
        Next
        Return converted
    End Function


    ''' <summary>
    ''' Flattens the components of every system, including those nested in groups, and wraps each
    ''' one with its peak loads. The component overload of GetPeakLoads returns a list even when it
    ''' finds nothing, so every component gets an entry, even if it has no loads.
    ''' </summary>
    Public Function GetAirsideSystemInformation(doc As TPD.TPDDoc) As List(Of objAirsideSystemComponentPeakLoad)
        'Get all Air Side Systems
        Dim systems As List(Of AirSideSystem) = GetAirSideSystems(New EnergyCentre(doc.EnergyCentre))

        'Get all System Components within systems 
        Dim components As New List(Of SystemComponent)
        For Each system As AirSideSystem In systems
            Dim componentList As List(Of SystemComponent) = GetAllAirsideSystemComponents(system)
            components.AddRange(componentList)
        Next

        'get peak loads
        Dim result As New List(Of objAirsideSystemComponentPeakLoad)
        For Each comp As SystemComponent In components
            Dim loads As List(Of PeakLoad) = GetPeakLoads(comp)
            If loads IsNot Nothing Then
                Dim cmpLoad As New objAirsideSystemComponentPeakLoad(comp, Nothing)
                For Each ld As PeakLoad In loads
                    cmpLoad.AddLoad(ld)
                Next
                result.Add(cmpLoad)
            End If
        Next
        Return result
    End Function
    Private Function GetAirSideSystems(ByVal EC As EnergyCentre) As List(Of AirSideSystem)
        Dim systems As New List(Of AirSideSystem)
        ' Plant rooms and systems are indexed from 1 up to and including their count.
        For Pr As Integer = 1 To EC.GetPlantRoomCount
            Dim plantRoom As PlantRoom = EC.GetPlantRoom(Pr)
            For s As Integer = 1 To plantRoom.GetSystemCount
                Dim system As AirSideSystem = plantRoom.GetSystem(s)
                systems.Add(system)
            Next
        Next
        Return systems
    End Function
    ''' <summary>
    ''' Builds the same depth-first component list as GetAllComponents(AirSideSystem), with each
    ''' group placed before its children.
    ''' </summary>
    Private Function GetAllAirsideSystemComponents(system As AirSideSystem) As List(Of SystemComponent)
        Dim comps As New List(Of SystemComponent)
        For c As Integer = 1 To system.GetComponentCount
            GetAllComponents(system.GetComponent(c), comps)
        Next
        Return comps
    End Function

    ''' <summary>
    ''' Writes each system's bitmap to its own new temporary file and maps the system to that path.
    ''' The files stay in the temp folder after the call returns.
    ''' </summary>
    Public Function GetAirsideSystemDiagrams(ByVal doc As TPD.TPDDoc) As Dictionary(Of AirSideSystem, String)
        Dim systems As List(Of AirSideSystem) = GetAirSideSystems(New EnergyCentre(doc.EnergyCentre))
        Dim Diagrams As New Dictionary(Of AirSideSystem, String)

        For Each system As AirSideSystem In systems
            Dim path As String = getTempImagePath()
            system.GetBitmap(path)
            Diagrams.Add(system, path)
        Next

        Return Diagrams
    End Function

    Private Function getTempImagePath() As String
        Dim tpath As String = System.IO.Path.GetTempPath
        ' The random file name with a .png extension is placed in the user's temp folder, so
        ' repeated calls write separate files.
        Dim tFileName As String = System.IO.Path.ChangeExtension(System.IO.Path.GetRandomFileName, ".png")
        Return System.IO.Path.Combine(tpath, tFileName)
    End Function

    ''' <summary>
    ''' Retrieves the peak load for each system zone.
    ''' </summary>
    Public Function GetPeakZoneLoads(systemZones As IEnumerable(Of SystemZone)) As Dictionary(Of SystemZone, List(Of PeakLoad))
        ' A zone gets a key only when at least one load is added for it. Zones whose components
        ' report no peak loads do not appear in the result.
        Dim peakloads As New Dictionary(Of SystemZone, List(Of PeakLoad))
        For Each sz As SystemZone In systemZones
            For Each pld As PeakLoad In GetPeakLoads(sz)
                addResultToDictionary(peakloads, sz, pld)
            Next
        Next
        Return peakloads
    End Function

    ''' <summary>
    ''' Appends to the zone's existing list, or creates the list on the zone's first load.
    ''' </summary>
    Private Sub addResultToDictionary(Of t)(ByRef dict As Dictionary(Of SystemZone, List(Of t)), systemzone As SystemZone, ByVal load As t)
        If dict.ContainsKey(systemzone) Then
            dict(systemzone).Add(load)
        Else
            dict.Add(systemzone, New List(Of t) From {load})
        End If
    End Sub

    ''' <summary>
    ''' Passes each zone component to the component overload, so a zone's list can hold up to three
    ''' loads per zone component.
    ''' </summary>
    Private Function GetPeakLoads(sz As SystemZone) As List(Of PeakLoad)
        Dim loads As New List(Of PeakLoad)
        For zcI As Integer = 1 To sz.GetZoneComponentCount
            Dim zc As ZoneComponent = sz.GetZoneComponent(zcI)
            loads.AddRange(GetPeakLoads(zc))
        Next
        Return loads
    End Function

    ''' <summary>
    ''' For each of the three result types the component lists as available, reads the data with the
    ''' max combiner and wraps it in a PeakLoad. An array that comes back as Nothing is skipped. No
    ''' latent heating load is ever produced, so heating entries are always sensible.
    ''' </summary>
    Private Function GetPeakLoads(ByVal component As SystemComponent) As List(Of PeakLoad)

        Dim resultLoad As New List(Of PeakLoad)

        'peak cooling sensible
        If component.AvailableResults.Contains(Data.Enums.SystemsResultType.SensibleCoolingLoad) Then
            Dim coolingSensible As Double() = component.GetResultsData(Data.Enums.SystemsResultType.SensibleCoolingLoad, CType(0, TPD.tpdResultsPeriod), TPD.tpdCombinerType.tpdCombinerTypeMax)
            If coolingSensible IsNot Nothing Then
                resultLoad.Add(New PeakLoad(HeatingOrCooling.Cooling, PeakLoadType.Sensible, coolingSensible))
            Else
                'if null, probably because the load is in the apache zone
            End If
        End If

        If component.AvailableResults.Contains(Data.Enums.SystemsResultType.LatentCoolingLoad) Then
            Dim coolingLatent As Double() = component.GetResultsData(Data.Enums.SystemsResultType.LatentCoolingLoad, CType(0, TPD.tpdResultsPeriod), TPD.tpdCombinerType.tpdCombinerTypeMax)
            If coolingLatent IsNot Nothing Then
                resultLoad.Add(New PeakLoad(HeatingOrCooling.Cooling, PeakLoadType.Latent, coolingLatent))
            Else
                'if null, probably because the load is in the apache zone
            End If
        End If

        If component.AvailableResults.Contains(Data.Enums.SystemsResultType.SensibleHeatingLoad) Then
            Dim heatingResults As Double() = component.GetResultsData(Data.Enums.SystemsResultType.SensibleHeatingLoad, CType(0, TPD.tpdResultsPeriod), TPD.tpdCombinerType.tpdCombinerTypeMax)
            If heatingResults IsNot Nothing Then
                resultLoad.Add(New PeakLoad(HeatingOrCooling.Heating, PeakLoadType.Sensible, heatingResults))
            Else
                'if null, probably because the load is in the apache zone
            End If
        End If

        Return resultLoad
    End Function

    Public Function GetPlantRooms(ByVal EC As EnergyCentre) As List(Of PlantRoom)
        Dim plantRooms As New List(Of PlantRoom)
        For Pr As Integer = 1 To EC.GetPlantRoomCount
            Dim plantRoom As PlantRoom = EC.GetPlantRoom(Pr)
            plantRooms.Add(plantRoom)
        Next
        Return plantRooms
    End Function


    Public Function GetSystemZones(ByVal doc As TPD.TPDDoc) As List(Of SystemZone)
        Return GetSystemZones(New EnergyCentre(doc.EnergyCentre))
    End Function

    ''' <summary>
    ''' Keeps only the SystemZone instances from the flattened component tree, so zones nested
    ''' inside component groups are found as well.
    ''' </summary>
    Public Function GetSystemZones(ByVal EC As EnergyCentre) As List(Of SystemZone)

        Dim zone As New List(Of SystemZone)
        For Each Pr As PlantRoom In GetPlantRooms(EC)
            For s As Integer = 1 To Pr.GetSystemCount
                Dim sComponents As IEnumerable(Of SystemComponent) = GetAllComponents(Pr.GetSystem(s))
                For Each comp As SystemComponent In sComponents
                    If TypeOf comp Is SystemZone Then
                        zone.Add(DirectCast(comp, SystemZone))
                    End If
                Next
            Next
        Next
        Return zone
    End Function

    Public Function GetAllComponents(system As AirSideSystem) As IEnumerable(Of SystemComponent)
        Dim comps As New List(Of SystemComponent)
        For c As Integer = 1 To system.GetComponentCount
            GetAllComponents(system.GetComponent(c), comps)
        Next
        Return comps
    End Function

    ''' <summary>
    ''' Depth-first, pre-order walk. Each component is appended before its children, and all levels
    ''' of the recursion share the one list passed in.
    ''' </summary>
    Public Sub GetAllComponents(component As SystemComponent, ByRef components As List(Of SystemComponent))
        components.Add(component)
        If TypeOf component Is ComponentGroup Then
            Dim cg As ComponentGroup = DirectCast(component, ComponentGroup)
            For c As Integer = 1 To cg.GetComponentCount
                GetAllComponents(cg.GetComponent(c), components)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Treats the array as hourly data with day numbered from 1. Example: day 2, hour 5 gives index
    ''' (2-1)*24+5 = 29.
    ''' </summary>
    Public Function GetResultValue(result As Double(), day As Integer, hour As Integer) As Double
        Dim i As Integer = ((day - 1) * 24) + hour
        Return result(i)
    End Function

    ''' <summary>
    ''' Matches rows to TBD zones by exact name. Rows with no matching zone are left unchanged. The
    ''' floor level is the altitude of the zone's surface at index 0.
    ''' </summary>
    Public Sub AddTBDInfo(tbdDoc As TBDDocument, ByRef converted As List(Of objZoneLoadResult))
        Dim zones As Dictionary(Of String, TBD.zone) = getAllZones(tbdDoc.Building)
        For Each rs As objZoneLoadResult In converted
            Dim z As TBD.zone = If(zones.ContainsKey(rs.ZoneName), zones(rs.ZoneName), Nothing)
            If z IsNot Nothing Then
                rs.Area = z.floorArea
                rs.Volume = z.volume
                rs.FloorLevel = z.GetSurface(0).altitude
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reads floors from index 1 onward until GetFloor returns Nothing, then gives each row a
    ''' storey name based on its FloorLevel.
    ''' </summary>
    Public Sub AddT3DInfo(t3dDoc As T3DDocument, ByRef converted As List(Of objZoneLoadResult))
        Dim stories As New List(Of Tas3DStoryInfo)
        Dim idx As Integer = 1
        Dim f As TAS3D.Floor = Nothing
        While True
            f = t3dDoc.Building.GetFloor(idx)
            If f Is Nothing Then
                Exit While
            Else
                stories.Add(New Tas3DStoryInfo With {.Name = f.name, .Level = f.level})
            End If
            idx = idx + 1
        End While

        For Each rs As objZoneLoadResult In converted
            ' Storeys are tried from highest to lowest, and the first whose level is at or below
            ' the row's FloorLevel wins. Example: with storeys at 0 and 3.5, a zone at 4 gets the
            ' 3.5 storey and a zone at 2 gets the 0 storey. A zone below every storey keeps its
            ' current Storey.
            For Each s As Tas3DStoryInfo In stories.OrderByDescending(Function(x) x.Level)
                If rs.FloorLevel >= s.Level Then
                    rs.Storey = s.Name
                    Exit For
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Zones are indexed from 0 and read until GetZone returns Nothing. Two zones with the same
    ''' name would make Dictionary.Add throw.
    ''' </summary>
    Private Function getAllZones(building As TBD.Building) As Dictionary(Of String, TBD.zone)
        Dim zones As New Dictionary(Of String, TBD.zone)
        Dim idx As Integer = 0
        Dim z As TBD.zone = Nothing
        While True
            z = building.GetZone(idx)

            If z Is Nothing Then
                Exit While
            Else
                zones.Add(z.name, z)
            End If

            idx += 1
        End While

        Return zones
    End Function

    ''' <summary>
    ''' Returns the TBD path of the first TSD data entry, or Nothing when the document has none.
    ''' </summary>
    Friend Function GetTBDPath(tpdDoc As TPD.TPDDoc) As String
        If tpdDoc.EnergyCentre.GetTSDDataCount() = 0 Then
            Return Nothing
        Else
            Return tpdDoc.EnergyCentre.GetTSDData(1).TBDPath
        End If
    End Function

    ''' <summary>
    ''' Builds one summary per system across all plant rooms, with its name, description and a
    ''' diagram file. The diagram is downscaled when either side is over 650 pixels.
    ''' </summary>
    Public Function GetAirsideSystemSummaries(doc As TPD.TPDDoc) As List(Of rptAirsideSystemSummary)
        Dim airsideSystemSummaries As New List(Of rptAirsideSystemSummary)
        For Each PlantRoom As PlantRoom In GetPlantRooms(New EnergyCentre(doc.EnergyCentre))
            For s As Integer = 1 To PlantRoom.GetSystemCount
                Dim system As AirSideSystem = PlantRoom.GetSystem(s)
                Dim systemDesctiption As String = system.Description
                Dim systemName As String = system.Name
                Dim path As String = getTempImagePath()
                system.GetBitmap(path)

                'Crystal Reports is unable to render large bmp files. Resize if necessary.
                Dim originalImage As New Bitmap(path)
                If originalImage.Width > 650 Or originalImage.Height > 650 Then
                    'We want to center the images in a container 650x650
                    Dim hRatio As Double = 650 / originalImage.Height
                    Dim wRatio As Double = 650 / originalImage.Width
                    ' Taking the smaller ratio makes both sides fit within 650 while keeping the
                    ' aspect ratio. Example: a 1300x650 image gives hRatio 1 and wRatio 0.5, so
                    ' the zoom is 0.5 and the new size is 650x325.
                    Dim zoomFactor As Double = Math.Min(hRatio, wRatio)

                    'Create new dimensions for thumbnail with preserved aspect ratio.
                    Dim newWidth As Integer = originalImage.Width * zoomFactor
                    ' Assigning the scaled Double to an Integer rounds it to the nearest whole
                    ' pixel.
                    Dim newHeight As Integer = originalImage.Height * zoomFactor

                    Dim bitmapNew As New Bitmap(newWidth, newHeight)
                    Dim g As Graphics = Graphics.FromImage(bitmapNew)
                    g.DrawImage(originalImage, 0, 0, bitmapNew.Width + 1, bitmapNew.Height + 1)
                    g.Dispose()

                    'resize the image and save it in a temp folder
                    path = path & "_resized.bmp"
                    ' The resized copy is saved under a new name made by appending to the original
                    ' path. The summary then points at this copy instead of the original file.
                    bitmapNew.Save(path)
                    bitmapNew.Dispose()
                End If
                ' Disposing the bitmap releases the file that was opened from path. Smaller images
                ' are used unchanged at their original path.
                originalImage.Dispose()

                ' Setting DiagramPathURI also fills the read-only DiagramPath with the URI's
                ' absolute form.
                airsideSystemSummaries.Add(New rptAirsideSystemSummary With {.Name = systemName, .Description = systemDesctiption, .DiagramPathURI = New Uri(path)})
            Next
        Next
        Return airsideSystemSummaries
    End Function
End Module
