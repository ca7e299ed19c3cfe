' Builds a window group report from a building simulation file and its 3D model, and parses
' tab-separated result files. CreateWindowGroupReport reuses the module's loaded documents or
' opens its own. It then gathers window groups, scales their images, reads window constructions,
' computes area-weighted U-values and converts values to display units. Finally it fills the
' report data source and parameters and serializes the exported model items to XML, reporting
' progress through genThread. createTM59Report stores the worker and hands off to the overheating
' report, and ParseResultCSV turns each data row into an objTPDCompare.
Imports System.ComponentModel
Imports System.IO
Imports System.Resources
Imports CYDAFEN.Controls
Imports TAS3D
Imports TasConv
Imports System.Linq
Imports System.Environment
Imports CYDAFEN.ReportGenerator.Data
Imports System.Collections.ObjectModel
Imports System.Data

Partial Public Module reportGlobals

    ''' <summary>
    ''' Report_WindowGroupReport
    ''' </summary>
    ''' <param name="filepath">TBD file path</param>
    Public Function CreateWindowGroupReport(filepath As String)

        ' Clearing first stops data sources and parameters from an earlier report mixing with this
        ' one's.
        ClearDataSources()
        ClearParameters()

        Dim progressPct As Double = 5.0

        Dim WGRArgs As pnlWindowGroupReportArgClass
        ' args is module-level state; any other argument type ends the report with a localized
        ' error.
        WGRArgs = TryCast(args, pnlWindowGroupReportArgClass)
        If WGRArgs Is Nothing Then
            Throw New Exception(RM.GetString("UnexpectedErrorGettingArgs"))
        End If

        'open the TBD and T3D
        Dim openTbd As TBD.TBDDocument = tbdDoc
        ' Documents already loaded are reused; when none is loaded, this function opens its own
        ' copy and the Finally block closes it.
        Dim openT3d As TAS3D.T3DDocument = t3dDoc
        Try
        If tbdDoc Is Nothing Then
            openTbd = Nothing
            ' Only creating the document object goes through Retry.RetryAction; the open call
            ' after it is not retried.
            Retry.RetryAction(New Action(Sub()
                                             openTbd = New TBD.TBDDocument
                                         End Sub), 5, 100)
            openTbd.open(filepath)
        End If

        If t3dDoc Is Nothing Then
            openT3d = Nothing
            Retry.RetryAction(New Action(Sub()
                                             openT3d = New TAS3D.T3DDocument
                                         End Sub), 5, 100)
            ' The model path is read from the TBD building, so the TBD must already be open here,
            ' whether loaded or opened above.
            openT3d.Open(openTbd.Building.path3DFile)

            ' A model path still Nothing after Open is taken to mean the model file could not be
            ' found.
            If openT3d.filePath = Nothing Then
                Throw New Exception(RM.GetString("WindowGroupReport_T3DFileNotFound"))
            End If
        End If
        ' Progress goes 5, 15, 30, 50, 70, 75, 85 and then 95 when the XML is written.
        progressPct += 10D
        genThread.ReportProgress(progressPct)


        'get window data from T3D
        Dim windowGroups As New List(Of objWindowGroup)
        ' windowGroups is filled in place; later steps add to the same objects.
        getWindowGroupDataFromT3D(openT3d, windowGroups, WGRArgs.model)
        progressPct += 15D
        genThread.ReportProgress(progressPct)


        'resize the window group images so they all have the same width
        createWindowGroupBitmaps(windowGroups)
        progressPct += 20D
        genThread.ReportProgress(progressPct)

        'get the window construction (includes all the properties for this window including: U-Value, G-Value, etc)
        Dim windowConstructions As New Dictionary(Of String, objConstructionForWindow)
        getWindowDataFromTBD(openTbd, windowGroups, windowConstructions)
        progressPct += 20D
        genThread.ReportProgress(progressPct)

        'perform all the area specific calcs needed (weighted averages, etc)
        CalculateAreaWeightedUValue(windowGroups)
        progressPct += 5D
        genThread.ReportProgress(progressPct)

        'convert everything to the proper units for reporting
        Dim areaUnit As TasUnit = New TasUnit
        ' One unit object per quantity is reused: SetSIVal loads an SI value and GetDisplayVal
        ' returns it in the user's display units.
        areaUnit.Init(0, TasUnitType.tutArea)

        Dim UValueUnit As TasUnit = New TasUnit
        UValueUnit.Init(0, TasUnitType.tutUValue)


        For Each windowgroup As objWindowGroup In windowGroups
            areaUnit.SetSIVal(windowgroup.TotalWindowArea)
            ' Group totals are replaced in place, but window values go to separate ReportedValue
            ' properties, so the windows keep their SI values.
            windowgroup.TotalWindowArea = areaUnit.GetDisplayVal()

            UValueUnit.SetSIVal(windowgroup.AreaWeightedUValue)
            windowgroup.AreaWeightedUValue = UValueUnit.GetDisplayVal()

            For Each windowData As objWindow In windowgroup.GetWindows
                areaUnit.SetSIVal(windowData.PaneArea)
                windowData.PaneAreaReportedValue = areaUnit.GetDisplayVal()

                areaUnit.SetSIVal(windowData.FrameArea)
                windowData.FrameAreaReportedValue = areaUnit.GetDisplayVal()

                UValueUnit.SetSIVal(windowData.PaneUValue)
                windowData.PaneUValueReportedValue = UValueUnit.GetDisplayVal()

                UValueUnit.SetSIVal(windowData.FrameUValue)
                windowData.FrameUValueReportedValue = UValueUnit.GetDisplayVal()
            Next
        Next


        'Create the TBD window data
        AddDataSource("CYDAFEN_ReportGenerator_objWindow")
        For Each windowgroup As objWindowGroup In windowGroups
            For Each windowData As objWindow In windowgroup.GetWindows
                ' Windows from every group are flattened into one data source, in group order.
                AddDataSourceItem(1, windowData) 'windows in a group
            Next
        Next
        progressPct += 10D
        genThread.ReportProgress(progressPct)

        AddParameter("ReportName", RM.GetString("ReportName_WindowGroupReport"))

        Dim separator(0) As Char
        separator(0) = "/"c
        ' Example: "C:\proj\a.tbd" becomes "C:/proj/a.tbd", and the last piece after splitting on
        ' "/" is "a.tbd".
        AddParameter("FileName", filepath.Replace("\", "/").Split(separator).Last)
        AddParameter("FilePath", filepath)

        'title column parameters
        AddParameter("TotalAreaWindowGroup", FmtStr("WindowGroupReport_TotalAreaWindowGroup", areaUnit.GetUnitString))
        AddParameter("AreaWeightedUValue", FmtStr("WindowGroupReport_AreaWeightedUValue", UValueUnit.GetUnitString))
        AddParameter("WindowPlacement", RM.GetString("WindowGroupReport_WindowPlacement"))
        AddParameter("Window", RM.GetString("WindowGroupReport_Window"))
        AddParameter("ConstructionName", RM.GetString("WindowGroupReport_ConstructionName"))
        AddParameter("ConstructionType", RM.GetString("WindowGroupReport_ConstructionType"))
        AddParameter("Area", FmtStr("WindowGroupReport_Area", areaUnit.GetUnitString))
        AddParameter("UValue", FmtStr("WindowGroupReport_UValue", UValueUnit.GetUnitString))
        AddParameter("LT", RM.GetString("WindowGroupReport_LT"))
        AddParameter("LR", RM.GetString("WindowGroupReport_LR"))
        AddParameter("GValue", RM.GetString("WindowGroupReport_GValue"))
        AddParameter("Pane", RM.GetString("WindowGroupReport_Pane"))
        AddParameter("Frame", RM.GetString("WindowGroupReport_Frame"))
        AddParameter("Notification", RM.GetString("WindowGroupReport_Notification"))

        dim exportWindowReportWindowItemsList = new List(of pnlWindowGroupReport.WindowItem)()
        ' Only model entries flagged for export are written to the XML.
        For each windowReportWindowItem as pnlWindowGroupReport.WindowItem in WGRArgs.model.Values
            If windowReportWindowItem.export Then
                exportWindowReportWindowItemsList.Add(windowReportWindowItem)
            End If
        Next

        Dim windowItems = New WindowGroupReportXMLItem() with {
            .WindowReportWindowItemList = exportWindowReportWindowItemsList
        }

        ' On failure the function returns False and progress stays at 85.
        If Not CreateXML(windowItems, GetType(WindowGroupReportXMLItem), "WindowGroupReportXMLItem", filepath, "WGR.xml", ".tbd") Then
            CreateWindowGroupReport = False
        Else
            progressPct = 95D
            genThread.ReportProgress(progressPct)
            CreateWindowGroupReport = True
        End If
        Finally
            ' Documents opened here are closed again; loaded documents are left open.
            If tbdDoc Is Nothing AndAlso openTbd IsNot Nothing Then
                ' Only documents opened by this function are closed.
                openTbd.close()
            End If
            If t3dDoc Is Nothing AndAlso openT3d IsNot Nothing Then
                openT3d.Close()
            End If
        End Try

    End Function

    ''' <summary>
    ''' Report_TM59
    ''' </summary>
    ''' <param name="bWorker"></param>
    ''' <returns></returns>
    Public Function createTM59Report(ByRef bWorker As BackgroundWorker)
        ' The worker is kept in a module field before the overheating report runs.
        TM59BWorker = bWorker
        Return CreateDomOverheatReport(TM59BWorker)
    End Function

    ''' <summary>
    ''' Reads toplevel result.csv from TPD, convert data to list of object
    ''' </summary>
    ''' <param name="path"></param>
    ''' <param name="name"></param>
    ''' <returns></returns>
    Private Function ParseResultCSV(path As String, name As String) As Collection(Of objTPDCompare)
        Dim TPDResult As New Collection(Of objTPDCompare)
        Dim sr As StreamReader = File.OpenText(path)
        Dim lines As New Collection(Of String)
        ' The first line is read as a header and dropped.
        Dim header As String = sr.ReadLine()

        While Not sr.EndOfStream
            lines.Add(sr.ReadLine())
        End While
        sr.Close()

        For Each line As String In lines
            ' Rows are split on tabs, not commas. Column 0 is the time as text and columns 1 to 5
            ' are heating, cooling, auxiliary, equipment and lighting. A row with fewer than six
            ' fields fails on indexing, and CDbl parses by the current culture.
            Dim data As String() = line.Split(vbTab) ' resolve problems with reading in csv format
            Dim Result As New objTPDCompare()
            ' Every row gets the same name argument, which labels which result set it came from.
            Result.Name = name
            Result.Time = data(0)
            Result.Heating = CDbl(data(1))
            Result.Cooling = CDbl(data(2))
            Result.Auxiliary = CDbl(data(3))
            Result.Equipment = CDbl(data(4))
            Result.Lighting = CDbl(data(5))
            TPDResult.Add(Result)
        Next

        Return TPDResult
    End Function

End Module
