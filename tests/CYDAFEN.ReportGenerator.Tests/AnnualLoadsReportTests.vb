''' <summary>
''' A report job through the report generator's own code: the annual loads report of the sample
''' results, generated without the wizard to a PDF file.
''' </summary>
Public Class AnnualLoadsReportTests

    <Fact>
    Public Sub AnnualLoadsReportOfTheSampleResultsHoldsARowForEachZone()
        Dim dir = Path.Combine(Path.GetTempPath(), "cydafen-rg-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        For Each sample In {"house.tsd", "house.tbd"}
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "samples", sample), Path.Combine(dir, sample))
        Next
        ' The report code takes Windows paths apart at backslashes; Mono maps them (MONO_IOMAP=all).
        Dim tsdPath = Path.Combine(dir, "house.tsd").Replace("/", "\")
        Dim pdfPath = Path.Combine(dir, "annual.pdf")
        Dim files As New List(Of String) From {tsdPath}

        Dim host As New frmHost()
        Dim panel As New pnlTSDAnnualLoads()
        Assert.True(panel.Populate(files))
        Dim zones = panel.model.Single().zones.Values.ToList()
        For Each zone In zones
            zone.export = True
        Next
        reportGlobals.optionsPanel = panel
        host.SetFilesList(files)
        host.ForceGenerate(ReportType.AnnualLoads, pdfPath, OutputType.PDF)

        Dim text As String = Nothing
        Dim waited = Stopwatch.StartNew()
        While text Is Nothing AndAlso waited.Elapsed.TotalSeconds < 120
            Threading.Thread.Sleep(200)
            Try
                If File.Exists(pdfPath) Then text = File.ReadAllText(pdfPath)
            Catch ex As IOException
            End Try
        End While

        Assert.NotNull(text)
        Assert.Contains("[CYDAFEN_ReportGenerator_objAnnual]", text)
        Assert.NotEmpty(zones)
        For Each zone In zones
            Assert.Contains(zone.name & vbTab, text)
        Next
        Directory.Delete(dir, True)
    End Sub

End Class
