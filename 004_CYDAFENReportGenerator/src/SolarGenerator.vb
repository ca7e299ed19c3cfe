' Computes daylight and solar figures for zones of a TBD building model, and maps weather-file
' names and lit types to enums and labels. CalcDF adds up glazed area weighted by transmittance
' over a zone's surfaces and divides it by the zone's total surface area. It uses
' isLinkToExternalZone to also count link surfaces whose linked zone has facadeLength -1.
' CalcSolarVars and CalcSolarVars2021 walk the same surface list to gather exposed roof area,
' blind presence and the zone's vertical extent. They then write ExposedRoofArea, InternalBlinds
' and SolarLimit onto the given C3CkZone, using a benchmark row chosen by the building's
' WeatherEnum. The string helpers lowercase their input first, so matching ignores case.
Imports CYDAFEN.ReportGenerator.Data
Imports CYDAFEN.ReportGenerator.Data.DataTables
Imports CYDAFEN.Controls
Imports CYDAFEN.ReportGenerator.Data.DataTables2021
Imports CYDAFEN.ReportGenerator.class3objects

Public Class SolarGenerator
    ''' <summary>
    ''' Returns the ratio of summed transmittance-weighted glazed area to the total area of every
    ''' surface in the zone. tbdZone is late-bound, so any object exposing GetSurface(index)
    ''' returning zone surfaces, or Nothing past the end, works here.
    ''' </summary>
    Public Function CalcDF(tbdZone) As Double
        Dim Zone, boundary, surf As Object
        Dim boundAreaTotal, totSurfTransAreaTotal As Double
        Dim Intmittent As Integer
        Dim IsExtZone As Boolean
        Dim ReturningDF As Double
        Intmittent = 0
        ' Surfaces are read by index from 0 until GetSurface returns Nothing. Each index is
        ' fetched twice, once for the test and once for the body.
        While tbdZone.GetSurface(Intmittent) IsNot Nothing
            Zone = tbdZone.GetSurface(Intmittent)
            ' Every surface adds to the denominator, whatever its type, so opaque and internal
            ' surfaces dilute the ratio.
            boundAreaTotal += Zone.area
            ' A link surface counts as glazing only when isLinkToExternalZone returns True.
            ' Exposed surfaces qualify by their own type.
            IsExtZone = isLinkToExternalZone(Zone)

            ' Or is not short-circuiting, but both operands were already computed above, so
            ' nothing extra runs here.
            If Zone.type = TBD.SurfaceType.tbdExposed Or IsExtZone Then
                surf = Zone.buildingElement
                If Not surf.ghost Then
                    boundary = surf.GetConstruction
                    ' Only constructions whose type code is 2 add glazed area. A missing
                    ' construction is skipped rather than dereferenced.
                    If boundary IsNot Nothing AndAlso boundary.type = 2 Then
                        Dim Ctrans, surfArea, surfGrad As Single
                        Dim transArea, surfTransArea, surfHoriz As Double
                        Ctrans = boundary.lightTransmittance
                        surfArea = Zone.area
                        surfGrad = Zone.inclination
                        ' For inclination 30, surfHoriz = 30/90*45 = 15 and transArea = 90-15 =
                        ' 75. With Ctrans 0.76 and area 2 this adds 75*1*2 = 150.
                        If Zone.inclination < 90 Then
                            'the surface is not vertical or horizontal (effectively fairly high angled pitched glazing or vertical glazing in residential property)
                            surfHoriz = surfGrad / 90 * 45
                            transArea = 90 - surfHoriz
                            surfTransArea = (transArea * Ctrans / 0.76) * surfArea
                            totSurfTransAreaTotal += surfTransArea
                        Else
                            'the surface is either horizontal or vertical, obtain the surface transmittance area
                            transArea = 45 * Ctrans / 0.76
                            surfTransArea = transArea * surfArea
                            totSurfTransAreaTotal += surfTransArea
                        End If
                    End If
                End If
            End If
            ' The ratio is recomputed after every surface, so the value after the last surface is
            ' the one returned. With no surfaces the loop never runs and 0 is returned.
            ReturningDF = totSurfTransAreaTotal / boundAreaTotal
            Intmittent += 1
        End While
        Return ReturningDF
    End Function

    ''' <summary>
    ''' True only when the surface is a link, its linkSurface exists, that surface's zone exists,
    ''' and that zone's facadeLength is exactly -1. Each null is checked in turn before the next
    ''' member is read.
    ''' </summary>
    Public Function isLinkToExternalZone(tbdSurf As TBD.zoneSurface) As Boolean
        Dim isLink As Boolean = False
        If tbdSurf.type = TBD.SurfaceType.tbdLink Then
            If tbdSurf.linkSurface IsNot Nothing Then
                Dim linkSurf As TBD.zoneSurface = tbdSurf.linkSurface
                If linkSurf.zone IsNot Nothing Then
                    ' This is the same facadeLength = -1 test that CalcSolarVars uses to skip a
                    ' zone and to accept link surfaces as roof.
                    If linkSurf.zone.facadeLength = -1 Then
                        isLink = True
                    End If
                End If
            End If
        End If
        Return isLink
    End Function

    ''' <summary>
    ''' Fills ExposedRoofArea, InternalBlinds and SolarLimit on myZone. When tbdZone.facadeLength is
    ''' -1, only SolarLimit is set to 0 and the other two fields keep their previous values.
    ''' </summary>
    Public Sub CalcSolarVars(ByRef myZone As C3CkZone, c3building As C3CkBuilding, ByVal tbdZone As Object)

        'calculate the exposed area of roof, the areas must have an inclination < 70 degress and must be linked to an exposed zone

        Dim bnchmrkData As SolarLimitData
        Dim totAreaOfExposedRoof As Double
        Dim dblMinZoneAltitude, dblMaxZoneAltitude, height As Single
        ' These sentinels make the first surface's bounds replace both values. Any real altitude
        ' lies inside them.
        dblMinZoneAltitude = 999999
        dblMaxZoneAltitude = -999999

        Dim blnRoofHasBlinds As Boolean = False
        Dim surface As Object
        Dim lIntSurfCount As Long = 0

        'zone has glazed facade (normal zone)
        If tbdZone.facadeLength <> -1 Then
            surface = tbdZone.GetSurface(lIntSurfCount)
            While Not surface Is Nothing
                ' Type codes 1 and 3 here correspond to the exposed and link values that
                ' CalcSolarVars2021 uses by name. Any other type adds no roof area but still takes
                ' part in the blind and altitude checks.
                If surface.type = 1 Then
                    If surface.inclination < 70.0 Then
                        totAreaOfExposedRoof += surface.area
                    End If
                ElseIf surface.type = 3 Then
                    Dim linkZone = surface.linkSurface.zone
                    ' Link surfaces add roof area only under this test on the linked zone's
                    ' facadeLength.
                    If linkZone.facadeLength = -1 Then
                        If surface.inclination < 70.0 Then
                            totAreaOfExposedRoof += surface.area
                        End If
                    End If
                End If

                ' The blind check reads only materials(1) of the construction, and counts it only
                ' when its type code is 3 and isBlind is set.
                Dim building = surface.buildingElement
                If Not building.ghost Then
                    Dim construction = building.GetConstruction
                    Dim material As Object = Nothing
                    If construction IsNot Nothing Then
                        material = construction.materials(1)
                        If material.type = 3 Then
                            If material.isBlind Then
                                blnRoofHasBlinds = True
                            End If
                        End If
                    End If
                    ' The flag is never reset inside the loop, so one blind on any surface marks
                    ' the whole zone. Once it is set, later surfaces skip all their blind checks.
                    If Not blnRoofHasBlinds Then
                        Dim element As Integer = 0
                        ' Substitute elements are read by index until Nothing or until a blind is
                        ' found. Each index is fetched twice.
                        While Not blnRoofHasBlinds AndAlso building.GetSubstituteElement(element) IsNot Nothing
                            Dim substituteElement = building.GetSubstituteElement(element)

                            If substituteElement.GetSubstituteElement IsNot Nothing Then
                                construction = CType(substituteElement.GetSubstituteElement, TBD.buildingElement).GetConstruction()
                                If construction IsNot Nothing Then

                                    material = construction.materials(1)
                                    If material.type = 3 Then
                                        If material.isBlind Then
                                            blnRoofHasBlinds = True
                                        End If
                                    End If
                                End If
                            End If

                            element += 1
                        End While
                    End If
                End If

                ' Each surface spans altitude plus or minus half its altitudeRange. For example,
                ' altitude 1.5 with range 3 covers 0 to 3.
                If (surface.altitude - (0.5 * surface.altitudeRange)) < dblMinZoneAltitude Then dblMinZoneAltitude = surface.altitude - (0.5 * surface.altitudeRange)
                If (surface.altitude + (0.5 * surface.altitudeRange)) > dblMaxZoneAltitude Then dblMaxZoneAltitude = surface.altitude + (0.5 * surface.altitudeRange)

                lIntSurfCount += 1
                surface = tbdZone.GetSurface(lIntSurfCount)
            End While
            ' Roof area keeps only surfaces with inclination below 70. Steeper surfaces count
            ' toward height but not toward area.
            myZone.ExposedRoofArea = totAreaOfExposedRoof


            myZone.InternalBlinds = blnRoofHasBlinds

            ' With surfaces spanning 0 to 3 and 4 to 6, height = 6 - 0 = 6. That is not below 6,
            ' so a roof-lit zone would use Bnchmrk3.
            height = Math.Abs(dblMaxZoneAltitude - dblMinZoneAltitude)
            ' A WeatherEnum of 0 leaves no benchmark row to look up, so SolarLimit falls back to
            ' 0.
            If c3building.WeatherEnum <> 0 Then
                bnchmrkData = c3building.SolarLimitDataLookup(c3building.WeatherEnum)

                ' Lit types other than these three leave SolarLimit at whatever value myZone
                ' already held.
                Select Case myZone.LitType
                    Case LitType.Side_Lit, LitType.No_Lit
                        ' A positive facade length scales the per-width benchmark. Zones with no
                        ' facade width fall back to an area-based limit.
                        If tbdZone.facadeLength > 0 Then
                            myZone.SolarLimit = (tbdZone.facadeLength * bnchmrkData.Bnchmrk1SolarPerFacadeWidth) * 1000
                        Else
                            ' The larger of floor area and exposed roof area is used. Area 100
                            ' with roof 40 and a per-area value of 0.05 gives 100*0.05*1000 =
                            ' 5000. When the two are equal, both branches give the same result.
                            If myZone.Area > myZone.ExposedRoofArea Then
                                myZone.SolarLimit = (myZone.Area * bnchmrkData.Bnchmrk2SolarPerArea) * 1000D
                            Else
                                myZone.SolarLimit = (myZone.ExposedRoofArea * bnchmrkData.Bnchmrk2SolarPerArea) * 1000D
                            End If
                        End If
                    Case LitType.Roof_Lit
                        ' Roof-lit zones under 6 in height use the same per-area benchmark as
                        ' side-lit zones without facade. Taller zones use Bnchmrk3.
                        If height < 6 Then
                            If myZone.Area > myZone.ExposedRoofArea Then
                                myZone.SolarLimit = (myZone.Area * bnchmrkData.Bnchmrk2SolarPerArea) * 1000D
                            Else
                                myZone.SolarLimit = (myZone.ExposedRoofArea * bnchmrkData.Bnchmrk2SolarPerArea) * 1000D
                            End If
                        Else
                            If myZone.Area > myZone.ExposedRoofArea Then
                                myZone.SolarLimit = (myZone.Area * bnchmrkData.Bnchmrk3SolarPerArea) * 1000D
                            Else
                                myZone.SolarLimit = (myZone.ExposedRoofArea * bnchmrkData.Bnchmrk3SolarPerArea) * 1000D
                            End If
                        End If
                End Select
            Else
                myZone.SolarLimit = 0
            End If
        Else
            myZone.SolarLimit = 0
        End If
    End Sub

    ''' <summary>
    ''' Follows the same steps as CalcSolarVars with typed TBD objects. It differs in two ways: the
    ''' benchmark lookup also takes the country from reportGlobals.args, and the facade test needs a
    ''' length above 0.1.
    ''' </summary>
    Public Sub CalcSolarVars2021(ByRef myZone As C3CkZone, c3building As C3CkBuilding, ByVal tbdZone As Object)

        'calculate the exposed area of roof, the areas must have an inclination < 70 degress and must be linked to an exposed zone

        Dim bnchmrkData As SolarLimitData
        Dim totAreaOfExposedRoof As Double
        Dim dblMinZoneAltitude, dblMaxZoneAltitude, height As Single
        dblMinZoneAltitude = 999999
        dblMaxZoneAltitude = -999999

        Dim blnRoofHasBlinds As Boolean = False
        Dim surface As TBD.zoneSurface
        Dim building As TBD.buildingElement
        Dim construction As TBD.Construction
        Dim material As TBD.material
        Dim lIntSurfCount As Long = 0

        'zone has glazed facade (normal zone)
        If tbdZone.facadeLength <> -1 Then
            surface = tbdZone.GetSurface(lIntSurfCount)
            While Not surface Is Nothing
                ' tbdExposed and tbdLink stand in for the numeric codes 1 and 3 that CalcSolarVars
                ' compares directly.
                If surface.type = TBD.SurfaceType.tbdExposed Then
                    If surface.inclination < 70.0 Then
                        totAreaOfExposedRoof += surface.area
                    End If
                ElseIf surface.type = TBD.SurfaceType.tbdLink Then
                    ' Only link surfaces whose linked zone has facadeLength -1 add roof area,
                    ' under the same 70-degree limit as exposed surfaces.
                    Dim linkZone As TBD.zone = surface.linkSurface.zone
                    If linkZone.facadeLength = -1 Then
                        If surface.inclination < 70.0 Then
                            totAreaOfExposedRoof += surface.area
                        End If
                    End If
                End If

                building = surface.buildingElement
                If Not building.ghost Then
                    construction = building.GetConstruction
                    If construction IsNot Nothing Then
                        material = construction.materials(1)
                        If material.type = 3 Then
                            If material.isBlind Then
                                blnRoofHasBlinds = True
                            End If
                        End If
                    End If
                    If Not blnRoofHasBlinds Then
                        Dim element As Integer = 0
                        While Not blnRoofHasBlinds AndAlso building.GetSubstituteElement(element) IsNot Nothing
                            Dim substituteElement As TBD.SubstituteElement = building.GetSubstituteElement(element)
                            If substituteElement.GetSubstituteElement IsNot Nothing Then
                                ' Here the substitute element's construction is read through the
                                ' typed object without a cast, and the same first-material blind
                                ' test is applied to it.
                                construction = substituteElement.GetSubstituteElement.GetConstruction()
                                If construction IsNot Nothing Then

                                    material = construction.materials(1)
                                    If material.type = 3 Then
                                        If material.isBlind Then
                                            blnRoofHasBlinds = True
                                        End If
                                    End If
                                End If
                            End If

                            element += 1
                        End While
                    End If
                End If

                If (surface.altitude - (0.5 * surface.altitudeRange)) < dblMinZoneAltitude Then dblMinZoneAltitude = surface.altitude - (0.5 * surface.altitudeRange)
                If (surface.altitude + (0.5 * surface.altitudeRange)) > dblMaxZoneAltitude Then dblMaxZoneAltitude = surface.altitude + (0.5 * surface.altitudeRange)

                lIntSurfCount += 1
                surface = tbdZone.GetSurface(lIntSurfCount)
            End While
            myZone.ExposedRoofArea = totAreaOfExposedRoof


            myZone.InternalBlinds = blnRoofHasBlinds

            height = Math.Abs(dblMaxZoneAltitude - dblMinZoneAltitude)
            If c3building.WeatherEnum <> 0 Then
                Dim args As pnlCriterion3ArgClass = reportGlobals.args

                ' The benchmark row depends on both the weather location and args.country, so the
                ' same weather file can give different limits per country.
                bnchmrkData = c3building.SolarLimitDataLookup2021(c3building.WeatherEnum, args.country)

                Select Case myZone.LitType
                    Case LitType.Side_Lit, LitType.No_Lit
                        ' A facade length of 0.05 takes the facade branch in CalcSolarVars, but
                        ' here it falls through to the area-based limit.
                        If tbdZone.facadeLength > 0.1 Then
                            myZone.SolarLimit = (tbdZone.facadeLength * bnchmrkData.Bnchmrk1SolarPerFacadeWidth) * 1000
                        Else
                            If myZone.Area > myZone.ExposedRoofArea Then
                                myZone.SolarLimit = (myZone.Area * bnchmrkData.Bnchmrk2SolarPerArea) * 1000D
                            Else
                                myZone.SolarLimit = (myZone.ExposedRoofArea * bnchmrkData.Bnchmrk2SolarPerArea) * 1000D
                            End If
                        End If
                    Case LitType.Roof_Lit
                        If height < 6 Then
                            If myZone.Area > myZone.ExposedRoofArea Then
                                myZone.SolarLimit = (myZone.Area * bnchmrkData.Bnchmrk2SolarPerArea) * 1000D
                            Else
                                myZone.SolarLimit = (myZone.ExposedRoofArea * bnchmrkData.Bnchmrk2SolarPerArea) * 1000D
                            End If
                        Else
                            If myZone.Area > myZone.ExposedRoofArea Then
                                myZone.SolarLimit = (myZone.Area * bnchmrkData.Bnchmrk3SolarPerArea) * 1000D
                            Else
                                myZone.SolarLimit = (myZone.ExposedRoofArea * bnchmrkData.Bnchmrk3SolarPerArea) * 1000D
                            End If
                        End If
                End Select
            Else
                myZone.SolarLimit = 0
            End If
        Else
            myZone.SolarLimit = 0
        End If
    End Sub

    ''' <summary>
    ''' Roof_Lit is shown as "Top Lit". Any value outside the three cases returns an empty string.
    ''' </summary>
    Public Function LitTypeToString(ByVal value As LitType) As String
        Dim result As String = ""
        Select Case value
            Case LitType.No_Lit : result = "No Lit"
            Case LitType.Side_Lit : result = "Side Lit"
            Case LitType.Roof_Lit : result = "Top Lit"
        End Select
        Return result
    End Function

    ''' <summary>
    ''' Matches the lowercased name exactly against fourteen "&lt;city&gt; try" names. The Boolean
    ''' is returned through the String return type, so callers receive "True" or "False".
    ''' </summary>
    Public Function IsCIBSE2005WeatherFile(value As String) As String
        Dim retVal As Boolean = False
        value = LCase(value)
        Select Case value
            Case "belfast try"
                retVal = True
            Case "birmingham try"
                retVal = True
            Case "cardiff try"
                retVal = True
            Case "edinburgh try"
                retVal = True
            Case "glasgow try"
                retVal = True
            Case "leeds try"
                retVal = True
            Case "london try"
                retVal = True
            Case "manchester try"
                retVal = True
            Case "newcastle try"
                retVal = True
            Case "norwich try"
                retVal = True
            Case "nottingham try"
                retVal = True
            Case "plymouth try"
                retVal = True
            Case "southampton try"
                retVal = True
            Case "swindon try"
                retVal = True
            Case Else
                retVal = False
        End Select
        Return retVal
    End Function

    ''' <summary>
    ''' Uses the same fourteen exact names as IsCIBSE2005WeatherFile. Any other text, including a
    ''' name with extra spaces, maps to Unknown.
    ''' </summary>
    Public Function StringToWeatherFile(value As String) As WeatherFileEnum
        value = LCase(value)
        Select Case value
            Case "belfast try"
                Return WeatherFileEnum.Belfast
            Case "birmingham try"
                Return WeatherFileEnum.Birmingham
            Case "cardiff try"
                Return WeatherFileEnum.Cardiff
            Case "edinburgh try"
                Return WeatherFileEnum.Edinburgh
            Case "glasgow try"
                Return WeatherFileEnum.Glasgow
            Case "leeds try"
                Return WeatherFileEnum.Leeds
            Case "london try"
                Return WeatherFileEnum.London
            Case "manchester try"
                Return WeatherFileEnum.Manchester
            Case "newcastle try"
                Return WeatherFileEnum.Newcastle
            Case "norwich try"
                Return WeatherFileEnum.Norwich
            Case "nottingham try"
                Return WeatherFileEnum.Nottingham
            Case "plymouth try"
                Return WeatherFileEnum.Plymouth
            Case "southampton try"
                Return WeatherFileEnum.Southampton
            Case "swindon try"
                Return WeatherFileEnum.Swindon
            Case Else
                Return WeatherFileEnum.Unknown
        End Select
    End Function

    ''' <summary>
    ''' Nothing returns Unknown before LCase runs. Otherwise only the first word of the name is
    ''' matched against the city list.
    ''' </summary>
    Public Function StringToWeatherFile2016(ByVal value As String) As WeatherFileEnum
        If value Is Nothing Then Return WeatherFileEnum.Unknown
        value = LCase(value)
        ' A space takes priority over an underscore. "London_LHR_TRY" becomes "london", but
        ' "leeds_x y" splits on the space into "leeds_x" and maps to Unknown.
        If value.Contains(" ") Then
            value = value.Split(" ")(0)
        ElseIf value.Contains("_") Then
            value = value.Split("_")(0)
        End If

        Select Case value
            Case "belfast"
                Return WeatherFileEnum.Belfast
            Case "birmingham"
                Return WeatherFileEnum.Birmingham
            Case "cardiff"
                Return WeatherFileEnum.Cardiff
            Case "edinburgh"
                Return WeatherFileEnum.Edinburgh
            Case "glasgow"
                Return WeatherFileEnum.Glasgow
            Case "leeds"
                Return WeatherFileEnum.Leeds
            Case "london"
                Return WeatherFileEnum.London
            Case "manchester"
                Return WeatherFileEnum.Manchester
            Case "newcastle"
                Return WeatherFileEnum.Newcastle
            Case "norwich"
                Return WeatherFileEnum.Norwich
            Case "nottingham"
                Return WeatherFileEnum.Nottingham
            Case "plymouth"
                Return WeatherFileEnum.Plymouth
            Case "southampton"
                Return WeatherFileEnum.Southampton
            ' Underscore names have already been cut at their first underscore, so
            ' "Swindon_Brize_Norton" reaches the Select as "swindon" and maps to Swindon through
            ' the next case.
            Case "swindon_brize_norton"
                Return WeatherFileEnum.Swindon
            Case "swindon"
                Return WeatherFileEnum.Swindon
            Case Else
                Return WeatherFileEnum.Unknown
        End Select
    End Function
End Class
