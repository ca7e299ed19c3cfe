Imports TAS3D

''' <summary>
''' Options panel of the daylight factor ranges report: one row a zone of each daylight calculation
''' of the model, grouped by zone set, with whether it is reported, its base daylight factor and
''' the margin between the bands; and whether the bands are grouped by margin or by cardinality.
''' </summary>
Public Class pnlDaylightFactorRanges

    Public model As New List(Of T3DItem)
    Private t3dPath As String

    Public Class T3DItem
        Public name As String
        Public calculations As New List(Of CalculationItem)
    End Class

    Public Class CalculationItem
        Public name As String
        Public groups As New List(Of GroupItem)
    End Class

    Public Class GroupItem
        Public name As String
        Public zones As New List(Of ZoneItem)
    End Class

    ''' <summary>The zone of one calculation as saved with the report inputs.</summary>
    Public Class ZoneItem
        Public name As String
        Public guid As String
        Public calculation As String
        Public baseDF As Single = 2
        Public margin As Single = 1
        Public export As Boolean
    End Class

    Public Sub New()
        InitializeComponent()
        colBaseDF.HeaderText = reportGlobals.RM.GetString("pnlDaylightFactorRanges_lblBaseDF")
    End Sub

    ''' <summary>
    ''' Lists the zones of every daylight calculation of the first file (the open 3D document if
    ''' there is one); False with a message when it cannot be read.
    ''' </summary>
    Public Function Populate(t3dfiles As List(Of String)) As Boolean
        Try
            model.Clear()
            grdZones.Rows.Clear()
            t3dPath = t3dfiles(0)
            Dim doc As T3DDocument = reportGlobals.t3dDoc
            If doc Is Nothing Then
                CYDAFEN.Controls.Retry.RetryAction(Sub() doc = New T3DDocument, 5, 100)
                If Not doc.Open(t3dPath) Then Throw New Exception(reportGlobals.FmtStr("T3DOpenError", t3dPath))
            End If
            Dim t3d As New T3DItem With {.name = IO.Path.GetFileNameWithoutExtension(t3dPath)}
            model.Add(t3d)
            Dim zoneSetLookup = CreateZone_ZoneSetLookup(doc)
            For Each calc In GetDaylightCalculations(doc)
                Dim calcItem As New CalculationItem With {.name = calc.name}
                t3d.calculations.Add(calcItem)
                For Each zone In DaylightingMod.ExtractZonesFromCalculation(calc, DaylightingMod.GetAllZonesInFile(doc))
                    Dim setName = zoneSetLookup(New ZoneWrapper(zone)).Name
                    Dim group = calcItem.groups.FirstOrDefault(Function(g) g.name = setName)
                    If group Is Nothing Then
                        group = New GroupItem With {.name = setName}
                        calcItem.groups.Add(group)
                    End If
                    Dim item As New ZoneItem With {.name = zone.name, .guid = zone.GUID, .calculation = calc.name}
                    group.zones.Add(item)
                    Dim row = grdZones.Rows(grdZones.Rows.Add(calcItem.name, group.name, item.name, item.export, item.baseDF, item.margin))
                    row.Tag = item
                Next
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, reportGlobals.RM.GetString("Error_Error"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Takes the rows into the zone items; needs at least one reported zone and numbers of 0 or
    ''' more for its base daylight factor and margin.
    ''' </summary>
    Public Function IsValid() As Boolean
        Dim anyExported As Boolean = False
        For Each row As DataGridViewRow In grdZones.Rows
            Dim item As ZoneItem = row.Tag
            Dim baseDF, margin As Single
            item.export = CBool(row.Cells(colExport.Index).Value)
            If Not item.export Then Continue For
            If Not Single.TryParse(CStr(row.Cells(colBaseDF.Index).Value), baseDF) OrElse baseDF < 0 OrElse
               Not Single.TryParse(CStr(row.Cells(colMargin.Index).Value), margin) OrElse margin < 0 Then
                MsgBox(reportGlobals.RM.GetString("pnlTSDAnnualLoads_InvalidInput"))
                Return False
            End If
            item.baseDF = baseDF
            item.margin = margin
            anyExported = True
        Next
        If Not anyExported Then
            MsgBox(reportGlobals.RM.GetString("STR_NoZones"))
            Return False
        End If
        Return True
    End Function

    ''' <summary>Saves the zone rows and the grouping beside the 3D model (Report XMLs\name DFR.xml).</summary>
    Public Sub SaveReportInputs()
        Dim zones = model.SelectMany(Function(t) t.calculations).SelectMany(Function(c) c.groups).SelectMany(Function(g) g.zones).ToList()
        reportGlobals.CreateXML(New DaylightFactorRangesXMLItem With {.groupByZones = radGroupByZone.Checked, .DFZoneItemList = zones},
                                GetType(DaylightFactorRangesXMLItem), "DaylightFactorRangesXMLItem", t3dPath, "DFR.xml", ".t3d")
    End Sub

    ''' <summary>The document's daylight calculations, from index 1 until there is none.</summary>
    Public Shared Function GetDaylightCalculations(doc As T3DDocument) As List(Of WrLW_Calculation)
        Dim calcs As New List(Of WrLW_Calculation)
        Dim i As Integer = 1
        While doc.GetDaylightCalculation(i) IsNot Nothing
            calcs.Add(doc.GetDaylightCalculation(i))
            i += 1
        End While
        Return calcs
    End Function

    ''' <summary>Each zone of the building's zone sets with its zone set; the zones of one set share one wrapper.</summary>
    Public Shared Function CreateZone_ZoneSetLookup(doc As T3DDocument) As Dictionary(Of ZoneWrapper, ZoneSetWrapper)
        Dim lookup As New Dictionary(Of ZoneWrapper, ZoneSetWrapper)
        Dim s As Integer = 1
        While doc.Building.GetZoneSet(s) IsNot Nothing
            Dim zs = doc.Building.GetZoneSet(s)
            Dim wrapper As New ZoneSetWrapper(zs)
            Dim z As Integer = 1
            While zs.GetZone(z) IsNot Nothing
                lookup(New ZoneWrapper(zs.GetZone(z))) = wrapper
                z += 1
            End While
            s += 1
        End While
        Return lookup
    End Function

End Class
