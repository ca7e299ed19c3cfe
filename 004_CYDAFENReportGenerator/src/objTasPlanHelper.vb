' Fills a zone plan control's data, then calls its change handler. From a TBD zone it builds wall
' and window outlines as 2D line segments. From a TAS3D zone it fills lux, daylight factor and
' CBDM result grids. FindSurfaces walks a zone's surfaces by index until one is Nothing, filters
' them by type, and joins consecutive points of each room surface face into lines.
Imports CYDAFEN.ReportGenerator.Data


Public Class objTasPlanHelper

    Public Shared Sub ExtractZoneDataTBD(ZonePlan As Controls.TasDrawZones.ZonePlan, zone As TBD.Zone)

        Dim walls = FindSurfaces(zone, Controls.TasDrawZones.SurfaceTypes.Wall)

        Dim windows = FindSurfaces(zone, Controls.TasDrawZones.SurfaceTypes.Window)

        ZonePlan.Zone_data.ZoneName = zone.name
        ZonePlan.Zone_data.Area = zone.floorArea
        ZonePlan.Zone_data.Zone_Walls = walls
        ' Windows get a new list on each call, so windows from a previous zone are not carried
        ' over.
        ZonePlan.Zone_data.Zone_Windows = New List(Of Controls.TasDrawZones.ZoneWindow)

        For Each window In windows
            ZonePlan.Zone_data.Zone_Windows.Add(New Controls.TasDrawZones.ZoneWindow(window))

        Next

        ZonePlan.ZoneDataChangedEventHandler()
    End Sub

    Public Shared Function FindSurfaces(zone As TBD.Zone, type As CYDAFEN.Controls.TasDrawZones.SurfaceTypes) As List(Of CYDAFEN.Controls.TasDrawZones.TasLine)
        Dim tbdSurfaces As New List(Of TBD.ZoneSurface)
        Dim surface As TBD.ZoneSurface = Nothing

        ' Indexes start at 0 and stop at the first missing surface, so a gap in the sequence ends
        ' the scan early.
        Dim ss As Integer = 0
        While zone.GetSurface(ss) IsNot Nothing
            surface = zone.GetSurface(ss)
            Select Case type
                Case Controls.TasDrawZones.SurfaceTypes.Wall
                    'Walls don't have parents, like windows
                    If surface.planHydraulicDiameter = 0 Then
                        tbdSurfaces.Add(surface)
                    End If
                Case Controls.TasDrawZones.SurfaceTypes.Window
                    'windows will be openings
                    If surface.buildingElement.BEType = 12 Then
                        tbdSurfaces.Add(surface)
                    End If
            End Select

            ss += 1
        End While


        Dim surfaces = tbdSurfaces


        Dim TasLines As New List(Of Controls.TasDrawZones.TasLine)

        For Each item In surfaces
            Dim roomsf As Integer = 0
            ' Room surfaces with no perimeter or no face are skipped, and the index still advances
            ' so the loop can go on.
            While item.GetRoomSurface(roomsf) IsNot Nothing
                Dim perim = item.GetRoomSurface(roomsf).GetPerimeter()
                If perim Is Nothing Then
                    roomsf += 1
                    Continue While
                End If
                Dim poly = perim.GetFace()
                If poly Is Nothing Then
                    roomsf += 1
                    Continue While
                End If

                Dim TasPoint As TBD.TasPoint = Nothing
                Dim TasPoints As New List(Of Double())
                Dim p As Integer = 0
                While poly.GetPoint(p) IsNot Nothing
                    TasPoint = poly.GetPoint(p)
                    Dim nextpoint As Double() = {TasPoint.x, TasPoint.y}
                    TasPoints.Add(nextpoint)
                    p += 1
                End While

                ' Only consecutive point pairs are joined, so a face of 4 points gives at most 3
                ' segments; pairs with equal coordinates give no zero-length segment.
                For tp = 0 To TasPoints.Count - 2
                    Dim pnt = TasPoints.Item(tp)
                    Dim pnt1 = TasPoints.Item(tp + 1)
                    If pnt(0) <> pnt1(0) OrElse pnt(1) <> pnt1(1) Then
                        TasLines.Add(New Controls.TasDrawZones.TasLine(CSng(pnt(0)), CSng(pnt(1)), CSng(pnt1(0)), CSng(pnt1(1))))
                    End If

                Next
                roomsf += 1
            End While
        Next

        Return TasLines

    End Function

    'takes objCBDMData pulled from the zone and converts the data into usefull results for tasplan
    Public Shared Sub ExtractZoneData(ZonePlan As Controls.TasDrawZones.ZonePlan, Zone As TAS3D.Zone, t3dDocument As TAS3D.T3DDocument, Optional daylightCalc As TAS3D.WrLW_Calculation = Nothing)

        If (Zone Is Nothing) Then
            Throw New ArgumentException("Zone cannot be null.")
        End If

        ' Without an explicit calculation, the document's first daylight calculation is used, and
        ' it may be Nothing.
        Dim daylight As TAS3D.WrLW_Calculation
        If daylightCalc Is Nothing Then
            daylight = t3dDocument.GetDaylightCalculation(0)
        Else
            daylight = daylightCalc
        End If

        Dim LuxResults(,) As Double = If(daylight Is Nothing, Nothing, daylight.GetLuxResults(Zone))

        ' A lux grid needs more than one row before any lux or daylight factor display is set.
        If LuxResults IsNot Nothing AndAlso LuxResults.GetLength(0) > 1 Then
            ZonePlan.Zone_data.LightResults.Item(Controls.TasDrawZones.ZoneResultDisplays.Lux) = Controls.TasDrawZones.DataConversions.CoordinatesToArray(LuxResults, 3)
            Dim UniformityResults(,) As Controls.TasDrawZones.LightResult = Controls.TasDrawZones.DataConversions.CoordinatesToArray(LuxResults, 3)
            Dim GroundLux = daylight.groundlux

            ' Each value becomes a percentage of ground lux, e.g. 250 lux under 10000 ground lux
            ' gives 2.5.
            For Each item In UniformityResults
                If item IsNot Nothing Then
                    item.V = CSng(item.V / GroundLux * 100)
                End If
            Next
            ZonePlan.Zone_data.LightResults.Item(Controls.TasDrawZones.ZoneResultDisplays.DaylightFactor) = UniformityResults
        End If

        Dim Cbdm_Data As TAS3D.WrCBDM_Data = Nothing
        Dim CBDMResult(,) As Double = Nothing
        If t3dDocument.GetCBDMData(0) IsNot Nothing Then
            Cbdm_Data = t3dDocument.GetCBDMData(0)
            Dim cbdm_Calc As TAS3D.WrCBDM_Calc = Nothing

            ' Every CBDM calculation in the first CBDM data is checked, and the last one with a
            ' result for this zone is the one used.
            Dim c As Integer = 0
            While Cbdm_Data.GetCBDM_Calc(c) IsNot Nothing
                cbdm_Calc = Cbdm_Data.GetCBDM_Calc(c)

                If cbdm_Calc.GetCBDMResult(Zone.GUID) IsNot Nothing Then
                    CBDMResult = cbdm_Calc.GetCBDMResult(Zone.GUID)
                End If

                c += 1
            End While
        End If

        If CBDMResult IsNot Nothing Then
            ' Columns 3 to 7 of the CBDM result grid fill the UDIa, UDIt, UDIe, UDIs and DFa
            ' displays in that order.
            ZonePlan.Zone_data.LightResults.Item(Controls.TasDrawZones.ZoneResultDisplays.CBDM_UDIa) = Controls.TasDrawZones.DataConversions.CoordinatesToArray(CBDMResult, 3)

            ZonePlan.Zone_data.LightResults.Item(Controls.TasDrawZones.ZoneResultDisplays.CBDM_UDIt) = Controls.TasDrawZones.DataConversions.CoordinatesToArray(CBDMResult, 4)
            ZonePlan.Zone_data.LightResults.Item(Controls.TasDrawZones.ZoneResultDisplays.CBDM_UDIe) = Controls.TasDrawZones.DataConversions.CoordinatesToArray(CBDMResult, 5)
            ZonePlan.Zone_data.LightResults.Item(Controls.TasDrawZones.ZoneResultDisplays.CBDM_UDIs) = Controls.TasDrawZones.DataConversions.CoordinatesToArray(CBDMResult, 6)

            ZonePlan.Zone_data.LightResults.Item(Controls.TasDrawZones.ZoneResultDisplays.CBDM_DFa) = Controls.TasDrawZones.DataConversions.CoordinatesToArray(CBDMResult, 7)

        End If

        ' Called even when no lux or CBDM result was found, so the plan is notified in every case.
        ZonePlan.ZoneDataChangedEventHandler()
    End Sub

End Class
