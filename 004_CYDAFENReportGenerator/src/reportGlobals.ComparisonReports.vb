' Builds the data sources and parameters for three comparison reports: a system comparison across
' project files, a proposed-versus-baseline consumption or carbon comparison, and a
' proposed-versus-baseline cost comparison. Each builder resets the module's shared data sources
' and parameters, sets TypeField, and then feeds ReportViewer's local report. The builders open
' each file in FilesList read-only, pull its results, and release the document before opening the
' next. Exported CSV files go to the temp folder and are recorded in tempFileList. The NPO
' builders read FilesList positionally: entry 0 is the proposed design and the next four are
' baselines.
Imports TPD
Imports TBD
Imports TSD
Imports TAS3D
Imports TasConv
Imports CYDAFEN.Controls
Imports CYDAFEN.ReportGenerator.reportEnums
Imports CYDAFEN.ReportGenerator.reportFuncs
Imports System.IO
Imports System.Collections.ObjectModel
Imports System.Reflection
Imports System.Windows.Forms
Imports Microsoft.Reporting.WinForms

Partial Public Module reportGlobals

#Region "Public Declarations"

#End Region

    ''' <summary>
    ''' Exports the open document's results and each comparison file's results to CSV, then parses
    ''' them. The first file's rows become benchmark totals (BM_*) and the rest become comparison
    ''' totals (CP_*). Every parsed row is also added as a data-source item. Always returns True.
    ''' </summary>
    Private Function CreateComparisonReport(ByVal projectFilePath As String, ByVal type As ReportType) As Boolean
        Dim iResultType As Integer = 1
        Dim ReportName As String = ""
        ' The report type picks both the result-type code passed to GetResultCSV and the localized
        ' report title. Any other type keeps code 1 and an empty title.
        Select Case type
            Case ReportType.TPDComparisonCarbon
                iResultType = 6
                ReportName = RM.GetString("SCR_SystemCarbonComparison")
            Case ReportType.TPDComparisonConsumption
                iResultType = 4
                ReportName = RM.GetString("SCR_SystemConsumptionComparison")
            Case ReportType.TPDComparisonDemand
                iResultType = 3
                ReportName = RM.GetString("SCR_SystemDemandComparison")
        End Select

        ' Clears the shared state left by any earlier report, so stale parameters or rows cannot
        ' leak into this one.
        tempFileList.Clear()
        ClearDataSources()
        ClearParameters()
        TypeField = ReportType.TPDComparisonConsumption
        ReportViewer.LocalReport.ReportEmbeddedResource = "CYDAFEN.ReportGenerator.rptTPDComparison.rdlc"

        ' The main file is added to tempFileList first, so the parsing loop below treats index 0
        ' as the benchmark.
        Dim fmain As String = Path.GetTempPath & "report_main.csv"
        tempFileList.Add(fmain)
        ' Exports from tpdDoc, the document already open in the module, rather than from a
        ' FilesList entry.
        tpdDoc.EnergyCentre.GetResultCSV(fmain, iResultType, CType(3, TPD.tpdResultsPeriod), 0, 0)
        Dim count As Integer = 1
        For Each prjfile In FilesList
            ' Under TasManager the first FilesList entry is skipped. Only the counter advances, so
            ' temp names begin at report_comp2.
            If (ClientField = LaunchClient.TasManager And count = 1) Then
                count += 1
                Continue For
            End If
            ' A separate read-only document is opened for each comparison file and released right
            ' after its CSV is written.
            Dim temphc As New TPDDocClass
            temphc.OpenReadOnly(prjfile)
            ' The counter gives each comparison file its own temp name. Fixed names mean a later
            ' call overwrites these files.
            Dim ftemp As String = Path.GetTempPath & "report_comp" & count.ToString & ".csv"

            temphc.EnergyCentre.GetResultCSV(ftemp, iResultType, CType(3, TPD.tpdResultsPeriod), 0, 0)
            tempFileList.Add(ftemp)
            ClearCOMObject(temphc)
            count += 1
        Next
        'parse file to List of List of object
        Dim AllFile As New Collection(Of Collection(Of objTPDCompare))
        ' The counter is reused here, where 0 marks the benchmark file and anything higher marks a
        ' comparison file.
        count = 0
        Dim dbHeating As Double
        Dim dbCooling As Double
        Dim dbAuxiliary As Double
        Dim dbEquipment As Double
        Dim dbLighting As Double
        For Each f As String In tempFileList
            Dim TimeField As String = "Benchmark"
            If count > 0 Then TimeField = "Comparison"
            ' The label passed here tags every parsed row as either Benchmark or Comparison, so
            ' the report can tell the two groups apart.
            AllFile.Add(ParseResultCSV(f, TimeField))

            If count = 0 Then
                'benchmark vars
                dbHeating = 0
                dbCooling = 0
                dbAuxiliary = 0
                dbEquipment = 0
                dbLighting = 0
                ' Benchmark totals are sums over every parsed row of the first file only.
                For Each tpdc In AllFile.First
                    dbHeating += tpdc.Heating
                    dbCooling += tpdc.Cooling
                    dbAuxiliary += tpdc.Auxiliary
                    dbEquipment += tpdc.Equipment
                    dbLighting += tpdc.Lighting
                Next
                AddParameter("BM_Heating", dbHeating)
                AddParameter("BM_Cooling", dbCooling)
                AddParameter("BM_Auxiliary", dbAuxiliary)
                AddParameter("BM_Equipment", dbEquipment)
                AddParameter("BM_Lighting", dbLighting)
                ' The accumulators are zeroed after the BM_ parameters are written, so the
                ' comparison sums start from zero.
                dbHeating = 0
                dbCooling = 0
                dbAuxiliary = 0
                dbEquipment = 0
                dbLighting = 0
            Else
                ' The totals accumulate across every comparison file and are averaged below: heating
                ' of 100 in one file and 120 in another gives CP_Heating 110.
                For Each tpdc In AllFile.Last
                    dbHeating += tpdc.Heating
                    dbCooling += tpdc.Cooling
                    dbAuxiliary += tpdc.Auxiliary
                    dbEquipment += tpdc.Equipment
                    dbLighting += tpdc.Lighting
                Next
            End If
            count += 1
        Next
        'add defualts for extra column data
        If count > 2 Then
            AddParameter("FileName2", "90.1 Baseline Average")
            dbHeating /= (count - 1)
            dbCooling /= (count - 1)
            dbAuxiliary /= (count - 1)
            dbEquipment /= (count - 1)
            dbLighting /= (count - 1)
        Else
            ' Converts backslashes to slashes and keeps the last segment. For example, "dir\b.tpd"
            ' becomes "b.tpd".
            AddParameter("FileName2", FilesList.Last.Replace("\", "/").Split("/").Last)
        End If
        AddParameter("CP_Heating", dbHeating)
        AddParameter("CP_Cooling", dbCooling)
        AddParameter("CP_Auxiliary", dbAuxiliary)
        AddParameter("CP_Equipment", dbEquipment)
        AddParameter("CP_Lighting", dbLighting)
        ' Rows from the benchmark and every comparison file all go into this single source, added
        ' in file order.
        AddDataSource("CYDAFEN_ReportGenerator_objTPDCompare")
        For Each fList In AllFile
            For Each tpdc In fList
                AddDataSourceItem(1, tpdc)
            Next
        Next
        AddParameter("ReportName", ReportName)
        AddParameter("FilePath", projectFilePath)
        ' The report's FileName is just the last path segment of projectFilePath.
        AddParameter("FileName", projectFilePath.Replace("\", "/").Split("/").Last)

        Return True

    End Function

    ''' <summary>
    ''' Requires at least five FilesList entries: index 0 is the proposed design, and 1 to 4 are the
    ''' baselines at 0, 90, 180 and 270. Builds twelve monthly proposed-versus-average rows, one
    ''' annual row per file plus the average, and one improvement row.
    ''' </summary>
    Private Function CreateNPOComparisonReport(ByVal projectFilePath As String, ByVal type As ReportType, ByVal bArea As Boolean)
        tempFileList.Clear()
        ClearDataSources()
        ClearParameters()
        ' TypeField starts as the consumption type and is switched to the US-units variant below
        ' when that case applies.
        TypeField = ReportType.NPOComparisonConsumption

        ' The data sources are registered in this order, and the numeric index later passed to
        ' AddDataSourceItem (1, 2 or 3) follows that same order.
        AddDataSource("CYDAFEN_ReportGenerator_objNPOCompBaseline")
        AddDataSource("CYDAFEN_ReportGenerator_objNPOAnnualCompare")
        AddDataSource("CYDAFEN_ReportGenerator_objNPOImprovement")

        'Parse each file to objNPOMonthCompBaseline and objNPOAnnualCompare
        Dim ReportName As String = ""
        Dim ta As TPDDoc = Nothing
        Dim tr As WrResultSet = Nothing
        Dim tacv As New TasConverter
        Dim filename As String = Nothing
        Dim resultsField As TPD.tpdResultVectorType
        Dim consumptionUnit As String = Nothing
        Dim consumptionUnit2 As String = Nothing

        ' Keyed by the localized display name, which later lets the proposed entry be looked up by
        ' its resource string.
        Dim AllAnnual As New Dictionary(Of String, objNPOAnnualCompare)

        ' Carbon and consumption types select different result vectors. The per-area variants
        ' share their base type's vector, and the area split is driven by bArea instead.
        Select Case type
            Case ReportType.NPOComparisonCarbon, ReportType.NPOComparisonCarbonPerArea
                ReportName = RM.GetString("NPO_ProposedBaselineCarbonComparison")
                resultsField = CType(11, TPD.tpdResultVectorType)
            Case ReportType.NPOComparisonConsumption, ReportType.NPOComparisonConsumptionPerArea
                ReportName = RM.GetString("NPO_ProposedBaselineConsumptionComparison")
                resultsField = CType(7, TPD.tpdResultVectorType)
        End Select

        If bArea Then
            ReportName = ReportName & " " & RM.GetString("NPO_ByArea")
        End If

        Dim i As Integer
        ' Processes exactly five files in a fixed order. The Case index decides both the display
        ' name and the Baseline parameter set for each file.
        For i = 0 To 4
            ta = Nothing
            ' Document creation goes through RetryAction, and ta is cleared first so no earlier
            ' document is reused.
            RetryAction(Sub() ta = New TPDDocClass, 5, 100)
            ta.OpenReadOnly(FilesList.Item(i))
            Select Case i
                Case 0
                    filename = RM.GetString("NPO_Proposed")
                Case 1
                    filename = RM.GetString("NPO_Baseline0")
                    AddParameter("Baseline0", FilesList.Item(i).Replace("\", "/").Split("/").Last)
                Case 2
                    filename = RM.GetString("NPO_Baseline90")
                    AddParameter("Baseline90", FilesList.Item(i).Replace("\", "/").Split("/").Last)
                Case 3
                    filename = RM.GetString("NPO_Baseline180")
                    AddParameter("Baseline180", FilesList.Item(i).Replace("\", "/").Split("/").Last)
                Case 4
                    filename = RM.GetString("NPO_Baseline270")
                    AddParameter("Baseline270", FilesList.Item(i).Replace("\", "/").Split("/").Last)
            End Select

            ' bArea is passed straight to GetResultSet, so per-area values come from the result
            ' set itself.
            tr = ta.EnergyCentre.GetResultSet(CType(3, TPD.tpdResultsPeriod), bArea, 0, 0, Nothing)
            Dim ca As New objNPOAnnualCompare
            ca.Name = filename
            ' Carbon uses one vector and copies its unit into both unit fields. Consumption
            ' extracts two vectors into the same object, each with its own unit.
            If resultsField <> CType(7, TPD.tpdResultVectorType) Then
                NPOMethods.ExtractMonthlyResults(tr, resultsField, ca, consumptionUnit)
                consumptionUnit2 = consumptionUnit
            Else
                NPOMethods.ExtractMonthlyResults(tr, CType(8, TPD.tpdResultVectorType), ca, consumptionUnit2)
                NPOMethods.ExtractMonthlyResults(tr, CType(9, TPD.tpdResultVectorType), ca, consumptionUnit)
            End If
            ' Dictionary.Add throws if two display names resolve to the same string.
            AllAnnual.Add(filename, ca)
            ' Disposes the result set before the document is released, so nothing refers back to
            ' the released document.
            tr.Dispose()
            ClearCOMObject(ta)
        Next

        ' The average is computed from the dictionary as it stands, before it is added. It
        ' therefore never includes itself.
        Dim averageBaseline As New objNPOAnnualCompare
        averageBaseline.Name = RM.GetString("NPO_BaselineAverage")
        averageBaseline.AverageBaselineMonthlyResults(AllAnnual)
        AllAnnual.Add(averageBaseline.Name, averageBaseline)

        ' The proposed object is found by the same resource key used when it was stored for i = 0.
        Dim proposedObj As objNPOAnnualCompare = AllAnnual(RM.GetString("NPO_Proposed"))
        ' Each monthly row pairs one month of the proposed object (flag True) with the same month
        ' of the average (flag False).
        For month As Integer = 1 To 12
            Dim compObject As New objNPOMonthCompBaseline
            compObject.AddMonthResults(proposedObj, month, True)
            compObject.AddMonthResults(averageBaseline, month, False)
            AddDataSourceItem(1, compObject)
        Next

        Dim improvement As New objNPOImprovement
        ' Only consumption types take this branch when GetGeneralSystem returns 1. Each
        ' improvement is 100 × (1 − proposed ÷ average baseline). For example, a proposed 80
        ' against an average of 100 gives 20, and a proposed 120 gives −20. A zero average leaves
        ' that improvement at its default, which avoids dividing by zero.
        If tacv.GetGeneralSystem = 1 AndAlso (type = ReportType.NPOComparisonConsumption Or type = ReportType.NPOComparisonConsumptionPerArea) Then
            ' Switching TypeField here selects the US-units report layout for this branch.
            TypeField = ReportType.NPOComparisonConsumptionUSUnits
            AddParameter("ReportThermalConsumption", RM.GetString("NPOC_ReportThermConsumption"))
            AddParameter("ReportElecConsumption", RM.GetString("NPOC_ReportElectricalConsumption"))
            'ELECTRICAL_HEATING
            If averageBaseline.AnnualElectricalHeating <> 0 Then improvement.ElectricalHeatingImprovement = 100 * (1 - (proposedObj.AnnualElectricalHeating / averageBaseline.AnnualElectricalHeating))
            'ELECTRICAL_COOLING
            If averageBaseline.AnnualElectricalCooling <> 0 Then improvement.ElectricalCoolingImprovement = 100 * (1 - (proposedObj.AnnualElectricalCooling / averageBaseline.AnnualElectricalCooling))
            'ELECTRICAL_AUXILIARY
            If averageBaseline.AnnualElectricalAuxiliary <> 0 Then improvement.ElectricalAuxImprovement = 100 * (1 - (proposedObj.AnnualElectricalAuxiliary / averageBaseline.AnnualElectricalAuxiliary))
            'ELECTRICAL_EQUIPMENT
            If averageBaseline.AnnualElectricalEquipment <> 0 Then improvement.ElectricalEquipImprovement = 100 * (1 - (proposedObj.AnnualElectricalEquipment / averageBaseline.AnnualElectricalEquipment))
            'ELECTRICAL_LIGHTING
            If averageBaseline.AnnualElectricalLighting <> 0 Then improvement.ElectricalLightingImprovement = 100 * (1 - (proposedObj.AnnualElectricalLighting / averageBaseline.AnnualElectricalLighting))
            'Electrical Total
            If averageBaseline.AnnualElectricalTotal <> 0 Then improvement.ElectricalTotalImprovement = 100 * (1 - (proposedObj.AnnualElectricalTotal / averageBaseline.AnnualElectricalTotal))

            'THERMAL_HEATING
            If averageBaseline.AnnualThermalHeating <> 0 Then improvement.ThermalHeatingImprovement = 100 * (1 - (proposedObj.AnnualThermalHeating / averageBaseline.AnnualThermalHeating))
            'THERMAL_COOLING
            If averageBaseline.AnnualThermalCooling <> 0 Then improvement.ThermalCoolingImprovement = 100 * (1 - (proposedObj.AnnualThermalCooling / averageBaseline.AnnualThermalCooling))
            'THERMAL_AUXILIARY
            If averageBaseline.AnnualThermalAuxiliary <> 0 Then improvement.ThermalAuxImprovement = 100 * (1 - (proposedObj.AnnualThermalAuxiliary / averageBaseline.AnnualThermalAuxiliary))
            'THERMAL_EQUIPMENT
            If averageBaseline.AnnualThermalEquipment <> 0 Then improvement.ThermalEquipImprovement = 100 * (1 - (proposedObj.AnnualThermalEquipment / averageBaseline.AnnualThermalEquipment))
            'THERMAL_LIGHTING
            If averageBaseline.AnnualThermalLighting <> 0 Then improvement.ThermalLightingImprovement = 100 * (1 - (proposedObj.AnnualThermalLighting / averageBaseline.AnnualThermalLighting))
            'Thermal Total
            If averageBaseline.AnnualThermalTotal <> 0 Then improvement.ThermalTotalImprovement = 100 * (1 - (proposedObj.AnnualThermalTotal / averageBaseline.AnnualThermalTotal))
        Else
            'HEATING
            If averageBaseline.AnnualHeating <> 0 Then improvement.HeatingImprovement = 100 * (1 - (proposedObj.AnnualHeating / averageBaseline.AnnualHeating))
            'COOLING
            If averageBaseline.AnnualCooling <> 0 Then improvement.CoolingImprovement = 100 * (1 - (proposedObj.AnnualCooling / averageBaseline.AnnualCooling))
            'AUXILIARY
            If averageBaseline.AnnualAuxiliary <> 0 Then improvement.AuxImprovement = 100 * (1 - (proposedObj.AnnualAuxiliary / averageBaseline.AnnualAuxiliary))
            'EQUIPMENT
            If averageBaseline.AnnualEquipment <> 0 Then improvement.EquipImprovement = 100 * (1 - (proposedObj.AnnualEquipment / averageBaseline.AnnualEquipment))
            'LIGHTING
            If averageBaseline.AnnualLighting <> 0 Then improvement.LightingImprovement = 100 * (1 - (proposedObj.AnnualLighting / averageBaseline.AnnualLighting))
            'Total
            If averageBaseline.AnnualTotal <> 0 Then improvement.TotalImprovement = 100 * (1 - (proposedObj.AnnualTotal / averageBaseline.AnnualTotal))
        End If
        ' There is a single improvement row, and it goes to the third registered source.
        AddDataSourceItem(3, improvement)

        ' Adds the five file entries plus the average, in dictionary insertion order.
        For Each objs In AllAnnual
            AddDataSourceItem(2, objs.Value)
        Next

        AddParameter("ReportFilterColumn", "NAME")
        AddParameter("ReportName", ReportName)
        AddParameter("FilePath", projectFilePath)
        AddParameter("Proposed", projectFilePath.Replace("\", "/").Split("/").Last)
        ' Unit is taken from the last file processed. In the consumption case it holds the unit of
        ' the second extracted vector.
        AddParameter("Unit", consumptionUnit)
        AddParameter("UnitString2", consumptionUnit2)

        AddParameter("Consumption", RM.GetString("NPOC_ReportConsumption"))
        ' The header details are read from fields on frm, and the logo comes from the NPOStudio
        ' registry setting, which defaults to empty.
        AddParameter("BuildingName", frm.projnamefield)
        AddParameter("EngineerName", frm.engineernamefield)
        AddParameter("CompanyName", frm.companynamefield)
        AddParameter("ClientName", frm.clientnamefield)
        AddParameter("CompanyLogo", GetSetting("NPOStudio", "Details", "CompanyLogo", ""))
        AddParameter("ReportProjectFiles", RM.GetString("NPOC_ReportProjectFiles"))
        AddParameter("ReportProposed", RM.GetString("NPOC_ReportProposed"))
        AddParameter("ReportBaseline0", RM.GetString("NPOC_ReportBaseline0"))
        AddParameter("ReportBaseline90", RM.GetString("NPOC_ReportBaseline90"))
        AddParameter("ReportBaseline180", RM.GetString("NPOC_ReportBaseline180"))
        AddParameter("ReportBaseline270", RM.GetString("NPOC_ReportBaseline270"))
        AddParameter("ReportAnnualSummary", RM.GetString("NPOC_ReportAnnualSummary"))
        AddParameter("ReportHeating", RM.GetString("NPOC_ReportHeating"))
        AddParameter("ReportCooling", RM.GetString("NPOC_ReportCooling"))
        AddParameter("ReportAuxiliary", RM.GetString("NPOC_ReportAuxiliary"))
        AddParameter("ReportEquipment", RM.GetString("NPOC_ReportEquipment"))
        AddParameter("ReportLighting", RM.GetString("NPOC_ReportLighting"))
        AddParameter("ReportTotal", RM.GetString("NPOC_ReportTotal"))
        AddParameter("ReportBaselineAverage", RM.GetString("NPOC_ReportBaselineAverage"))
        AddParameter("ReportImprovementPercent", RM.GetString("NPO_ImprovementPercent"))

        Return True

    End Function

    ''' <summary>
    ''' Exports cost results for the open document and each baseline file, reads every CSV into
    ''' memory, and builds three kinds of rows for each fuel: an annual row, chart points per file
    ''' plus a baseline average, and twelve month rows. The second loop indexes csvFiles 0 to 4, so
    ''' it needs at least five CSVs.
    ''' </summary>
    Private Function CreateNPOCostComparisonReport(ByVal projectFilePath As String, ByVal bRegulatedOnly As Boolean, ByVal bArea As Boolean)
        ' Area and regulated-only suffixes are appended in that order when both apply.
        Dim ReportName As String = RM.GetString("NPO_ProposedBaselineCostComparison")
        If bArea Then
            ReportName &= " " & RM.GetString("NPO_ByArea")
        End If
        If bRegulatedOnly Then
            ReportName &= " " & RM.GetString("NPO_RegulatedOnly")
        End If

        ' Unlike the other builders, this one does not clear tempFileList, so the paths added here
        ' join whatever the list already holds.
        ClearDataSources()
        ClearParameters()
        TypeField = ReportType.NPOComparisonCost
        ReportViewer.LocalReport.ReportEmbeddedResource = "CYDAFEN.ReportGenerator.rptNPOCostComparison.rdlc"

        Dim fmain As String = Path.GetTempPath & "report_main.csv"
        tempFileList.Add(fmain)
        ' bRegulatedOnly and bArea go to the export itself, so every CSV is filtered and scaled
        ' the same way.
        tpdDoc.EnergyCentre.GetResultCSV(fmain, CType(9, TPD.tpdGraphType), CType(3, TPD.tpdResultsPeriod), bRegulatedOnly, bArea)

        'Store each file into csvFiles
        Dim csvFiles As New List(Of List(Of String))
        Dim proposedList As New List(Of String)
        Dim propFile As IO.StreamReader = IO.File.OpenText(fmain)
        Do While Not propFile.EndOfStream
            proposedList.Add(propFile.ReadLine)
        Loop
        propFile.Close()
        csvFiles.Add(proposedList)

        'Run loop through project files, also setup the tempFileList for clean up later
        Dim bInd As Integer = 1
        Dim comObjCount As Integer = 1
        For Each prjfile In FilesList
            ' This is the same TasManager skip as in CreateComparisonReport. bInd names the temp
            ' file, while comObjCount numbers the baselines from 1.
            If ClientField = LaunchClient.TasManager And bInd = 1 Then
                bInd += 1
                Continue For
            End If
            Dim ta As New TPDDoc
            ta.OpenReadOnly(prjfile)
            'ADD to Parameters for DataSetList
            Select Case comObjCount
                Case 1
                    AddParameter("Baseline0", prjfile.Replace("\", "/").Split("/").Last)
                Case 2
                    AddParameter("Baseline90", prjfile.Replace("\", "/").Split("/").Last)
                Case 3
                    AddParameter("Baseline180", prjfile.Replace("\", "/").Split("/").Last)
                Case 4
                    AddParameter("Baseline270", prjfile.Replace("\", "/").Split("/").Last)
            End Select

            'Set Filepaths
            Dim ftemp As String = Path.GetTempPath & "report_comp" & bInd.ToString & ".csv"
            ' The CSV is read back immediately after export, so each temp file is complete before
            ' the document is released.
            ta.EnergyCentre.GetResultCSV(ftemp, CType(9, TPD.tpdGraphType), CType(3, TPD.tpdResultsPeriod), bRegulatedOnly, bArea)
            tempFileList.Add(ftemp)

            'Read the CSV File
            Dim compFile As IO.StreamReader = IO.File.OpenText(ftemp)
            Dim tempFile As New List(Of String)
            Do While Not compFile.EndOfStream
                tempFile.Add(compFile.ReadLine)
            Loop
            compFile.Close()

            'Add to csvFiles layer
            csvFiles.Add(tempFile)

            ClearCOMObject(ta)

            ta = Nothing
            bInd += 1
            comObjCount += 1
        Next

        'Parse each file into objNPOCostCompare

        'Get a list of unique fuelnames
        Dim allFuels As New List(Of String)
        ' The union of the header columns across all files, in order of first appearance. Column 0
        ' is skipped, and duplicates within or across files are kept only once.
        For Each fList In csvFiles
            Dim fields() As String = fList(0).Split(ControlChars.Tab)
            Dim count As Integer = fields.Count - 1
            ' comObjCount is reused here only as a column index. It is reassigned before every
            ' later use.
            For comObjCount = 1 To count
                If Not allFuels.Contains(fields(comObjCount)) Then allFuels.Add(fields(comObjCount))
            Next
        Next

        'Store each FuelName's field name, month1 to 12 results, and a bldgno4 avg
        AddDataSource("CYDAFEN_ReportGenerator_objNPOCostCompare")
        AddDataSource("CYDAFEN_ReportGenerator_objNPOCostCompareChart")
        AddDataSource("CYDAFEN_ReportGenerator_objNPOCostCompareMonth")
        ' Every fuel gets rows even if some files lack it. The missing files simply contribute
        ' zero.
        For Each fuel In allFuels
            Dim annualResults As New objNPOCostCompare
            annualResults.FuelName = fuel

            Dim costChart As New objNPOCostCompareChart
            costChart.FuelName = fuel
            costChart.BldName = RM.GetString("NPO_BaselineAverage")
            ' Accumulates the four baseline annual totals and is divided by 4 after the file loop.
            costChart.Val = 0

            Dim monthResults As New List(Of objNPOCostCompareMonth)
            comObjCount = 1
            ' Pre-creates twelve zeroed month rows so the file loop can index them by month number
            ' minus one.
            Do
                Dim tempMonth As New objNPOCostCompareMonth
                tempMonth.FuelName = fuel
                Select Case comObjCount
                    Case 1
                        tempMonth.Time = RM.GetString("ShortMonth_Jan")
                    Case 2
                        tempMonth.Time = RM.GetString("ShortMonth_Feb")
                    Case 3
                        tempMonth.Time = RM.GetString("ShortMonth_Mar")
                    Case 4
                        tempMonth.Time = RM.GetString("ShortMonth_Apr")
                    Case 5
                        tempMonth.Time = RM.GetString("ShortMonth_May")
                    Case 6
                        tempMonth.Time = RM.GetString("ShortMonth_Jun")
                    Case 7
                        tempMonth.Time = RM.GetString("ShortMonth_Jul")
                    Case 8
                        tempMonth.Time = RM.GetString("ShortMonth_Aug")
                    Case 9
                        tempMonth.Time = RM.GetString("ShortMonth_Sep")
                    Case 10
                        tempMonth.Time = RM.GetString("ShortMonth_Oct")
                    Case 11
                        tempMonth.Time = RM.GetString("ShortMonth_Nov")
                    Case 12
                        tempMonth.Time = RM.GetString("ShortMonth_Dec")
                End Select
                tempMonth.Prop = 0
                tempMonth.BaseAvg = 0
                monthResults.Add(tempMonth)
                comObjCount += 1
            Loop Until comObjCount > 12

            ' Index 0 is the proposed CSV and 1 to 4 are the baselines, matching the order they
            ' were added to csvFiles.
            For comObjCount = 0 To 4
                Dim mVal As Double = 0
                Dim item As List(Of String) = csvFiles(comObjCount)
                Dim fields() As String = item(0).Split(ControlChars.Tab)
                ' The fuel's column is located separately in each file, since column order can
                ' differ between files.
                If fields.Contains(fuel) Then
                    'Do summation for month1-12
                    Dim position As Integer = Array.IndexOf(fields, fuel)
                    For cInd = 1 To 12
                        ' Reads the fuel's column from month line cInd.
                        Dim clRes As String = item(cInd).Split(ControlChars.Tab)(position)
                        Dim fVal As Double = 0
                        ' A cell that fails to parse leaves fVal at 0 and adds nothing.
                        Double.TryParse(clRes, fVal)

                        ' The annual total mVal keeps the sign, and it is added before the value
                        ' is made absolute below.
                        mVal += fVal

                        ' Month cells use absolute values. For example, a baseline January of −12
                        ' adds 12 ÷ 4 = 3 to BaseAvg but subtracts 12 from that file's annual
                        ' total.
                        If fVal < 0 Then fVal *= -1

                        If comObjCount = 0 Then
                            monthResults(cInd - 1).Prop = fVal
                        Else
                            ' The baseline average is always divided by 4, whether or not every
                            ' baseline contains this fuel. For example, January values 10, 12, 8
                            ' and 10 give 2.5 + 3 + 2 + 2.5 = 10.
                            monthResults(cInd - 1).BaseAvg += (fVal / 4)
                        End If
                    Next
                End If

                ' One chart point is made per file per fuel, and it is added even when the file
                ' lacks the fuel, with a value of 0.
                Dim baseName As New objNPOCostCompareChart
                baseName.FuelName = fuel
                baseName.Val = mVal
                Select Case comObjCount
                    Case 0
                        annualResults.Prop = mVal
                        baseName.BldName = RM.GetString("NPO_Proposed")
                    Case 1
                        annualResults.Base0 = mVal
                        ' Only baseline files feed the average chart point. The proposed file is
                        ' left out.
                        costChart.Val += mVal
                        baseName.BldName = RM.GetString("NPO_Baseline0")
                    Case 2
                        annualResults.Base90 = mVal
                        costChart.Val += mVal
                        baseName.BldName = RM.GetString("NPO_Baseline90")
                    Case 3
                        annualResults.Base180 = mVal
                        costChart.Val += mVal
                        baseName.BldName = RM.GetString("NPO_Baseline180")
                    Case 4
                        annualResults.Base270 = mVal
                        costChart.Val += mVal
                        baseName.BldName = RM.GetString("NPO_Baseline270")
                End Select

                ' Chart points go to the second registered source, alongside the baseline-average
                ' point added after the loop.
                AddDataSourceItem(2, baseName)
            Next
            ' For example, baseline annual totals of 400, 440, 360 and 400 sum to 1600 and average
            ' to 400.
            costChart.Val /= 4
            ' The annual row goes to the first source, then the average chart point, then the
            ' twelve month rows to the third.
            AddDataSourceItem(1, annualResults)
            AddDataSourceItem(2, costChart)
            For Each month As objNPOCostCompareMonth In monthResults
                AddDataSourceItem(3, month)
            Next
        Next

        'Add Parameters to the Report
        Dim taCur As New TasConverter
        AddParameter("ReportName", ReportName)
        AddParameter("FilePath", projectFilePath)
        AddParameter("Proposed", projectFilePath.Replace("\", "/").Split("/").Last)
        ' The currency unit string comes from a different unit measure depending on whether
        ' results are per area.
        If bArea Then
            AddParameter("Currency", taCur.GetUnitString(taCur.GetUnitMeasure(175, -1)))
        Else
            AddParameter("Currency", taCur.GetUnitString(taCur.GetUnitMeasure(241, -1)))
        End If
        AddParameter("BuildingName", frm.projnamefield)
        AddParameter("EngineerName", frm.engineernamefield)
        AddParameter("CompanyName", frm.companynamefield)
        AddParameter("ClientName", frm.clientnamefield)
        ' The logo comes from the same registry setting as the consumption report and defaults to
        ' empty.
        AddParameter("CompanyLogo", GetSetting("NPOStudio", "Details", "CompanyLogo", ""))
        AddParameter("ReportProjectFiles", RM.GetString("NPOCC_ReportProjectFiles"))
        AddParameter("ReportProposed", RM.GetString("NPOCC_ReportProposed"))
        AddParameter("ReportBaseline0", RM.GetString("NPOCC_ReportBaseline0"))
        AddParameter("ReportBaseline90", RM.GetString("NPOCC_ReportBaseline90"))
        AddParameter("ReportBaseline180", RM.GetString("NPOCC_ReportBaseline180"))
        AddParameter("ReportBaseline270", RM.GetString("NPOCC_ReportBaseline270"))
        AddParameter("ReportAnnualSummary", RM.GetString("NPOCC_ReportAnnualSummary"))
        AddParameter("ReportFuelName", RM.GetString("NPOCC_ReportFuelName"))
        AddParameter("ReportBaselineAverage", RM.GetString("NPOCC_ReportBaselineAverage"))
        AddParameter("ReportImprovement", RM.GetString("NPOCC_ReportImprovement"))

        Return True
    End Function

End Module
