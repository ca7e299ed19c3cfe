' The wizard keeps its state in reportGlobals, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The wizard (frmHost) shown and driven page by page through its Next button, as a user goes
''' from the report list through the files, options and output pages.
''' </summary>
Public Class HostFlowTests

    <Fact>
    Public Sub AnnualLoadsThroughTheWizardPagesWritesTheReportOfTheChosenResults()
        Dim tsdPath = CopySamples()
        Dim pdfPath = Path.Combine(Path.GetDirectoryName(tsdPath.Replace("\", "/")), "wizard.pdf")
        Dim host = FilesPage(ReportType.AnnualLoads)
        Row(host, 0).SubItems(1).Text = tsdPath

        Assert.Equal(0, ClickNext(host))
        Dim zones = Find(Of CYDAFEN.Controls.Tree.TreeViewAdv)(host, "tvwZones")
        zones.SelectedNode = zones.AllNodes.First()
        ' The file's zones dragged into the report.
        Dim report = Find(Of Control)(host, "tvwReportZones")
        report.GetType().GetMethod("OnDragDrop", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(report, {New DragEventArgs(Nothing, 0, 0, 0, DragDropEffects.Move, DragDropEffects.Move)})
        Assert.Equal(0, ClickNext(host))
        Find(Of RadioButton)(host, "radPDF").Checked = True
        Find(Of TextBox)(host, "txtPDF").Text = pdfPath
        ClickNext(host)

        Dim waited = Stopwatch.StartNew()
        Do Until File.Exists(pdfPath) OrElse waited.Elapsed.TotalSeconds > 60
            Application.DoEvents()
            Threading.Thread.Sleep(100)
        Loop
        Dim text = File.ReadAllText(pdfPath)
        Assert.Contains("FilePath = " & tsdPath, text)
        For Each zone In {"Bedroom", "Living room/Kitchen", "Corridor"}
            Assert.Contains(vbLf & zone & vbTab, text)
        Next
    End Sub

    <Fact>
    Public Sub NextOnTheFilesPageWithNoFileSaysSoAndStays()
        Dim host = FilesPage(ReportType.AnnualLoads)

        Assert.Equal(1, ClickNext(host))

        Assert.Same(host, Find(Of ListView)(host, "lvwFiles").FindForm())
        host.Close()
    End Sub

    <Fact>
    Public Sub NextOnTheFilesPageWithAFileThatCannotBeOpenedSaysSoAndStays()
        Dim notResults = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".tsd")
        File.WriteAllText(notResults, "not a results file")
        Dim host = FilesPage(ReportType.AnnualLoads)
        Row(host, 0).SubItems(1).Text = notResults

        Assert.Equal(1, ClickNext(host))

        Assert.Same(host, Find(Of ListView)(host, "lvwFiles").FindForm())
        host.Close()
    End Sub

    ''' <summary>
    ''' Launched by the results viewer at the files page of the annual loads, a file that cannot be
    ''' opened is refused, and the viewer's own document stays handed over.
    ''' </summary>
    <Fact>
    Public Sub HostLaunchedFilesPageKeepsTheHostsDocumentWhenAFileCannotBeOpened()
        Dim active As New TSD.TSDDocument()
        reportGlobals.tsdDoc = active
        Dim host As New frmHost()
        Dim shown = 0
        Dim onPage As New Timer With {.Interval = 100}
        AddHandler onPage.Tick, Sub()
                                    onPage.Stop()
                                    shown = ClickNext(host)
                                    host.Close()
                                End Sub
        onPage.Start()
        Try
            host.LaunchReport(LaunchClient.ResultsViewer, ReportType.AnnualLoads)

            Assert.Equal(1, shown)
            Assert.Same(active, reportGlobals.tsdDoc)
        Finally
            reportGlobals.tsdDoc = Nothing
            reportGlobals.ClientField = LaunchClient.TasManager
        End Try
    End Sub

    ''' <summary>The wizard shown, on the files page of the given report.</summary>
    Private Shared Function FilesPage(type As ReportType) As frmHost
        Dim host As New frmHost()
        host.Show()
        ClickNext(host)
        Find(Of ListView)(host, "lvwReports").Items.Cast(Of ListViewItem)().First(Function(i) i.Text = ReportName(type)).Selected = True
        ClickNext(host)
        Return host
    End Function

    ''' <summary>Clicks Next; returns how many message boxes the wizard showed meanwhile (each is closed).</summary>
    Private Shared Function ClickNext(host As frmHost) As Integer
        Dim shown = 0
        Dim closer As New Timer With {.Interval = 100}
        AddHandler closer.Tick, Sub()
                                    For Each box In Application.OpenForms.Cast(Of Form)().Where(Function(f) TypeOf f IsNot frmHost).ToList()
                                        shown += 1
                                        box.Close()
                                    Next
                                End Sub
        closer.Start()
        Find(Of Button)(host, "btnNext").PerformClick()
        closer.Stop()
        Return shown
    End Function

    Private Shared Function Row(host As frmHost, index As Integer) As ListViewItem
        Return Find(Of ListView)(host, "lvwFiles").Items(index)
    End Function

    Private Shared Function Find(Of T As Control)(host As frmHost, name As String) As T
        Return CType(host.Controls.Find(name, True).First(), T)
    End Function

End Class
