''' <summary>
''' Generates a report of the stand-in's sample files through the report generator's own code,
''' without the wizard (frmHost.SetFilesList + ForceGenerate), and reads the report written.
''' </summary>
Module SampleReports

    ''' <summary>The sample results (house.tsd, with its house.tbd and the systems documents systems.tpd and systems_b.tpd) copied to a new folder, as a Windows path.</summary>
    Function CopySamples() As String
        Dim dir = Path.Combine(Path.GetTempPath(), "cydafen-rg-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        For Each sample In {"house.tsd", "house.tbd", "systems.tpd", "systems_b.tpd"}
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "samples", sample), Path.Combine(dir, sample))
        Next
        ' The report code takes Windows paths apart at backslashes; Mono maps them (MONO_IOMAP=all).
        Return Path.Combine(dir, "house.tsd").Replace("/", "\")
    End Function

    ''' <summary>
    ''' The text of the report of the given type (of the results file and any others): the PDF (or
    ''' Excel) file it writes beside the results file, or the page the viewer shows.
    ''' </summary>
    Function Generate(host As frmHost, type As ReportType, tsdPath As String, Optional output As OutputType = OutputType.PDF, Optional otherFiles As String() = Nothing) As String
        Dim outPath = Path.Combine(Path.GetDirectoryName(tsdPath.Replace("\", "/")), If(output = OutputType.XLS, "report.xlsx", "report.pdf"))
        File.Delete(outPath)
        host.SetFilesList({tsdPath}.Concat(If(otherFiles, {})).ToList())
        ' The viewer shows a report once its form is up and the finished run is handled on this thread.
        If output = OutputType.View Then host.Show()
        host.ForceGenerate(type, outPath, output)
        Dim waited = Stopwatch.StartNew()
        While waited.Elapsed.TotalSeconds < 120
            Threading.Thread.Sleep(200)
            If output = OutputType.View Then Application.DoEvents()
            Try
                Dim page = reportGlobals.ReportViewer.Controls(0).Text
                If output = OutputType.View AndAlso page <> "" Then
                    ' Closed as the user closes it; the next report gets a new main panel, as frmHost.Launch gives it.
                    host.Close()
                    reportGlobals.main = New pnlMain()
                    Return page
                End If
                If output <> OutputType.View AndAlso File.Exists(outPath) Then Return File.ReadAllText(outPath)
            Catch ex As IOException
            End Try
        End While
        Return Nothing
    End Function

End Module
