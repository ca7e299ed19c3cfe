''' <summary>
''' Generates a report of the stand-in's sample files through the report generator's own code,
''' without the wizard (frmHost.SetFilesList + ForceGenerate), and reads the PDF written.
''' </summary>
Module SampleReports

    ''' <summary>The sample results (house.tsd, with its house.tbd) copied to a new folder, as a Windows path.</summary>
    Function CopySamples() As String
        Dim dir = Path.Combine(Path.GetTempPath(), "cydafen-rg-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        For Each sample In {"house.tsd", "house.tbd"}
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "samples", sample), Path.Combine(dir, sample))
        Next
        ' The report code takes Windows paths apart at backslashes; Mono maps them (MONO_IOMAP=all).
        Return Path.Combine(dir, "house.tsd").Replace("/", "\")
    End Function

    ''' <summary>The text of the PDF the report of the given type writes beside the results file.</summary>
    Function Generate(host As frmHost, type As ReportType, tsdPath As String) As String
        Dim pdfPath = Path.Combine(Path.GetDirectoryName(tsdPath.Replace("\", "/")), "report.pdf")
        host.SetFilesList(New List(Of String) From {tsdPath})
        host.ForceGenerate(type, pdfPath, OutputType.PDF)
        Dim waited = Stopwatch.StartNew()
        While waited.Elapsed.TotalSeconds < 120
            Threading.Thread.Sleep(200)
            Try
                If File.Exists(pdfPath) Then Return File.ReadAllText(pdfPath)
            Catch ex As IOException
            End Try
        End While
        Return Nothing
    End Function

End Module
