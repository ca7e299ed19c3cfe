Public Class ReportJobTests

    <Fact>
    Public Sub AnnualLoadsReportOfTheSampleResultsHoldsARowForEachZone()
        Dim tsdPath = CopySamples()
        Dim host As New frmHost()
        Dim panel As New pnlTSDAnnualLoads()
        Assert.True(panel.Populate(New List(Of String) From {tsdPath}))
        Dim zones = panel.model.Single().zones.Values.ToList()
        For Each zone In zones
            zone.export = True
        Next
        reportGlobals.optionsPanel = panel

        Dim text = Generate(host, ReportType.AnnualLoads, tsdPath)

        Assert.Contains("[CYDAFEN_ReportGenerator_objAnnual]", text)
        Assert.NotEmpty(zones)
        For Each zone In zones
            Assert.Contains(zone.name & vbTab, text)
        Next
    End Sub

    ''' <summary>
    ''' The sample bedroom is occupied all 3285 night hours and 26 °C or warmer in 52 of them, over
    ''' the 1% limit of 32, so it fails though no summer hour is 1 K over the adaptive maximum; the
    ''' mechanically ventilated living room fails with 2968 of 4584 occupied hours at 26 °C or more.
    ''' </summary>
    <Fact>
    Public Sub DomesticOverheatingReportFailsTheBedroomOnItsNightHoursAndTheMechanicallyVentilatedRoom()
        Dim tsdPath = CopySamples()
        Dim host As New frmHost()
        Dim model As New Dictionary(Of String, pnlDomOverheat.ZoneItem)
        For Each zone In {New pnlDomOverheat.ZoneItem With {.name = "Bedroom", .guid = "8f0c2a51-3a6e-4d0b-9b7e-1c2d3e4f5a61", .roomUseInt = 0, .systemTypeInt = 0, .export = True},
                          New pnlDomOverheat.ZoneItem With {.name = "Living room/Kitchen", .guid = "8f0c2a51-3a6e-4d0b-9b7e-1c2d3e4f5a62", .roomUseInt = 1, .systemTypeInt = 1, .export = True}}
            model.Add(zone.guid, zone)
        Next
        reportGlobals.args = New pnlDomOverheatArgClass With {.model = model, .selectedCatInt = 1}

        Dim rows = Generate(host, ReportType.DomesticOverheating_2017, tsdPath).Split({vbLf}, StringSplitOptions.None)

        Dim bedroom = rows(Array.IndexOf(rows, "[CYDAFEN_ReportGenerator_ObjDFESNatVent]") + 1).Split(vbTab)
        Assert.Equal({"Bedroom", "1530", "40", "0"}, bedroom.Take(4))
        Assert.Equal({"Fail", "3285", "32", "52"}, {bedroom(8), bedroom(15), bedroom(16), bedroom(17)})
        Dim living = rows(Array.IndexOf(rows, "[CYDAFEN_ReportGenerator_objDomOverheatMechVent]") + 1).Split(vbTab)
        Assert.Equal({"Living room/Kitchen", "False", "Fail", "Living room or kitchen", "137", "4584", "2968"}, living.Take(7))
    End Sub

End Class
