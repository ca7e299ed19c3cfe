' Works out the daylight reflectance and transmittance of every surface in a zone by pairing a T3D
' model with a TBD file exported from it. The TBD file supplies each zone's surfaces, which are
' looked up by zone GUID. The T3D document supplies the optical values: defaults for each building
' element type, plus per-object values for building elements, window panes and frames, and shade
' fins. getZoneSurfMaterialProperties produces the export and both lookups on first use, then
' resolves each surface's values and merges surfaces that share a building element name.
Imports TAS3D
Imports TBD
Imports CYDAFEN.Controls

Public Class objMaterialPropertiesInvestigator
    Implements IDisposable

    Private tdoc As T3DDocument = Nothing
    ''' <summary>
    ''' Default optical values for each building element type, used when a surface's own building
    ''' element has no usable per-object value; it is filled whenever a TBD document is opened.
    ''' </summary>
    Private beTypePropertiesField As Dictionary(Of BETypes, objRefTransProperties)
    Private tbdDocument As TBDDocument
    ''' <summary>
    ''' Zones of the TBD document keyed by their GUID, so a zone from a stored result can be found
    ''' again in the current file.
    ''' </summary>
    Private tbdZoneByGuid As Dictionary(Of Guid, TBD.zone)

    ''' <summary>
    ''' Per-object values keyed by the GUID of a building element, window pane or frame, or shade
    ''' fin; built on the first call to getZoneSurfMaterialProperties and kept after that.
    ''' </summary>
    Private elementOverride As Dictionary(Of Guid, objRefTransProperties)


    ''' <summary>
    ''' Leaves the TBD document, the zone lookup and the type defaults empty; generateAndOpenTBD
    ''' fills all three the first time they are needed.
    ''' </summary>
    Public Sub New(t3dDocument As T3DDocument)
        tdoc = t3dDocument
        ' Initialises the daylight calculation, which comes before every DaylightGetMaterialSpec
        ' query this class makes.
        tdoc.DaylightInitCalculation(0, 0, 0, 0)
    End Sub

    Public Sub New(t3ddocument As T3DDocument, tbddoc As TBDDocument)
        tdoc = t3ddocument
        tbdDocument = tbddoc
        tdoc.DaylightInitCalculation(0, 0, 0, 0)

        tbdZoneByGuid = New Dictionary(Of Guid, TBD.zone)
        Dim i = 0
        ' TBD zone indexes start at 0 and the scan stops at the first Nothing; a GUID that appears
        ' twice makes Add throw an ArgumentException.
        While tbddoc.Building.GetZone(i) IsNot Nothing
            Dim tbdZone = tbddoc.Building.GetZone(i)
            tbdZoneByGuid.Add(New Guid(tbdZone.GUID), tbdZone)
            i += 1
        End While


        beTypePropertiesField = getBEtypeProperties()
    End Sub


    ''' <summary>
    ''' Exports and opens a TBD file on first access if none was supplied, so reading this property
    ''' can take the time of a full export.
    ''' </summary>
    Public ReadOnly Property iTBDDocument As TBDDocument
        Get
            If tbdDocument Is Nothing Then
                generateAndOpenTBD()
            End If
            Return tbdDocument
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        ClearTBD()
    End Sub

    Public Sub ClearTBD()
        If Me.tbdDocument IsNot Nothing Then FileAccess.ClearCOMObject(tbdDocument)
    End Sub

    ''' <summary>
    ''' Returns one entry per distinct building element name among the zone's non-ghost surfaces,
    ''' with the areas of those surfaces added together.
    ''' </summary>
    Public Function getZoneSurfMaterialProperties(zoneGuid As Guid) As List(Of objZoneSurfaceProperties)
        If tbdDocument Is Nothing Then generateAndOpenTBD()
        If elementOverride Is Nothing Then elementOverride = getDaylightPropertyOverrides()

        Dim results As New Dictionary(Of String, objZoneSurfaceProperties)
        Dim zone As TBD.zone = Nothing
        If tbdZoneByGuid.ContainsKey(zoneGuid) Then
            zone = tbdZoneByGuid.Item(zoneGuid)
        Else
            ' The zone GUID comes from an earlier calculation, so a missing key means the model's
            ' geometry has changed since that calculation.
            Throw New GeometryChangedException("The zone that was present during the calculation is no longer in the T3D file")
        End If

        Dim zoneSurfaceIdx As Integer = 0
        While zone.GetSurface(zoneSurfaceIdx) IsNot Nothing
            Dim surface = zone.GetSurface(zoneSurfaceIdx)
            ' Surfaces whose building element is a ghost are left out entirely and add nothing to
            ' the area totals.
            If Not surface.buildingElement.ghost Then

                Dim surfacePropertiesForResult = New objZoneSurfaceProperties(zoneGuid)
                surfacePropertiesForResult.BuildingElementName = surface.buildingElement.name
                surfacePropertiesForResult.inclination = surface.inclination
                surfacePropertiesForResult.AreaSI = surface.area

                ' A reversed value of 0 means the inner side faces this zone; any other value
                ' means the outer side does.
                If surface.reversed = 0 Then
                    surfacePropertiesForResult.sideFacingZone = sideFacingZone.inner
                Else
                    surfacePropertiesForResult.sideFacingZone = sideFacingZone.outer
                End If

                Dim bElement As New Guid(surface.buildingElement.GUID)

                ' Each value is chosen in this order: the per-object value if it exists and is not
                ' -1, then the building element type default, then whatever the new object already
                ' holds. For example, an element override with TransmittanceInner -1 and
                ' ReflectanceInner 0.5 keeps 0.5 but takes TransmittanceInner from its type.
                Dim isOverride As Boolean = elementOverride.ContainsKey(bElement)
                Dim beTypePropertiesAvail As Boolean = beTypePropertiesField.ContainsKey(CType(surface.buildingElement.BEType, BETypes))

                With surfacePropertiesForResult
                    .TransmittanceInner = If(isOverride AndAlso elementOverride(bElement).TransmittanceInner <> -1, elementOverride(bElement).TransmittanceInner,
                                                    If(beTypePropertiesAvail, beTypePropertiesField(CType(surface.buildingElement.BEType, BETypes)).TransmittanceInner, .TransmittanceInner))
                    .TransmittanceOuter = If(isOverride AndAlso elementOverride(bElement).TransmittanceOuter <> -1, elementOverride(bElement).TransmittanceOuter,
                                        If(beTypePropertiesAvail, beTypePropertiesField(CType(surface.buildingElement.BEType, BETypes)).TransmittanceOuter, .TransmittanceOuter))
                    .ReflectanceInner = If(isOverride AndAlso elementOverride(bElement).ReflectanceInner <> -1, elementOverride(bElement).ReflectanceInner,
                                        If(beTypePropertiesAvail, beTypePropertiesField(CType(surface.buildingElement.BEType, BETypes)).ReflectanceInner, .ReflectanceInner))
                    .ReflectanceOuter = If(isOverride AndAlso elementOverride(bElement).ReflectanceOuter <> -1, elementOverride(bElement).ReflectanceOuter,
                                        If(beTypePropertiesAvail, beTypePropertiesField(CType(surface.buildingElement.BEType, BETypes)).ReflectanceOuter, .ReflectanceOuter))
                End With

                ' Surfaces of the same element name are merged: two "Wall" surfaces of 10 and 5
                ' square metres give one entry of 15, keeping the first surface's optical values
                ' and facing side.
                If Not results.ContainsKey(surfacePropertiesForResult.BuildingElementName) Then
                    results.Add(surfacePropertiesForResult.BuildingElementName, surfacePropertiesForResult)
                Else
                    results.Item(surfacePropertiesForResult.BuildingElementName).AreaSI += surfacePropertiesForResult.AreaSI
                End If
            End If
            zoneSurfaceIdx += 1
        End While

        Return results.Values.ToList()
    End Function

    ''' <summary>
    ''' Collects the values of each building element in the T3D document; elements for which
    ''' DaylightGetMaterialSpec fails are skipped, not reported.
    ''' </summary>
    Private Function getBEoverrideList() As Dictionary(Of Guid, objRefTransProperties)
        Dim idx As Integer = 1
        Dim element As Element
        Dim result = New Dictionary(Of Guid, objRefTransProperties)

        Dim elementList As New List(Of Element)
        idx = 1
        ' T3D element indexes start at 1, unlike TBD zones, and the scan stops at the first
        ' Nothing.
        While tdoc.Building.GetElement(idx) IsNot Nothing
            element = tdoc.Building.GetElement(idx)
            elementList.Add(element)
            idx += 1
        End While

        Dim count = elementList.Count

        For Each element In elementList
            Dim rSI, rtSI, tSI, ttSI As Single
            If Not tdoc.DaylightGetMaterialSpec(DaylightMaterialType.tBuildingElement, element, 0, rSI, rtSI, tSI, ttSI) Then _
        Continue For

            Dim prop As New objRefTransProperties
            prop.ReflectanceInner = tSI
            prop.ReflectanceOuter = rSI
            prop.TransmittanceInner = ttSI
            prop.TransmittanceOuter = rtSI
            result.Add(New Guid(element.GUID), prop)
        Next

        Return result
    End Function

    ''' <summary>
    ''' Exports the T3D model to a uniquely named .tbd file in the temp folder, opens it read-only,
    ''' and rebuilds the zone lookup from it.
    ''' </summary>
    Private Sub generateAndOpenTBD()
        Console.WriteLine("START EXPORT TBD")
        Dim tmpTbd As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid.ToString() & ".tbd")

        If Not tdoc.ExportNew(ExportFormat.tTBD, 1, 1, ExportSurfaceMethod.tMVSurfaces, False, True, tmpTbd, 0, 0, 0) Then
            Throw New Exception("Could not export TBD from T3D")
        End If

        tbdDocument = Nothing
        ' Creating the TBD document goes through Retry.RetryAction with 5 and 100 as its
        ' arguments, because creating the object can fail.
        Retry.RetryAction(Sub()
                              tbdDocument = New TBDDocument
                          End Sub, 5, 100)

        tbdDocument.openReadOnly(tmpTbd)

        tbdZoneByGuid = New Dictionary(Of Guid, TBD.zone)
        Dim i = 0
        While tbdDocument.Building.GetZone(i) IsNot Nothing
            Dim tbdZone = tbdDocument.Building.GetZone(i)
            tbdZoneByGuid.Add(New Guid(tbdZone.GUID), tbdZone)
            i += 1
        End While

        ' getBEtypeProperties returns the existing dictionary when one is already set, so the type
        ' defaults are only queried once.
        beTypePropertiesField = getBEtypeProperties()
    End Sub


    Private Function getBEtypeProperties() As Dictionary(Of BETypes, objRefTransProperties)
        ' Returns the cached dictionary once it exists, which is what makes repeated calls from
        ' generateAndOpenTBD cheap.
        If beTypePropertiesField IsNot Nothing Then Return beTypePropertiesField

        Dim result As New Dictionary(Of BETypes, objRefTransProperties)

        Dim opaqueRSI, opaqueRtSI, opaqueTSI, opaqueTtSI As Single
        Dim opaqueDcProps As objRefTransProperties = Nothing
        ' Enum values are walked as integers and passed as an Object to the type query; any type
        ' other than the airflow path that fails aborts the whole lookup with an exception.
        For Each t As Integer In [Enum].GetValues(GetType(BETypes))

            If t = BETypes.tAirflowPath Then Continue For 'has no properties!
            opaqueDcProps = New objRefTransProperties
            If Not tdoc.DaylightGetMaterialSpec(DaylightMaterialType.tBuildEleType, CType(t, Object), 0, opaqueRSI, opaqueRtSI, opaqueTSI, _
                                                opaqueTtSI) Then Throw New Exception("Error when trying to determine BE properties in t3d file")
            opaqueDcProps.ReflectanceInner = opaqueTSI
            opaqueDcProps.ReflectanceOuter = opaqueRSI
            opaqueDcProps.TransmittanceInner = opaqueTtSI
            opaqueDcProps.TransmittanceOuter = opaqueRtSI

            result.Add(CType(t, BETypes), opaqueDcProps)
        Next

        Return result
    End Function

    ''' <summary>
    ''' Queries every window twice, with index 0 for the pane and 1 for the frame, and stores each
    ''' successful result under that part's GUID.
    ''' </summary>
    Private Function getWindowProperties() As Dictionary(Of Guid, objRefTransProperties)
        If tdoc Is Nothing Then Return Nothing

        Dim windowList = New List(Of window)
        Dim idx As Integer = 1
        While tdoc.Building.GetWindow(idx) IsNot Nothing
            windowList.Add(tdoc.Building.GetWindow(idx))
            idx += 1
        End While

        Dim result = New Dictionary(Of Guid, objRefTransProperties)
        Dim wndRSI, wndTtSI, tSI, rtSI As Single
        Dim wndDcProps As New objRefTransProperties
        Dim count = windowList.Count
        For Each wnd In windowList
            If tdoc.DaylightGetMaterialSpec(DaylightMaterialType.tGlazing, wnd, 0, wndRSI, wndTtSI, tSI, rtSI) Then
                wndDcProps = New objRefTransProperties
                wndDcProps.ReflectanceInner = tSI
                wndDcProps.ReflectanceOuter = wndRSI
                wndDcProps.TransmittanceInner = rtSI
                wndDcProps.TransmittanceOuter = wndTtSI
                result.Add(New Guid(wnd.paneGUID), wndDcProps)
            End If

            If tdoc.DaylightGetMaterialSpec(DaylightMaterialType.tGlazing, wnd, 1, wndRSI, wndTtSI, tSI, rtSI) Then
                wndDcProps = New objRefTransProperties
                wndDcProps.ReflectanceInner = tSI
                wndDcProps.ReflectanceOuter = wndRSI
                wndDcProps.TransmittanceInner = rtSI
                wndDcProps.TransmittanceOuter = wndTtSI
                result.Add(New Guid(wnd.frameGUID), wndDcProps)
            End If
        Next

        Return result
    End Function

    ''' <summary>
    ''' Queries every shade's fins and stores each successful result under the horizontal or
    ''' vertical fins GUID; the last query replaces the vertical entry, not adding a new one.
    ''' </summary>
    Private Function getShadesLookup() As Dictionary(Of Guid, objRefTransProperties)
        Dim shadeList = New List(Of shade)
        Dim idx As Integer = 1
        While tdoc.Building.GetShade(idx) IsNot Nothing
            shadeList.Add(tdoc.Building.GetShade(idx))
            idx += 1
        End While

        Dim result = New Dictionary(Of Guid, objRefTransProperties)
        Dim shadeRSI, shadeTtSI, tSI, rtSI As Single
        Dim shadeDcProps As New objRefTransProperties
        Dim count = shadeList.Count
        For Each shd In shadeList
            If tdoc.DaylightGetMaterialSpec(DaylightMaterialType.tShadeFins, shd, 0, shadeRSI, shadeTtSI, tSI, rtSI) Then
                shadeDcProps = New objRefTransProperties
                shadeDcProps.ReflectanceInner = tSI
                shadeDcProps.ReflectanceOuter = shadeRSI
                shadeDcProps.TransmittanceInner = rtSI
                shadeDcProps.TransmittanceOuter = shadeTtSI
                result.Add(New Guid(shd.horizfinsGUID), shadeDcProps)
            End If

            If tdoc.DaylightGetMaterialSpec(DaylightMaterialType.tShadeFins, shd, 1, shadeRSI, shadeTtSI, tSI, rtSI) Then
                shadeDcProps = New objRefTransProperties
                shadeDcProps.ReflectanceInner = tSI
                shadeDcProps.ReflectanceOuter = shadeRSI
                shadeDcProps.TransmittanceInner = rtSI
                shadeDcProps.TransmittanceOuter = shadeTtSI
                result.Add(New Guid(shd.vertfinsGUID), shadeDcProps)
            End If

            If tdoc.DaylightGetMaterialSpec(DaylightMaterialType.tShadeFins, shd, 1, shadeRSI, shadeTtSI, tSI, rtSI) Then
                shadeDcProps = New objRefTransProperties
                shadeDcProps.ReflectanceInner = tSI
                shadeDcProps.ReflectanceOuter = shadeRSI
                shadeDcProps.TransmittanceInner = rtSI
                shadeDcProps.TransmittanceOuter = shadeTtSI
                result(New Guid(shd.vertfinsGUID)) = shadeDcProps
            End If
        Next

        Return result
    End Function

    ''' <summary>
    ''' Merges the element, window and shade lookups into one dictionary keyed by GUID; a GUID
    ''' present in two lookups makes Add throw.
    ''' </summary>
    Private Function getDaylightPropertyOverrides() As Dictionary(Of Guid, objRefTransProperties)
        Dim result As New Dictionary(Of Guid, objRefTransProperties)
        Dim lists As New List(Of Dictionary(Of Guid, objRefTransProperties))

        lists.Add(getBEoverrideList())
        lists.Add(getWindowProperties())
        lists.Add(getShadesLookup())

        For Each lookup In lists
            For Each oneItem In lookup
                result.Add(oneItem.Key, oneItem.Value)
            Next
        Next


        Return result
    End Function

End Class

Public Class objRefTransProperties
    Public ReflectanceOuter As Double
    Public ReflectanceInner As Double
    Public TransmittanceOuter As Double
    Public TransmittanceInner As Double
End Class
